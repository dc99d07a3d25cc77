''' <summary>
''' The book's import and export jobs (jobs.md I01-I03, I05, I07, I08), run from the program's start
''' on a book and files that each test makes, through the main window's and the import and export
''' windows' own handlers.
''' </summary>
Public Class ImportExportTests
    Implements IDisposable

    Public Sub New()
        ZipOptsDialogs.Messages.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    ''' <summary>
    ''' Imports theFile into the shown page through the import window: each field (its number in the
    ''' window) takes the column of the file given (1 the first); hasHeader: its first line names the columns.
    ''' </summary>
    Private Shared Sub ImportFile(theMain As AddressBookForm, theFile As String, hasHeader As Boolean, ParamArray theFields As Integer())
        Harness.Answer(Of LibraryGlobal.ImportMgnt.ImportCSVMgnt)(Sub(w)
                                                                      ZipOptsDialogs.AnswerFile(theFile)
                                                                      Harness.Click(w, "ButtonFile")
                                                                      Harness.Find(Of CheckBox)(w, "CheckHeader").Checked = hasHeader
                                                                      Dim theGrid As DataGridView = Harness.Find(Of DataGridView)(w, "GridFields")
                                                                      Dim theColumns As DataGridViewComboBoxColumn = DirectCast(theGrid.Columns(1), DataGridViewComboBoxColumn)
                                                                      For i As Integer = 0 To theFields.Length - 1 Step 2
                                                                          theGrid.Rows(theFields(i) - 1).Cells(1).Value = theColumns.Items(theFields(i + 1))
                                                                      Next
                                                                      Harness.Click(w, "OK_Button")
                                                                  End Sub)
        theMain.BaseMenuItemImportCSVorTSV.PerformClick()
    End Sub

    ''' <summary>The values of a column of a grid (by default the first: the name), sorted.</summary>
    Private Shared Function Names(theGrid As DataGridView, Optional theColumn As Integer = 0) As List(Of String)
        Return theGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(theColumn).Value)).OrderBy(Function(n) n).ToList()
    End Function

    <Fact>
    Public Sub I01_CsvAndTsvFilesAreImportedIntoContactsCompaniesAndProducts()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theFile As String = Harness.MainDir & "people.csv"
        File.WriteAllText(theFile, "First;Last;Town;Zip" & vbCrLf & "Anne;Martin;Lyon;69001" & vbCrLf & "Paul;""Dupont; Jr"";Gap;05000" & vbCrLf)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' First name (field 6), last name (8), city (24) and zip code (23).
        ImportFile(theMain, theFile, True, 6, 1, 8, 2, 24, 3, 23, 4)
        Assert.Equal({"Dupont; Jr", "Martin"}, Names(theMain.DataGridContact))
        Dim theXml As New Xml.XmlDocument
        theXml.Load(theBook & "Contact.xml")
        Assert.Equal("Anne", theXml.SelectSingleNode("//Contact/Contact[Lastname='Martin']/Firstname").InnerText)
        Assert.Equal("69001", theXml.SelectSingleNode("//Contact[Contact/Lastname='Martin']//Zipcode").InnerText)

        theFile = Harness.MainDir & "firms.tsv"
        File.WriteAllText(theFile, "Acme" & vbTab & "acme.example.org" & vbLf & "Bolt" & vbTab & "" & vbLf)
        theMain.TabDatabase.SelectedTab = theMain.TabPageCompany
        ' Company name (field 6) and web site (7).
        ImportFile(theMain, theFile, False, 6, 1, 7, 2)
        Assert.Equal({"Acme", "Bolt"}, Names(theMain.DataGridCompany, 1))
        Assert.Equal({"", "https://acme.example.org"}, Names(theMain.DataGridCompany, 2))

        theFile = Harness.MainDir & "goods.csv"
        File.WriteAllText(theFile, "Ref;Item;Price" & vbCrLf & "R1;Chair;12.5" & vbCrLf)
        theMain.TabDatabase.SelectedTab = theMain.TabPageProduct
        ' Reference (field 5), name (6), unit price (8).
        ImportFile(theMain, theFile, True, 5, 1, 6, 2, 8, 3)
        Assert.Equal(1, theMain.DataGridProduct.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        theXml.Load(theBook & "Product.xml")
        Assert.Equal("Chair", theXml.SelectSingleNode("//Product/Name").InnerText)
    End Sub

End Class
