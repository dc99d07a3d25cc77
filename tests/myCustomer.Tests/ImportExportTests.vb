''' <summary>
''' The book's import and export jobs, run from the program's start
''' on a book and files that each test makes, through the main window's and the import and export
''' windows' own handlers.
''' </summary>
Public Class ImportExportTests
    Inherits ProgramTest

    ''' <summary>
    ''' Imports theFile into the shown page through the import window: each field (its number in the
    ''' window) takes the column of the file given (1 the first); hasHeader: its first line names the columns.
    ''' </summary>
    Friend Shared Sub ImportFile(theMain As AddressBookForm, theFile As String, hasHeader As Boolean, ParamArray theFields As Integer())
        ' The answer is queued before the menu click at the end of this method, because that click
        ' opens the import window and this handler is what fills it and closes it. The file is
        ' chosen first so that the field grid has the file's columns to offer, and only then are
        ' the header box and the columns set.
        Harness.Answer(Of LibraryGlobal.ImportMgnt.ImportCSVMgnt)(Sub(w)
                                                                      Harness.AnswerFile(theFile)
                                                                      Harness.Click(w, "ButtonFile")
                                                                      Harness.Find(Of CheckBox)(w, "CheckHeader").Checked = hasHeader
                                                                      Dim theGrid As DataGridView = Harness.Find(Of DataGridView)(w, "GridFields")
                                                                      Dim theColumns As DataGridViewComboBoxColumn = DirectCast(theGrid.Columns(1), DataGridViewComboBoxColumn)
                                                                      ' theFields is read in pairs: a field number, then a
                                                                      ' column number. For 6, 1, 8, 2, field 6 takes
                                                                      ' column 1 and field 8 takes column 2. An odd count
                                                                      ' leaves the last field without a partner, and
                                                                      ' reading theFields(i + 1) then fails on the index.
                                                                      For i As Integer = 0 To theFields.Length - 1 Step 2
                                                                          ' Grid rows count from 0, so a field number is
                                                                          ' lowered by 1 to give its row. The column number
                                                                          ' indexes the combo items as it stands. Since the
                                                                          ' first file column is numbered 1, item 0 of that
                                                                          ' list is not a file column.
                                                                          theGrid.Rows(theFields(i) - 1).Cells(1).Value = theColumns.Items(theFields(i + 1))
                                                                      Next
                                                                      Harness.Click(w, "OK_Button")
                                                                  End Sub)
        theMain.BaseMenuItemImportCSVorTSV.PerformClick()
    End Sub

    ''' <summary>The values of a column of a grid (by default the first: the name), sorted.</summary>
    Private Shared Function Names(theGrid As DataGridView, Optional theColumn As Integer = 0) As List(Of String)
        ' Harness.Values gives the cell values of one column. Sorting them lets the tests compare
        ' against a fixed list whatever order the grid shows its rows in.
        Return Harness.Values(theGrid, theColumn).OrderBy(Function(n) n).ToList()
    End Function

    <Fact>
    Public Sub CsvAndTsvFilesAreImportedIntoContactsCompaniesAndProducts()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theFile As String = Harness.MainDir & "people.csv"
        ' The second data line quotes a last name that holds the separator. The assertion below
        ' expects it back whole as one value, so a quoted value keeps its semicolon instead of
        ' being split into two columns.
        File.WriteAllText(theFile, "First;Last;Town;Zip" & vbCrLf & "Anne;Martin;Lyon;69001" & vbCrLf & "Paul;""Dupont; Jr"";Gap;05000" & vbCrLf)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' First name (field 6), last name (8), city (24) and zip code (23).
        ImportFile(theMain, theFile, True, 6, 1, 8, 2, 24, 3, 23, 4)
        ' Only two contacts arrive even though the file has three lines, because hasHeader was
        ' passed as True and the line naming the columns is skipped.
        Assert.Equal({"Dupont; Jr", "Martin"}, Names(theMain.DataGridContact))
        Dim theXml As Xml.XmlDocument = Harness.LoadXml(theBook & "Contact.xml")
        ' A stored contact is an outer Contact element holding an inner Contact with the names.
        ' The zip code lies deeper in the address part, hence the // search under the outer
        ' record. It comes back as the exact text of the file.
        Assert.Equal("Anne", theXml.SelectSingleNode("//Contact/Contact[Lastname='Martin']/Firstname").InnerText)
        Assert.Equal("69001", theXml.SelectSingleNode("//Contact[Contact/Lastname='Martin']//Zipcode").InnerText)

        theFile = Harness.MainDir & "firms.tsv"
        ' This file has no header line and ends its lines with a bare line feed rather than CR LF.
        ' Its second record has an empty web site.
        File.WriteAllText(theFile, "Acme" & vbTab & "acme.example.org" & vbLf & "Bolt" & vbTab & "" & vbLf)
        theMain.TabDatabase.SelectedTab = theMain.TabPageCompany
        ' Company name (field 6) and web site (7).
        ImportFile(theMain, theFile, False, 6, 1, 7, 2)
        ' In the company grid, column 1 holds the name and column 2 the web site.
        Assert.Equal({"Acme", "Bolt"}, Names(theMain.DataGridCompany, 1))
        ' The bare web address comes back with an https scheme in front, while the empty one stays
        ' empty and sorts first.
        Assert.Equal({"", "https://acme.example.org"}, Names(theMain.DataGridCompany, 2))

        theFile = Harness.MainDir & "goods.csv"
        File.WriteAllText(theFile, "Ref;Item;Price" & vbCrLf & "R1;Chair;12.5" & vbCrLf)
        theMain.TabDatabase.SelectedTab = theMain.TabPageProduct
        ' Reference (field 5), name (6), unit price (8).
        ImportFile(theMain, theFile, True, 5, 1, 6, 2, 8, 3)
        ' The count skips the grid's placeholder row for new entries. One row means the header
        ' line was not taken as a product.
        Assert.Equal(1, theMain.DataGridProduct.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        ' The document loaded for the contacts is reused: Load replaces its whole content with the
        ' product file.
        theXml.Load(theBook & "Product.xml")
        Assert.Equal("Chair", theXml.SelectSingleNode("//Product/Name").InnerText)
        ' Cancelled, the window imports nothing.
        Harness.Answer(Of LibraryGlobal.ImportMgnt.ImportCSVMgnt)(Sub(w)
                                                                      Harness.AnswerFile(theFile)
                                                                      Harness.Click(w, "ButtonFile")
                                                                      Harness.Click(w, "Cancel_Button")
                                                                  End Sub)
        theMain.BaseMenuItemImportCSVorTSV.PerformClick()
        Assert.Equal(1, theMain.DataGridProduct.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
    End Sub

    ''' <summary>The names of the records of a file of the program (contacts or companies).</summary>
    Private Shared Function XmlNames(theFile As String) As List(Of String)
        ' The union path matches contact last names in a contact file and company names in a
        ' company file. Since any one file holds only one of the two kinds, a single helper serves
        ' both. The names are sorted for comparison.
        Return Harness.LoadXml(theFile).SelectNodes("/Root/Contacts/Contact/Contact/Lastname | /Root/Companies/Company/CompanyName").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).OrderBy(Function(n) n).ToList()
    End Function

    <Fact>
    Public Sub AnXmlFileOfTheProgramIsImportedIntoTheShownPage()
        ' A separate source book is built to import from. Judging by the assertions, AddContacts
        ' names its contacts Lee101, Lee102 and so on within each book.
        Dim theSource As String = Harness.NewBook("Source")
        Harness.AddContacts(theSource, "07200;Aubenas;Ardeche;France", "26000;Valence;Drome;France")
        Harness.AddCompanies(theSource, "Acme")
        Dim theBook As String = Harness.NewBook()
        Harness.AddContacts(theBook, "38000;Grenoble;Isere;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' The three answers are queued in the order the import asks for them: the file, a Yes to
        ' its question, then OK on its closing message.
        Harness.AnswerFile(theSource & "Contact.xml")
        Harness.Press("Yes_Button")
        ' Press returns a function that reads the text of the message it answered. It is called
        ' only after the click, once the message has been shown.
        Dim theCount As Func(Of String) = Harness.Press("OK_Button")
        theMain.BaseMenuItemImportXml.PerformClick()
        ' The closing message ends with the number of records imported, 2 here.
        Assert.EndsWith("2", theCount())
        ' The book's own Lee101 and the imported Lee101 are both kept. The import adds the records
        ' and does not merge them by name.
        Assert.Equal({"Lee101", "Lee101", "Lee102"}, Names(theMain.DataGridContact))
        Assert.Equal({"Lee101", "Lee101", "Lee102"}, XmlNames(theBook & "Contact.xml"))
        ' The same ids again get new ones: three more; declined, nothing changes.
        Harness.AnswerFile(theSource & "Contact.xml")
        Harness.Press("Yes_Button")
        Harness.Press("OK_Button")
        theMain.BaseMenuItemImportXml.PerformClick()
        Harness.AnswerFile(theSource & "Contact.xml")
        Harness.Press("No_Button")
        theMain.BaseMenuItemImportXml.PerformClick()
        Assert.Equal(5, XmlNames(theBook & "Contact.xml").Count)
        ' All five ids are distinct even though the source's ids were imported twice and may clash
        ' with the book's own. Clashing records are therefore given new ids.
        Dim theIds As List(Of String) = theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("id").Value)).ToList()
        Assert.Equal(5, theIds.Distinct().Count())

        ' The same steps on the company page read the source's company file. They add its one
        ' company to a book that had none.
        theMain.TabDatabase.SelectedTab = theMain.TabPageCompany
        Harness.AnswerFile(theSource & "Company.xml")
        Harness.Press("Yes_Button")
        Harness.Press("OK_Button")
        theMain.BaseMenuItemImportXml.PerformClick()
        Assert.Equal({"Acme"}, XmlNames(theBook & "Company.xml"))
        Assert.Equal({"Acme"}, Names(theMain.DataGridCompany, 1))
    End Sub

    <Fact>
    Public Sub AnOlderReleaseFileGivesContactsCompaniesAndCategories()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theFile As String = Harness.MainDir & "old.xml"
        ' The file carries a release number and three records with id, category and private
        ' attributes. The second record lists two web entries whose nb numbers come in reverse
        ' order.
        File.WriteAllText(theFile, "<?xml version=""1.0"" encoding=""utf-8""?>" &
                          "<address_book><address_book_properties><release>2.0.80</release></address_book_properties>" &
                          "<address_record id=""11"" category=""Friends"" private=""1""><main_info><firstname>Anne</firstname><lastname>Martin</lastname>" &
                          "<street>3 rue Basse</street><zipcode>07200</zipcode><city>Aubenas</city></main_info></address_record>" &
                          "<address_record id=""12"" category=""Family""><main_info><firstname>Paul</firstname><lastname>Martin</lastname></main_info>" &
                          "<internet_info><web_list><web nb=""2"">paul.example.org/blog</web><web nb=""1"">paul.example.org</web></web_list></internet_info></address_record>" &
                          "<address_record id=""13"" category=""Suppliers""><main_info><company>Acme</company></main_info></address_record>" &
                          "</address_book>")
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' This import is answered only with the file and an OK on its message, with no Yes
        ' question as in the XML import.
        Harness.AnswerFile(theFile)
        Harness.Press("OK_Button")
        theMain.BaseMenuItemImportCAM.PerformClick()
        Dim theXml As Xml.XmlDocument = Harness.LoadXml(theBook & "Contact.xml")
        ' Both contacts sharing the last name are stored as separate records.
        Assert.Equal({"Anne", "Paul"}, theXml.SelectNodes("/Root/Contacts/Contact/Contact[Lastname='Martin']/Firstname").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).OrderBy(Function(n) n))
        Assert.Equal("Aubenas", theXml.SelectSingleNode("//Contact[Contact/Firstname='Anne']//City").InnerText)
        ' Every web address is kept as a link, also one listed before the main one.
        Assert.Contains("paul.example.org/blog", theXml.SelectSingleNode("//Contact[Contact/Firstname='Paul']").InnerXml)
        ' The record holding only a company becomes a company record, not a contact.
        Assert.Equal({"Acme"}, XmlNames(theBook & "Company.xml"))
        ' Anne, private in the file, is private here too (the page hides the private contacts).
        Assert.Equal("True", theXml.SelectSingleNode("//Contact/Contact[Firstname='Anne']/@Personal").Value)
        ' Two contacts carry that last name, but only the one not marked private is listed.
        Assert.Equal({"Martin"}, Names(theMain.DataGridContact))
        ' The categories of the file join the book's.
        theXml.Load(theBook & "AddressBook.xml")
        ' Categories are stored as one string joined by semicolons. Those of contact records join
        ' the contact categories, and that of the company record joins the company categories.
        Assert.Contains("Friends", theXml.SelectSingleNode("/Root/AddressBook/ContactCategory").InnerText.Split(";"c))
        Assert.Contains("Family", theXml.SelectSingleNode("/Root/AddressBook/ContactCategory").InnerText.Split(";"c))
        Assert.Contains("Suppliers", theXml.SelectSingleNode("/Root/AddressBook/CompanyCategory").InnerText.Split(";"c))
        ' The category list of the main window shows the new contact categories as well, without
        ' reopening the book.
        Assert.Contains("Friends", theMain.ListCategoryContact.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub AFileOfAnotherReleaseIsRefused()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theFile As String = Harness.MainDir & "old.xml"
        ' This file declares a release that the import does not accept.
        File.WriteAllText(theFile, "<address_book><address_book_properties><release>2.0.73</release></address_book_properties>" &
                          "<address_record id=""11"" category=""Friends""><main_info><lastname>Martin</lastname></main_info></address_record></address_book>")
        ' Only the file is answered: the import stops at the release check, before any further
        ' question.
        Harness.AnswerFile(theFile)
        theMain.BaseMenuItemImportCAM.PerformClick()
        Assert.Empty(Names(theMain.DataGridContact))
        ' The refusal is reported through the program's error list as exactly one message, and no
        ' contact is imported.
        Assert.Equal({"Unable to import old release data to current database."}, LibraryGlobal.ErrorListMgnt.theErrorList.Items().Select(Function(i) i.Message))
        ' The list is reached through its type rather than through this test's window, so it is
        ' emptied here to let later tests start with none.
        LibraryGlobal.ErrorListMgnt.theErrorList.Clear()
    End Sub

    <Fact>
    Public Sub ContactsOfTheCategoriesChosenAreExportedToCsvOrTsv()
        Dim theBook As String = Harness.NewBook()
        ' The expected categories, in the order the properties window receives them below.
        Dim theCategories As New List(Of String) From {"Friends", "Family"}
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France;Friends", "26000;Valence;Drome;France;Family")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' The book's contact categories are set through the properties window first, so the export
        ' window has both categories to offer.
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     p.TextContactCategory.Text = "Friends;Family"
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        Dim theFile As String = Harness.MainDir & "out.tsv"
        Dim theOffered As New List(Of String)
        Harness.Answer(Of LibraryGlobal.ExportMgnt.ExportDailogChoice)(Sub(w)
                                                                           Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(w, "ListCategories")
                                                                           theOffered.AddRange(theList.Items.Cast(Of Object).Select(Function(i) i.ToString))
                                                                           ' Unticking item 1, Family, leaves only the contact
                                                                           ' in Friends to export.
                                                                           theList.SetItemChecked(1, False)
                                                                           Harness.Find(Of RadioButton)(w, "RadioTSV").Checked = True
                                                                           Harness.Find(Of TextBox)(w, "TextFile").Text = theFile
                                                                           Harness.Click(w, "OK_Button")
                                                                       End Sub)
        Assert.True(theMain.BaseMenuItemExportCSVorTSV.Enabled, "export menu disabled")
        theMain.BaseMenuItemExportCSVorTSV.PerformClick()
        Assert.Equal(theCategories, theOffered)
        Dim theLines() As String = File.ReadAllLines(theFile)
        ' Two lines: the header line, then the one contact of the ticked category.
        Assert.Equal(2, theLines.Length)
        ' Values may be written in quotes, so the quotes are trimmed before the names are looked
        ' for in the tab-split fields.
        Assert.Contains("Lastname", theLines(0).Split(vbTab(0)).Select(Function(t) t.Trim(""""c)))
        Assert.Contains("Lee101", theLines(1).Split(vbTab(0)).Select(Function(t) t.Trim(""""c)))
        ' CSV with its own separator and no header: both contacts.
        theFile = Harness.MainDir & "out.csv"
        ' This second export leaves the category list as the window offers it, and both contacts
        ' go out. With the header off, every line is a record.
        Harness.Answer(Of LibraryGlobal.ExportMgnt.ExportDailogChoice)(Sub(w)
                                                                           Harness.Find(Of TextBox)(w, "TextSeparator").Text = ","
                                                                           Harness.Find(Of CheckBox)(w, "CheckHeader").Checked = False
                                                                           Harness.Find(Of CheckBox)(w, "CheckOpen").Checked = True
                                                                           Harness.Find(Of TextBox)(w, "TextFile").Text = theFile
                                                                           Harness.Click(w, "OK_Button")
                                                                       End Sub)
        theMain.BaseMenuItemExportCSVorTSV.PerformClick()
        ' CheckOpen makes the program open the written file, and Harness.Opened returns what was
        ' opened.
        Assert.Equal({theFile}, Harness.Opened())
        theLines = File.ReadAllLines(theFile)
        ' From each line the first value starting with Lee is taken as that contact's name.
        Assert.Equal({"Lee101", "Lee102"}, theLines.Select(Function(l) l.Split(","c).Select(Function(t) t.Trim(""""c)).First(Function(t) t.StartsWith("Lee"))).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub TheShownGridIsExportedToCsv()
        Dim theBook As String = Harness.NewBook()
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France", "26000;Valence;Drome;France")
        Harness.AddCompanies(theBook, "Acme; and Co")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        Dim theFile As String = Harness.MainDir & "grid.csv"
        ' No answers the question the grid export asks about values that hold the separator. With
        ' No such a value is written in quotes.
        Harness.Press("No_Button")
        Harness.AnswerFile(theFile)
        theMain.ToolContactExport.PerformButtonClick()
        ' The expected columns are the visible ones in their display order, which is how the
        ' export lays out the file.
        Dim theShown As List(Of DataGridViewColumn) = theMain.DataGridContact.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        Dim theLines() As String = File.ReadAllLines(theFile)
        Assert.Equal(String.Join(";", theShown.Select(Function(c) c.HeaderText)), theLines(0))
        ' Each grid row must match a line of the file, cell values joined by semicolons in the
        ' same column order, after the header line.
        Assert.Equal(theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(";", theShown.Select(Function(c) CStr(r.Cells(c.Index).Value)))), theLines.Skip(1))
        ' A value holding the separator is quoted, or split into cells when asked.
        theMain.TabDatabase.SelectedTab = theMain.TabPageCompany
        Harness.Press("No_Button")
        Harness.AnswerFile(Harness.MainDir & "firms.csv")
        theMain.ToolCompanyExport.PerformButtonClick()
        Assert.Contains(";""Acme; and Co"";", File.ReadAllLines(Harness.MainDir & "firms.csv")(1))
        ' With Yes the name is written as it is, so its own semicolon splits it into two cells
        ' when the file is read back.
        Harness.Press("Yes_Button")
        Harness.AnswerFile(Harness.MainDir & "split.csv")
        theMain.ToolCompanyExport.PerformButtonClick()
        Assert.Contains(";Acme; and Co;", File.ReadAllLines(Harness.MainDir & "split.csv")(1))
    End Sub

    <Fact>
    Public Sub TheSelectedRecordsAreExportedToXml()
        Dim theBook As String = Harness.NewBook()
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France", "26000;Valence;Drome;France", "38000;Grenoble;Isere;France")
        Harness.AddCompanies(theBook, "Acme", "Bolt")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' The selection is cleared first so that only the rows chosen in the loop are selected.
        theMain.DataGridContact.ClearSelection()
        For Each theRow As DataGridViewRow In theMain.DataGridContact.Rows
            ' Column 0 of the contact grid holds the name. Every row but Lee102 is selected.
            theRow.Selected = CStr(theRow.Cells(0).Value) <> "Lee102"
        Next
        Harness.AnswerFile(Harness.MainDir & "some.xml")
        theMain.ToolContactExportXml.PerformClick()
        ' Only the selected contacts are written to the file, sorted here as Lee101 and Lee103.
        Assert.Equal({"Lee101", "Lee103"}, XmlNames(Harness.MainDir & "some.xml"))
        theMain.TabDatabase.SelectedTab = theMain.TabPageCompany
        theMain.DataGridCompany.ClearSelection()
        theMain.DataGridCompany.Rows(0).Selected = True
        Harness.AnswerFile(Harness.MainDir & "firm.xml")
        theMain.ToolCompanyExportXml.PerformClick()
        ' Column 1 of the company grid holds the name, and only the selected first row is written.
        Assert.Equal({CStr(theMain.DataGridCompany.Rows(0).Cells(1).Value)}, XmlNames(Harness.MainDir & "firm.xml"))
    End Sub

End Class
