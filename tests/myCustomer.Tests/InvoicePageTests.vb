''' <summary>
''' The jobs of the Invoices page (jobs.md E01-E10), an invoice for a contact or a company (B24, C19)
''' and the company card (C02), run from the program's start on a book that each test makes, through
''' the main window's own handlers.
''' </summary>
Public Class InvoicePageTests
    Implements IDisposable

    ' Each test ends on the harness's checks: no error recorded, no window left unanswered.
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    ''' <summary>The main window on a new book (theBook), its Invoices page shown.</summary>
    Private Shared Function Open(ByRef theBook As String) As AddressBookForm
        Harness.Start()
        theBook = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.ToolButtonInvoice.PerformClick()
        Return theMain
    End Function

    ''' <summary>Answers the next invoice card with theTitle and OK.</summary>
    Private Shared Sub InvoiceCard(theTitle As String)
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             d.TextTitle.Text = theTitle
                                             d.OK_Button.PerformClick()
                                         End Sub)
    End Sub

    Private Shared Sub AddInvoice(theMain As AddressBookForm, theTitle As String)
        InvoiceCard(theTitle)
        theMain.ToolInvoiceAdd.PerformClick()
    End Sub

    ''' <summary>Answers the next question with its button theButton (Yes_Button, No_Button, OK_Button).</summary>
    Private Shared Sub Reply(theButton As String, Optional theText As String = Nothing)
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, theButton),
                                Function(f) f.Controls.Find(theButton, True).Any AndAlso (theText Is Nothing OrElse f.Text = theText))
    End Sub

    ''' <summary>Answers the next file window with theFile.</summary>
    Private Shared Sub SaveAs(theFile As String)
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = theFile
                                    CType(f.AcceptButton, Button).PerformClick()
                                End Sub, Function(f) f.GetType.Name = "DialogForm")
    End Sub

    ''' <summary>Titles of the grid's rows, in their order.</summary>
    Private Shared Function Titles(theMain As AddressBookForm) As String()
        Return theMain.DataGridInvoice.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Title").Value)).ToArray
    End Function

    ''' <summary>The book's invoice file.</summary>
    Private Shared Function Stored(theBook As String) As Xml.XmlDocument
        Dim theFile As New Xml.XmlDocument
        theFile.Load(theBook & "Invoice.xml")
        Return theFile
    End Function

    Private Shared Function StoredTitles(theBook As String) As String()
        Return Stored(theBook).SelectNodes("/Root/Invoices/Invoice/Title").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).OrderBy(Function(t) t).ToArray
    End Function

    ''' <summary>Id of the record written for the card (theType Invoice, Company) in the book.</summary>
    Private Shared Function CardId(theBook As String, theType As String) As String
        Dim theFile As New Xml.XmlDocument
        theFile.Load(theBook & theType & "Node.xml")
        Return theFile.SelectSingleNode("//@id").Value
    End Function

    Private Shared Sub SelectOnly(theGrid As DataGridView, theIndex As Integer)
        theGrid.ClearSelection()
        theGrid.Rows(theIndex).Selected = True
    End Sub

    <Fact>
    Public Sub B24_AnInvoiceForAContactIsAddressedToIt()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextLastname.Text = "Martin"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
        Dim theContact As String = CStr(theMain.DataGridContact.Rows(0).Cells("id").Value)
        Dim theRecipient As String = Nothing
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theRecipient = String.Join(" ", d.SetRecipient.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                             d.TextTitle.Text = "Repair"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactInvoice.PerformClick()

        Assert.Contains("MARTIN", theRecipient)
        Assert.Equal({"Repair"}, Titles(theMain))
        Dim theInvoice As Xml.XmlNode = Stored(theBook).SelectSingleNode("/Root/Invoices/Invoice[Title='Repair']")
        Assert.Equal(theContact & "]|[]|[Contact", theInvoice.SelectSingleNode("Addresses/Recipient/@Tag").Value)
        Assert.Equal("MARTIN", theInvoice.SelectSingleNode("Addresses/Delivry/Item[@Field='Lastname']").InnerText)
    End Sub

    <Fact>
    Public Sub C19_AnInvoiceForACompanyIsAddressedToIt()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             d.TextCompany.Text = "Acme"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
        Dim theCompany As String = CStr(theMain.DataGridCompany.Rows(0).Cells("id").Value)
        InvoiceCard("Audit")
        theMain.ToolCompanyInvoice.PerformClick()

        Assert.Equal({"Audit"}, Titles(theMain))
        Dim theInvoice As Xml.XmlNode = Stored(theBook).SelectSingleNode("/Root/Invoices/Invoice[Title='Audit']")
        Assert.Equal(theCompany & "]|[]|[Company", theInvoice.SelectSingleNode("Addresses/Recipient/@Tag").Value)
        Assert.Contains("Acme", theInvoice.SelectSingleNode("Addresses/Recipient").InnerText)
    End Sub

    <Fact>
    Public Sub C02_TheCompanyCardFollowsTheSelectedRowAndTheCountTheGrid()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        theMain.ToolButtonCompany.PerformClick()
        For Each theName As String In {"Acme", "Bolt"}
            Harness.Answer(Of CompanyDialog)(Sub(d)
                                                 d.TextCompany.Text = theName
                                                 d.OK_Button.PerformClick()
                                             End Sub)
            theMain.ToolCompanyAdd.PerformClick()
        Next
        Dim theGrid As DataGridView = theMain.DataGridCompany
        Assert.Equal("2", theMain.ToolCompanyCount.Text)
        For Each theIndex As Integer In {0, 1, 0}
            SelectOnly(theGrid, theIndex)
            Assert.Equal(CStr(theGrid.Rows(theIndex).Cells("id").Value), CardId(theBook, "Company"))
        Next
        Reply("Yes_Button")
        theMain.ToolCompanyDelete.PerformClick()
        Assert.Equal(1, theGrid.RowCount)
        Assert.Equal("1", theMain.ToolCompanyCount.Text)
    End Sub

    <Fact>
    Public Sub E01_TheInvoicesOfTheBookAreListedOnOpening()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddInvoice(theMain, "Repair")
        AddInvoice(theMain, "Audit")
        ' The free edition has the invoices, and so has an edition tried from the Help menu (in
        ' memory: the licence stays the free one).
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of ListBox)(f, "ListChoice").SelectedIndex = 1
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.GetType().Name = "DialogWindow")
        theMain.HelpMenuLicenseTest.PerformClick()
        Assert.True(LibraryGlobal.LicenceKeyManagement.currentLicence.IsNone)
        theMain = Harness.ShowMain(theBook)
        Assert.Equal({"Audit", "Repair"}, Titles(theMain).OrderBy(Function(t) t).ToArray)
        Assert.Equal("2", theMain.ToolInvoiceCount.Text)
        Assert.True(theMain.ToolButtonInvoice.Visible)
    End Sub

    <Fact>
    Public Sub E02_AnInvoiceAddedShowsInTheGridInTheFileAndOnTheCard()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddInvoice(theMain, "Repair")
        Assert.Equal({"Repair"}, Titles(theMain))
        Assert.Equal({"Repair"}, StoredTitles(theBook))
        Assert.Equal("1", theMain.ToolInvoiceCount.Text)
        Assert.Equal(CStr(theMain.DataGridInvoice.Rows(0).Cells("id").Value), CardId(theBook, "Invoice"))

        ' A card closed with Cancel adds nothing.
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             d.TextTitle.Text = "Dropped"
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceAdd.PerformClick()
        Assert.Equal({"Repair"}, StoredTitles(theBook))
        Assert.Equal(1, theMain.DataGridInvoice.RowCount)
    End Sub

    <Fact>
    Public Sub E03_AnInvoiceIsChangedInPlace()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddInvoice(theMain, "Repair")
        AddInvoice(theMain, "Audit")
        SelectOnly(theMain.DataGridInvoice, Array.IndexOf(Titles(theMain), "Repair"))
        Dim theShown As String = Nothing
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theShown = d.TextTitle.Text
                                             d.TextTitle.Text = "Repair of the roof"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceChange.PerformClick()
        Assert.Equal("Repair", theShown)
        Assert.Equal({"Audit", "Repair of the roof"}, Titles(theMain).OrderBy(Function(t) t).ToArray)
        Assert.Equal({"Audit", "Repair of the roof"}, StoredTitles(theBook))

        ' A double click on a row opens its card too.
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theShown = d.TextTitle.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        Dim theRow As Integer = Array.IndexOf(Titles(theMain), "Audit")
        GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(
            theMain.DataGridInvoice, {New DataGridViewCellMouseEventArgs(1, theRow, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))})
        Assert.Equal("Audit", theShown)
        Assert.Equal({"Audit", "Repair of the roof"}, StoredTitles(theBook))
    End Sub

    <Fact>
    Public Sub E04_InvoicesAreDuplicatedDeletedAndCleared()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddInvoice(theMain, "Repair")
        Reply("Yes_Button")
        theMain.ToolInvoiceDuplicate.PerformClick()
        Assert.Equal({"Repair", "Repair*"}, StoredTitles(theBook))
        Assert.Equal(2, theMain.DataGridInvoice.RowCount)

        ' Not confirmed, nothing is deleted; confirmed, the selected invoice goes.
        SelectOnly(theMain.DataGridInvoice, Array.IndexOf(Titles(theMain), "Repair*"))
        Reply("No_Button")
        theMain.ToolInvoiceDelete.PerformClick()
        Assert.Equal(2, theMain.DataGridInvoice.RowCount)
        Reply("Yes_Button")
        theMain.ToolInvoiceDelete.PerformClick()
        Assert.Equal({"Repair"}, Titles(theMain))
        Assert.Equal({"Repair"}, StoredTitles(theBook))
        Assert.Equal("1", theMain.ToolInvoiceCount.Text)

        Reply("Yes_Button")
        theMain.ToolInvoiceClear.PerformClick()
        Assert.Equal(0, theMain.DataGridInvoice.RowCount)
        Assert.Empty(StoredTitles(theBook))
    End Sub

    <Fact>
    Public Sub E05_TheInvoiceCardFollowsTheSelectionAndOpensAsAPage()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        Harness.Opened()
        AddInvoice(theMain, "Repair")
        AddInvoice(theMain, "Audit")
        For Each theIndex As Integer In {0, 1, 0}
            SelectOnly(theMain.DataGridInvoice, theIndex)
            Assert.Equal(CStr(theMain.DataGridInvoice.Rows(theIndex).Cells("id").Value), CardId(theBook, "Invoice"))
        Next
        SelectOnly(theMain.DataGridInvoice, Array.IndexOf(Titles(theMain), "Audit"))
        theMain.ToolInvoiceDisplayWeb.PerformClick()
        Assert.Equal({theBook & "Invoice.html"}, Harness.Opened())
        Assert.Contains("Audit", File.ReadAllText(theBook & "Invoice.html"))
        Assert.DoesNotContain("Repair", File.ReadAllText(theBook & "Invoice.html"))
    End Sub

    <Fact>
    Public Sub E06_E07_AnInvoiceIsExportedIntoItsExcelTemplate()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        Harness.Opened()
        AddInvoice(theMain, "Repair")
        Dim theTemplate As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "InvoiceTemplate.xlsx")
        ' The cell map alone: the title goes to A3.
        Harness.Answer(Of InvoiceTemplate)(Sub(f)
                                               f.TextColTitle.Text = "A"
                                               f.TextRowTitle.Text = "3"
                                               f.TextTemplateFile.Text = theTemplate
                                               f.TextDestinationFile.Text = theBook
                                               f.ButtonOK.PerformClick()
                                           End Sub)
        theMain.ToolInvoiceExcelConfiguration.PerformClick()
        ' The destination is a file chosen in the window, so one that exists.
        Dim theResult As String = theBook & "Repair.xlsx"
        File.WriteAllText(theResult, "")
        Harness.Answer(Of InvoiceTemplate)(Sub(f)
                                               f.TextTemplateFile.Text = theTemplate
                                               f.TextDestinationFile.Text = theResult
                                               f.ButtonOK.PerformClick()
                                           End Sub)
        theMain.ToolInvoiceExcel.PerformButtonClick()
        Using theXls As New ClosedXML.Excel.XLWorkbook(theResult)
            Assert.Equal("Repair", theXls.Worksheet(1).Cell("A3").GetString)
        End Using
        Assert.Equal({theResult}, Harness.Opened().Distinct)
    End Sub

    <Fact>
    Public Sub E08_InvoicesAreSearchedQuicklyInAColumnAndInTheFile()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddInvoice(theMain, "Repair")
        AddInvoice(theMain, "Audit")
        Dim theGrid As DataGridView = theMain.DataGridInvoice
        Dim theSelected = Function() theGrid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Title").Value)).ToArray

        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = "aud"
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        Reply("OK_Button")
        theMain.ToolInvoiceSearch.PerformButtonClick()
        Assert.Equal({"Audit"}, theSelected())

        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = "Repair"
                                    Harness.Find(Of CheckBox)(f, "CheckWholeText").Checked = True
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        theMain.ToolInvoiceSearchAdvanced.PerformClick()
        Assert.Equal({"Repair"}, theSelected())

        ' In the file: the invoices found are offered, the one chosen opens on its card.
        Dim theFound As Integer = 0
        Dim theShown As String = Nothing
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of TextBox).Single.Text = "Audit"
                                    f.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                                End Sub, Function(f) f.Text.Contains(theMain.ToolInvoiceLabel.Text))
        Harness.Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(f)
                                                                        theFound = f.DataGVlist.RowCount
                                                                        f.DataGVlist.Rows(0).Selected = True
                                                                        f.OK_Button.PerformClick()
                                                                    End Sub)
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theShown = d.TextTitle.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceSearchExtended.PerformClick()
        Assert.Equal(1, theFound)
        Assert.Equal("Audit", theShown)
    End Sub

    <Fact>
    Public Sub E09_InvoicesArePrintedAndExportedToCsvAndXml()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddInvoice(theMain, "Repair")
        AddInvoice(theMain, "Audit")
        ' No printer here: the grid's print says so, under the page's title.
        Reply("OK_Button", theMain.TabPageInvoice.Text)
        theMain.ToolInvoicePrint.PerformClick()

        Reply("No_Button")
        SaveAs(theBook & "list.csv")
        theMain.ToolInvoiceExport.PerformButtonClick()
        Dim theLines As String() = File.ReadAllLines(theBook & "list.csv")
        Assert.StartsWith(theMain.DataGridInvoice.Columns("Title").HeaderText, theLines(0).Split(";"c)(1))
        Assert.Equal({"Audit", "Repair"}, theLines.Skip(1).Select(Function(l) l.Split(";"c)(1)).OrderBy(Function(t) t).ToArray)

        ' Only the selected invoice goes to the XML file.
        SelectOnly(theMain.DataGridInvoice, Array.IndexOf(Titles(theMain), "Audit"))
        SaveAs(theBook & "list.xml")
        theMain.ToolInvoiceExportXml.PerformClick()
        Dim theFile As New Xml.XmlDocument
        theFile.Load(theBook & "list.xml")
        Assert.Equal({"Audit"}, theFile.SelectNodes("//Invoice/Title").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).ToArray)
    End Sub

    <Fact>
    Public Sub E10_PrivateReminderColumnsAndCategories()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddInvoice(theMain, "Repair")
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             d.TextTitle.Text = "Audit"
                                             ' A category of its own, as the card's category button adds one.
                                             d.ListInvoiceCategory.SelectedIndex = d.ListInvoiceCategory.Items.Add("Works")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceAdd.PerformClick()
        Dim theGrid As DataGridView = theMain.DataGridInvoice
        SelectOnly(theGrid, Array.IndexOf(Titles(theMain), "Audit"))
        theMain.ToolInvoiceOptionSetReminder.PerformClick()
        Assert.Equal(AddressBookGeneric.GetTableRemindColor, theGrid.SelectedRows(0).DefaultCellStyle.BackColor)
        ' Private invoices are not shown unless asked: the one made private leaves the list.
        theMain.ToolInvoiceOptionSetPrivate.PerformClick()
        Assert.Equal({"Repair"}, Titles(theMain))
        Dim theAudit As Xml.XmlNode = Stored(theBook).SelectSingleNode("/Root/Invoices/Invoice[Title='Audit']")
        Assert.Equal({"True", "True"}, {theAudit.Attributes("Personal").Value, theAudit.Attributes("Reminder").Value})
        theMain.ToolInvoiceOptionHidePrivate.PerformClick()
        Assert.Equal(2, theGrid.RowCount)
        Assert.Equal(AddressBookGeneric.GetTableRemindPrivateColor, theGrid.Rows(Array.IndexOf(Titles(theMain), "Audit")).DefaultCellStyle.BackColor)

        ' The columns chosen are the grid's.
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "CheckListValues")
                                    theList.SetItemChecked(theList.Items.IndexOf(theGrid.Columns("Reference").HeaderText), False)
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        theMain.ToolInvoiceConfiguration.PerformButtonClick()
        Assert.False(theGrid.Columns.Cast(Of DataGridViewColumn).Any(Function(c) c.Visible AndAlso c.HeaderText = "Reference"))
        Assert.True(theGrid.Columns("Title").Visible)
        Assert.Equal(2, theGrid.RowCount)

        ' Only the invoices of the categories chosen are listed, all of them once unselected.
        Dim theCategories As ListView = theMain.ListCategoryInvoice
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "CheckListValues")
                                    theList.SetItemChecked(theList.Items.IndexOf("Works"), True)
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        theMain.ToolInvoiceOptionChooseCategory.PerformClick()
        Assert.Equal({"Works"}, theCategories.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.EndsWith(" : 1", theCategories.Columns(0).Text)
        Assert.Equal({"Audit"}, Titles(theMain))
        theMain.ToolInvoiceOptionUnselectCategory.PerformClick()
        Assert.Equal(0, theCategories.CheckedItems.Count)
        Assert.Equal(2, theGrid.RowCount)
    End Sub

    <Fact>
    Public Sub TheMetricsPanelCategoryListAndStatisticsOfTheInvoices()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        ' Without invoices there are no statistics to show.
        theMain.ToolInvoiceStatistic.PerformClick()
        AddInvoice(theMain, "Repair")
        Dim theShown As Boolean = False
        Harness.Answer(Of InvoiceMetricDialog)(Sub(d)
                                                   theShown = True
                                                   d.Close()
                                               End Sub)
        theMain.ToolInvoiceStatistic.PerformClick()
        Assert.True(theShown)
        ' A metric chosen is charted with its group.
        Dim theItem As ListViewItem = theMain.ListInvoiceMetric.Items.Cast(Of ListViewItem).Last(Function(i) i.Group IsNot Nothing AndAlso Val(i.SubItems(1).Text) >= 1)
        theMain.ListInvoiceMetric.SelectedItems.Clear()
        theItem.Selected = True
        Assert.Equal(theItem.Group.Header, theMain.ChartInvoice.Titles(0).Text)
        Assert.Contains(theMain.ChartInvoice.Series(0).Points, Function(p) p.Label = theItem.Text)

        Dim theMetrics As Boolean = theMain.SplitContainerInvoice.Panel1Collapsed
        theMain.ToolInvoiceSplit.PerformClick()
        Assert.Equal(Not theMetrics, theMain.SplitContainerInvoice.Panel1Collapsed)
        Assert.Equal(theMetrics, theMain.DisplayMenuMetricsList.Checked)
        Dim theList As Boolean = theMain.SplitContainerInvoiceTable.Panel1Collapsed
        theMain.ToolInvoiceSplitCategory.PerformClick()
        Assert.Equal(Not theList, theMain.SplitContainerInvoiceTable.Panel1Collapsed)
    End Sub

End Class
