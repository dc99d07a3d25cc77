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
        theMain = Harness.ShowMain(theBook)
        Assert.Equal({"Audit", "Repair"}, Titles(theMain).OrderBy(Function(t) t).ToArray)
        Assert.Equal("2", theMain.ToolInvoiceCount.Text)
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
    Public Sub E05_TheInvoiceCardFollowsTheSelection()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddInvoice(theMain, "Repair")
        AddInvoice(theMain, "Audit")
        For Each theIndex As Integer In {0, 1, 0}
            SelectOnly(theMain.DataGridInvoice, theIndex)
            Assert.Equal(CStr(theMain.DataGridInvoice.Rows(theIndex).Cells("id").Value), CardId(theBook, "Invoice"))
        Next
    End Sub

End Class
