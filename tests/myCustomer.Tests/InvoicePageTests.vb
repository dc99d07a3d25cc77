''' <summary>
''' The jobs of the Invoices page, an invoice for a contact or a company
''' and the company card, run from the program's start on a book that each test makes, through
''' the main window's own handlers.
''' </summary>
Public Class InvoicePageTests
    Inherits ProgramTest

    Private ReadOnly theBook As String
    ''' <summary>
    ''' Not ReadOnly, because some tests show the main window again on the same book and keep
    ''' working with the new one.
    ''' </summary>
    Private theMain As AddressBookForm

    ' Every test starts the program on a new book of its own, its Invoices page shown.
    Public Sub New()
        theBook = Harness.NewBook()
        theMain = Harness.ShowMain(theBook)
        ' Clicking the page's tool button brings up the Invoices page, so every test starts there.
        theMain.ToolButtonInvoice.PerformClick()
    End Sub

    ''' <summary>Answers the next invoice card with theTitle and OK.</summary>
    Private Shared Sub InvoiceCard(theTitle As String)
        ' Only sets up the answer. The caller then clicks the button that opens the card, as
        ' AddInvoice does.
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             d.TextTitle.Text = theTitle
                                             d.OK_Button.PerformClick()
                                         End Sub)
    End Sub

    Private Sub AddInvoice(theTitle As String)
        ' The answer is set up before the click that opens the card, so the card finds it waiting.
        InvoiceCard(theTitle)
        theMain.ToolInvoiceAdd.PerformClick()
    End Sub

    ''' <summary>Titles of the grid's rows, in their order.</summary>
    Private Function Titles() As String()
        ' Tests that add more than one invoice sort these titles before comparing, and look a row
        ' up by its title, rather than counting on the grid's order.
        Return Harness.Values(theMain.DataGridInvoice, "Title")
    End Function

    Private Sub SelectOnly(theTitle As String)
        Harness.SelectOnly(theMain.DataGridInvoice, "Title", theTitle)
    End Sub

    ''' <summary>The book's invoice file.</summary>
    Private Function Stored() As Xml.XmlDocument
        ' Loaded from disk, so the asserts on it check what the program saved and not only what
        ' the grid shows.
        Return Harness.LoadXml(theBook & "Invoice.xml")
    End Function

    Private Function StoredTitles() As String()
        ' Sorted, so that comparisons don't depend on the order of the file. For example, Repair
        ' added before Audit gives {"Audit", "Repair"}, and "Repair*" sorts after "Repair" because
        ' it only adds a character.
        Return Stored().SelectNodes("/Root/Invoices/Invoice/Title").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).OrderBy(Function(t) t).ToArray
    End Function

    ''' <summary>Id of the record written for the card (theType Invoice, Company) in the book.</summary>
    Private Function CardId(theType As String) As String
        ' Reads the first id attribute anywhere in, for example, CompanyNode.xml. The tests
        ' compare it with the id of the selected row to show that this file follows the selection.
        Return Harness.LoadXml(theBook & theType & "Node.xml").SelectSingleNode("//@id").Value
    End Function

    <Fact>
    Public Sub AnInvoiceForAContactIsAddressedToIt()
        ' A contact is made first so that the contact grid has exactly one row, read as Rows(0)
        ' below.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextLastname.Text = "Martin"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
        Dim theContact As String = CStr(theMain.DataGridContact.Rows(0).Cells("id").Value)
        Dim theRecipient As String = Nothing
        ' Reads the recipient list while the card is still open, so the test can check what the
        ' card showed before OK closes it.
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theRecipient = String.Join(" ", d.SetRecipient.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                             d.TextTitle.Text = "Repair"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactInvoice.PerformClick()

        ' The last name was typed as "Martin", yet "MARTIN" is expected both in the card's
        ' recipient and in the stored delivery block.
        Assert.Contains("MARTIN", theRecipient)
        Assert.Equal({"Repair"}, Titles())
        Dim theInvoice As Xml.XmlNode = Stored().SelectSingleNode("/Root/Invoices/Invoice[Title='Repair']")
        ' The recipient tag is the contact's id, then the separator "]|[", an empty part, the
        ' separator again, and the kind "Contact".
        Assert.Equal(theContact & "]|[]|[Contact", theInvoice.SelectSingleNode("Addresses/Recipient/@Tag").Value)
        ' The delivery block is filled from the same contact, field by field, here the Lastname
        ' item.
        Assert.Equal("MARTIN", theInvoice.SelectSingleNode("Addresses/Delivry/Item[@Field='Lastname']").InnerText)
    End Sub

    <Fact>
    Public Sub AnInvoiceForACompanyIsAddressedToIt()
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             d.TextCompany.Text = "Acme"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
        Dim theCompany As String = CStr(theMain.DataGridCompany.Rows(0).Cells("id").Value)
        ' Only a title and OK are needed here, because the company is added to the card by the
        ' Company page's own button.
        InvoiceCard("Audit")
        theMain.ToolCompanyInvoice.PerformClick()

        Assert.Equal({"Audit"}, Titles())
        Dim theInvoice As Xml.XmlNode = Stored().SelectSingleNode("/Root/Invoices/Invoice[Title='Audit']")
        ' Same tag shape as for a contact, ending with the kind "Company" instead.
        Assert.Equal(theCompany & "]|[]|[Company", theInvoice.SelectSingleNode("Addresses/Recipient/@Tag").Value)
        Assert.Contains("Acme", theInvoice.SelectSingleNode("Addresses/Recipient").InnerText)
    End Sub

    <Fact>
    Public Sub TheCompanyCardFollowsTheSelectedRowAndTheCountTheGrid()
        ' The company tools are used from the Company page.
        theMain.ToolButtonCompany.PerformClick()
        For Each theName As String In {"Acme", "Bolt"}
            Harness.Answer(Of CompanyDialog)(Sub(d)
                                                 d.TextCompany.Text = theName
                                                 d.OK_Button.PerformClick()
                                             End Sub)
            theMain.ToolCompanyAdd.PerformClick()
        Next
        ' The count is read from the toolbar label, as text.
        Assert.Equal("2", theMain.ToolCompanyCount.Text)
        For Each theName As String In {"Acme", "Bolt", "Acme"}
            ' Going back to Acme after Bolt shows the card changing back, not only forward to the
            ' newest row.
            Harness.SelectOnly(theMain.DataGridCompany, "Company", theName)
            Assert.Equal(Harness.Values(theMain.DataGridCompany, "id", True).Single, CardId("Company"))
        Next
        ' The Yes answer is set up before the delete button asks for confirmation.
        Harness.Press("Yes_Button")
        theMain.ToolCompanyDelete.PerformClick()
        Assert.Equal(1, theMain.DataGridCompany.RowCount)
        Assert.Equal("1", theMain.ToolCompanyCount.Text)
    End Sub

    <Fact>
    Public Sub TheInvoicesOfTheBookAreListedOnOpening()
        AddInvoice("Repair")
        AddInvoice("Audit")
        ' A new main window on the same book, so the grid below is filled from the book's files
        ' rather than kept from the previous window.
        theMain = Harness.ShowMain(theBook)
        ' Sorted, since the grid's order after reopening is not relied on.
        Assert.Equal({"Audit", "Repair"}, Titles().OrderBy(Function(t) t).ToArray)
        Assert.Equal("2", theMain.ToolInvoiceCount.Text)
        ' The Invoices button stays visible when the book has invoices.
        Assert.True(theMain.ToolButtonInvoice.Visible)
    End Sub

    <Fact>
    Public Sub TheAmountIsListedUnderATranslatedHeader()
        AddInvoice("Repair")
        ' A labels file with a single English label. It is loaded before the window is shown
        ' again, so the grid headers are built from it.
        Dim theLabels As String = Harness.MainDir & "Language.xml"
        File.WriteAllText(theLabels, "<?xml version=""1.0"" encoding=""UTF-8""?><Root><Labels><Label kind=""Class"" owner=""AddressBook"" id=""67"" culture=""English"">" &
                          "Net amount</Label></Labels></Root>")
        LibraryGlobal.LanguageMgnt.LoadAppLanguage(theLabels)
        theMain = Harness.ShowMain(theBook)
        ' A new invoice has no product lines, so its amount is zero. It is compared with
        ' FormatCurrency(0) so that the test holds in any culture's currency format.
        Assert.Equal({FormatCurrency(0)}, Harness.Values(theMain.DataGridInvoice, "Net amount"))
    End Sub

    <Fact>
    Public Sub AnInvoiceAddedShowsInTheGridInTheFileAndOnTheCard()
        AddInvoice("Repair")
        Assert.Equal({"Repair"}, Titles())
        Assert.Equal({"Repair"}, StoredTitles())
        Assert.Equal("1", theMain.ToolInvoiceCount.Text)
        ' The card file written for the book holds the id of the invoice just added.
        Assert.Equal(CStr(theMain.DataGridInvoice.Rows(0).Cells("id").Value), CardId("Invoice"))

        ' A card closed with Cancel adds nothing.
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             d.TextTitle.Text = "Dropped"
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceAdd.PerformClick()
        Assert.Equal({"Repair"}, StoredTitles())
        ' Both the file and the grid are checked, because Cancel must leave both unchanged.
        Assert.Equal(1, theMain.DataGridInvoice.RowCount)
    End Sub

    <Fact>
    Public Sub AnInvoiceIsChangedInPlace()
        AddInvoice("Repair")
        AddInvoice("Audit")
        SelectOnly("Repair")
        ' Records the title the card opened with, proving the card is filled from the selected
        ' invoice.
        Dim theShown As String = Nothing
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theShown = d.TextTitle.Text
                                             d.TextTitle.Text = "Repair of the roof"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceChange.PerformClick()
        Assert.Equal("Repair", theShown)
        ' Still two invoices: the change replaced Repair and added no new record.
        Assert.Equal({"Audit", "Repair of the roof"}, Titles().OrderBy(Function(t) t).ToArray)
        Assert.Equal({"Audit", "Repair of the roof"}, StoredTitles())

        ' A double click on a row opens its card too.
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theShown = d.TextTitle.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        ' The row is found by its title, because the grid's order is not fixed.
        Dim theRow As Integer = Array.IndexOf(Titles(), "Audit")
        ' Calls the grid's protected OnCellMouseDoubleClick with column 1 of that row and a left
        ' button clicked twice, as a real double click would.
        Harness.Run(theMain.DataGridInvoice, "OnCellMouseDoubleClick", New DataGridViewCellMouseEventArgs(1, theRow, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)))
        Assert.Equal("Audit", theShown)
        ' That card was cancelled, so the file keeps the titles from the earlier change.
        Assert.Equal({"Audit", "Repair of the roof"}, StoredTitles())
    End Sub

    <Fact>
    Public Sub InvoicesAreDuplicatedDeletedAndCleared()
        AddInvoice("Repair")
        ' Duplicating asks first; the copy keeps the title with "*" added, and "Repair" sorts
        ' before "Repair*".
        Harness.Press("Yes_Button")
        theMain.ToolInvoiceDuplicate.PerformClick()
        Assert.Equal({"Repair", "Repair*"}, StoredTitles())
        Assert.Equal(2, theMain.DataGridInvoice.RowCount)

        ' Not confirmed, nothing is deleted; confirmed, the selected invoice goes.
        SelectOnly("Repair*")
        ' Each confirmation is answered before its own delete click, first No, then Yes.
        Harness.Press("No_Button")
        theMain.ToolInvoiceDelete.PerformClick()
        Assert.Equal(2, theMain.DataGridInvoice.RowCount)
        Harness.Press("Yes_Button")
        theMain.ToolInvoiceDelete.PerformClick()
        ' The original stays and only the selected copy is gone, in the grid and in the file.
        Assert.Equal({"Repair"}, Titles())
        Assert.Equal({"Repair"}, StoredTitles())
        Assert.Equal("1", theMain.ToolInvoiceCount.Text)

        Harness.Press("Yes_Button")
        ' Clearing also asks first, then empties both the grid and the file.
        theMain.ToolInvoiceClear.PerformClick()
        Assert.Equal(0, theMain.DataGridInvoice.RowCount)
        Assert.Empty(StoredTitles())
    End Sub

    <Fact>
    Public Sub TheInvoiceCardFollowsTheSelectionAndOpensAsAPage()
        AddInvoice("Repair")
        AddInvoice("Audit")
        For Each theTitle As String In {"Repair", "Audit", "Repair"}
            SelectOnly(theTitle)
            ' Going back to Repair checks that the card file is rewritten at each selection.
            Assert.Equal(Harness.Values(theMain.DataGridInvoice, "id", True).Single, CardId("Invoice"))
        Next
        SelectOnly("Audit")
        theMain.ToolInvoiceDisplayWeb.PerformClick()
        ' The page is written as Invoice.html in the book's folder and is the only file handed
        ' over to be opened.
        Assert.Equal({theBook & "Invoice.html"}, Harness.Opened())
        Assert.Contains("Audit", File.ReadAllText(theBook & "Invoice.html"))
        ' Only the selected invoice is written to the page.
        Assert.DoesNotContain("Repair", File.ReadAllText(theBook & "Invoice.html"))
    End Sub

    ''' <summary>An invoice with its title, number, reference, date, notes, recipient and one product line.</summary>
    Private Shared Function NewInvoice() As InvoiceMgnt.ClassInvoiceView
        Dim theInvoice As New InvoiceMgnt.ClassInvoiceView() With {.Title = "Spring order", .DocumentId = "F-2024-07", .InternalRef = "REF-9", .OfficialDate = #2024-03-05#, .Notes = "Paid by transfer"}
        ' The recipient is given as a grouped list: one Identity line and two Address lines. The
        ' export later joins them with line feeds into one cell.
        Dim theList As New ListView
        theList.Groups.Add("Identity", "Identity")
        theList.Groups.Add("Address", "Address")
        theList.Items.Add(New ListViewItem("Alice MARTIN", theList.Groups("Identity")))
        theList.Items.Add(New ListViewItem("12 rue Haute", theList.Groups("Address")))
        theList.Items.Add(New ListViewItem("75001 PARIS", theList.Groups("Address")))
        ' Only the recipient entry is given, under the InvoiceMgnt.XmlRecipient key, which the
        ' test also uses to build the store.
        theInvoice.Addresses = New Dictionary(Of String, LibraryGlobal.ListViewMgnt.ListViewStore) From {{InvoiceMgnt.XmlRecipient, New LibraryGlobal.ListViewMgnt.ListViewStore(theList, InvoiceMgnt.XmlRecipient, False)}}
        ' The columns of the card's product grid, in its order.
        theInvoice.ProductService = New DataTable(InvoiceMgnt.XmlService)
        For Each theName As String In {"ID", "DateCreated", "DateChanged", "InternalRef", "LabelProduct", "Code", "Quantity", "Price", "Discount", "Vat", "Total", "Category", "CategoryList", "Description"}
            theInvoice.ProductService.Columns.Add(theName)
        Next
        ' One product line of 3 at 12.5 with no discount; its total of 37.5 is 3 × 12.5.
        theInvoice.ProductService.Rows.Add("1", "", "", "P-12", "Hammer", "HM1", "3", "12.5", "0", "20", "37.5", "", "", "Steel")
        Return theInvoice
    End Function

    <Fact>
    Public Sub AnInvoiceIsExportedIntoTheCellsOfItsExcelTemplate()
        ' An invoice of the book, written by the program's invoice store while the program is closed;
        ' the program started again opens the last book by itself first.
        theMain.Dispose()
        Dim theBooks As New AddressBookManager(theBook & "Backup", 3, True, False)
        ' The manager is pointed at the test's book, and the call must succeed for the import
        ' below to land there.
        Assert.True(theBooks.SetDatabaseDirectory(theBook, Nothing, Harness.MainDir & "Zipcode.xml", Nothing, False))
        Assert.True(theBooks.theBills.Import(NewInvoice()))
        ' Import alone is not enough: Save writes the invoice to the book's file, which the new
        ' window then lists.
        Assert.True(theBooks.theBills.Save())
        Harness.AnswerShareware()
        theMain = Harness.ShowMain(theBook)
        SelectOnly("Spring order")
        ' The template is looked for next to the test binaries.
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
        ' The export, with its PDF copy, to a file chosen in the window (so one that exists); the
        ' window keeps the map in a file, read again by the next export.
        Dim theResult As String = theBook & "Invoice.xlsx"
        File.WriteAllText(theResult, "")
        Dim theMap As String = Harness.MainDir & "map.txt"
        ' This export saves the map with ButtonSave before OK. The file answer set up inside the
        ' handler is for the save dialog that ButtonSave opens.
        Harness.Answer(Of InvoiceTemplate)(Sub(f)
                                               f.TextTemplateFile.Text = theTemplate
                                               f.TextDestinationFile.Text = theResult
                                               f.CheckConvertToPdf.Checked = True
                                               Harness.AnswerFile(theMap)
                                               f.ButtonSave.PerformClick()
                                               f.ButtonOK.PerformClick()
                                           End Sub)
        ' The result file was created empty beforehand, so the destination named in the window is
        ' an existing file.
        theMain.ToolInvoiceExcel.PerformButtonClick()
        Assert.Contains("TextColTitle", File.ReadAllText(theMap))
        ' The preference is set to J after the map was saved. The next window still shows A, so
        ' its title column comes from the map file rather than from the preferences.
        LibraryGlobal.PreferencesMgnt.theAppPrefs.SetOption("TextColTitle", "J", "InvoiceTemplate")
        Dim theShown As String() = Nothing
        Harness.Answer(Of InvoiceTemplate)(Sub(f)
                                               theShown = {f.LabelFileTemplate.Text, f.TextColTitle.Text}
                                               f.ButtonOK.PerformClick()
                                           End Sub)
        theMain.ToolInvoiceExcel.PerformButtonClick()
        ' The window also names the map file it read, in LabelFileTemplate.
        Assert.Equal({theMap, "A"}, theShown)
        Assert.True(File.Exists(theBook & "Invoice.pdf"))
        Using theXls As New ClosedXML.Excel.XLWorkbook(theResult)
            Dim theSheet As ClosedXML.Excel.IXLWorksheet = theXls.Worksheet(1)
            ' Only A3 was given in the window; the other cell positions come from the rest of the
            ' map. The recipient's three lines arrive in C5 joined by line feeds, and row 7 holds
            ' the product's reference, code and label.
            Assert.Equal({"Spring order", #2024-03-05#.ToShortDateString, "F-2024-07", "REF-9", "Paid by transfer", "Alice MARTIN" & vbLf & "12 rue Haute" & vbLf & "75001 PARIS", "P-12", "HM1", "Hammer"},
                         {"A3", "B1", "F1", "I1", "B26", "C5", "E7", "F7", "G7"}.Select(Function(c) theSheet.Cell(c).GetString))
            ' The price of 12.5 and the quantity of 3 are read back as numbers, not as text.
            Assert.Equal({12.5, 3.0}, {theSheet.Cell("H7").GetDouble, theSheet.Cell("I7").GetDouble})
        End Using
        ' The result is opened, as its PDF copy.
        Assert.Equal({theBook & "Invoice.pdf"}, Harness.Opened(5000, 2).Distinct)
    End Sub

    <Fact>
    Public Sub InvoicesAreSearchedQuicklyInAColumnAndInTheFile()
        AddInvoice("Repair")
        AddInvoice("Audit")
        ' Returns only the titles of the selected rows, re-read each time it is called.
        Dim theSelected = Function() Harness.Values(theMain.DataGridInvoice, "Title", True)

        ' A lowercase part of the title is enough for the quick search to select Audit.
        Harness.AnswerText("aud")
        Harness.Press("OK_Button")
        theMain.ToolInvoiceSearch.PerformButtonClick()
        Assert.Equal({"Audit"}, theSelected())

        ' The advanced search is given the whole title instead.
        Harness.AnswerText("Repair", wholeText:=True)
        theMain.ToolInvoiceSearchAdvanced.PerformClick()
        Assert.Equal({"Repair"}, theSelected())

        ' In the file: the invoices found are offered, the one chosen opens on its card.
        Dim theFound As New List(Of String)
        Dim theShown As String = Nothing
        ' The typed text is Audit. The pick answer collects the invoices offered, and the chosen
        ' one is opened on its card.
        Harness.AnswerInput("Audit")
        Harness.AnswerPick(theFound:=theFound)
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theShown = d.TextTitle.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceSearchExtended.PerformClick()
        ' Exactly one invoice in the file matches Audit.
        Assert.Single(theFound)
        Assert.Equal("Audit", theShown)
    End Sub

    <Fact>
    Public Sub InvoicesArePrintedAndExportedToCsvAndXml()
        AddInvoice("Repair")
        AddInvoice("Audit")
        ' The print answer reports the title that was printed; it is expected to match the page's
        ' tab text.
        Dim theTitle As Func(Of String) = Harness.AnswerPrint()
        theMain.ToolInvoicePrint.PerformClick()
        Assert.Equal(theMain.TabPageInvoice.Text, theTitle())

        ' No is set up before the export asks its question, and the CSV then goes to list.csv.
        Harness.Press("No_Button")
        Harness.AnswerFile(theBook & "list.csv")
        theMain.ToolInvoiceExport.PerformButtonClick()
        Dim theLines As String() = File.ReadAllLines(theBook & "list.csv")
        ' Fields are split on semicolons. The second field holds the title, and the header line
        ' starts with the Title column's header text.
        Assert.StartsWith(theMain.DataGridInvoice.Columns("Title").HeaderText, theLines(0).Split(";"c)(1))
        Assert.Equal({"Audit", "Repair"}, theLines.Skip(1).Select(Function(l) l.Split(";"c)(1)).OrderBy(Function(t) t).ToArray)

        ' Only the selected invoice goes to the XML file.
        SelectOnly("Audit")
        Harness.AnswerFile(theBook & "list.xml")
        theMain.ToolInvoiceExportXml.PerformClick()
        Assert.Equal({"Audit"}, Harness.LoadXml(theBook & "list.xml").SelectNodes("//Invoice/Title").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).ToArray)
    End Sub

    <Fact>
    Public Sub PrivateReminderColumnsAndCategories()
        AddInvoice("Repair")
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             d.TextTitle.Text = "Audit"
                                             ' A category of its own, as the card's category button adds one.
                                             d.ListInvoiceCategory.SelectedIndex = d.ListInvoiceCategory.Items.Add("Works")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceAdd.PerformClick()
        Dim theGrid As DataGridView = theMain.DataGridInvoice
        SelectOnly("Audit")
        theMain.ToolInvoiceOptionSetReminder.PerformClick()
        ' A reminder changes the back colour of the selected row.
        Assert.Equal(AddressBookGeneric.GetTableRemindColor, theGrid.SelectedRows(0).DefaultCellStyle.BackColor)
        ' Private invoices are not shown unless asked: the one made private leaves the list.
        theMain.ToolInvoiceOptionSetPrivate.PerformClick()
        Assert.Equal({"Repair"}, Titles())
        ' The Invoice metric still counts 2, so the private invoice is counted even though it has
        ' left the list.
        Assert.Equal("2", theMain.ListInvoiceMetric.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Invoice").SubItems(1).Text)
        Dim theAudit As Xml.XmlNode = Stored().SelectSingleNode("/Root/Invoices/Invoice[Title='Audit']")
        ' Both flags are stored as attributes of the invoice, with the text "True".
        Assert.Equal({"True", "True"}, {theAudit.Attributes("Personal").Value, theAudit.Attributes("Reminder").Value})
        ' This option now lists the private invoice as well, giving two rows.
        theMain.ToolInvoiceOptionHidePrivate.PerformClick()
        Assert.Equal(2, theGrid.RowCount)
        ' A row that is both private and a reminder takes its own colour.
        Assert.Equal(AddressBookGeneric.GetTableRemindPrivateColor, theGrid.Rows(Array.IndexOf(Titles(), "Audit")).DefaultCellStyle.BackColor)

        ' The columns chosen are the grid's.
        Harness.AnswerChecks(theUnchecked:={theGrid.Columns("Reference").HeaderText})
        ' The dialog's column choices are answered by header text, with Reference unchecked.
        theMain.ToolInvoiceConfiguration.PerformButtonClick()
        Assert.False(theGrid.Columns.Cast(Of DataGridViewColumn).Any(Function(c) c.Visible AndAlso c.HeaderText = "Reference"))
        Assert.True(theGrid.Columns("Title").Visible)
        ' Hiding a column leaves the rows as they were.
        Assert.Equal(2, theGrid.RowCount)

        ' Only the invoices of the categories chosen are listed, all of them once unselected.
        Dim theCategories As ListView = theMain.ListCategoryInvoice
        Harness.AnswerChecks({"Works"})
        theMain.ToolInvoiceOptionChooseCategory.PerformClick()
        Assert.Equal({"Works"}, theCategories.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
        ' With one category checked, the list's first column header ends in " : 1".
        Assert.EndsWith(" : 1", theCategories.Columns(0).Text)
        ' Repair has no category, so only Audit stays listed.
        Assert.Equal({"Audit"}, Titles())
        theMain.ToolInvoiceOptionUnselectCategory.PerformClick()
        Assert.Equal(0, theCategories.CheckedItems.Count)
        ' Unselecting every category brings back all invoices.
        Assert.Equal(2, theGrid.RowCount)
    End Sub

    <Fact>
    Public Sub TheMetricsPanelCategoryListAndStatisticsOfTheInvoices()
        ' Without invoices there are no statistics to show.
        theMain.ToolInvoiceStatistic.PerformClick()
        AddInvoice("Repair")
        Dim theShown As Boolean = False
        ' The flag shows whether the statistics dialog opened at all.
        Harness.Answer(Of InvoiceMetricDialog)(Sub(d)
                                                   theShown = True
                                                   d.Close()
                                               End Sub)
        theMain.ToolInvoiceStatistic.PerformClick()
        Assert.True(theShown)
        ' A metric chosen is charted with its group.
        Dim theItem As ListViewItem = theMain.ListInvoiceMetric.Items.Cast(Of ListViewItem).Last(Function(i) i.Group IsNot Nothing AndAlso Val(i.SubItems(1).Text) >= 1)
        ' The selection is cleared first, so the chart follows this item alone.
        theMain.ListInvoiceMetric.SelectedItems.Clear()
        theItem.Selected = True
        Assert.Equal(theItem.Group.Header, theMain.ChartInvoice.Titles(0).Text)
        Assert.Contains(theMain.ChartInvoice.Series(0).Points, Function(p) p.Label = theItem.Text)

        ' The current state is read first, because the button toggles it rather than setting it.
        Dim theMetrics As Boolean = theMain.SplitContainerInvoice.Panel1Collapsed
        theMain.ToolInvoiceSplit.PerformClick()
        Assert.Equal(Not theMetrics, theMain.SplitContainerInvoice.Panel1Collapsed)
        ' The menu item is checked when the metrics panel is shown, which is the opposite of
        ' Panel1Collapsed after the toggle.
        Assert.Equal(theMetrics, theMain.DisplayMenuMetricsList.Checked)
        Dim theList As Boolean = theMain.SplitContainerInvoiceTable.Panel1Collapsed
        ' The category list is toggled the same way, in its own split container.
        theMain.ToolInvoiceSplitCategory.PerformClick()
        Assert.Equal(Not theList, theMain.SplitContainerInvoiceTable.Panel1Collapsed)
    End Sub

End Class
