''' <summary>
''' The postal code jobs, run from the program's start on a book that each test
''' makes, through the main window's, the cards' and the zip dialog's own handlers.
''' </summary>
Public Class ZipTests
    Inherits ProgramTest

    ''' <summary>The entries of a zip file: "zip;city;region;country" each.</summary>
    Private Shared Function Entries(theFile As String) As List(Of String)
        ' A missing child or tag attribute yields Nothing, which String.Join writes as empty. A
        ' zipdata without a city therefore gives "07200;;ARDECHE;FRANCE".
        Return Harness.LoadXml(theFile).SelectNodes("//ziplist/zipdata").Cast(Of Xml.XmlNode).
            Select(Function(n) String.Join(";", {"zipcode", "city", "region", "country"}.Select(Function(f) n.SelectSingleNode(f)?.Attributes("tag")?.Value))).ToList()
    End Function

    <Fact>
    Public Sub TheZipDatabaseIsShownChangedAndSaved()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' The handler adds one row and confirms it. It is registered before the menu item that
        ' opens the dialog.
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("07200", "Aubenas", "Ardeche", "France")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        ' theBook is used as a prefix of the file name, so the zip file lies in the book's folder.
        Dim theFile As String = theBook & "Zipcode.xml"
        ' On failure the message shows the book's AddressBook.xml.
        Assert.True(File.Exists(theFile), File.ReadAllText(theBook & "AddressBook.xml"))
        ' The row typed in mixed case is saved in upper case.
        Assert.Equal({"07200;AUBENAS;ARDECHE;FRANCE"}, Entries(theFile))
    End Sub

    <Fact>
    Public Sub AnEntryWithoutACityKeepsTheOthersWhenSaved()
        Dim theBook As String = Harness.NewBook()
        Dim theFile As String = theBook & "Zipcode.xml"
        ' The zip file is written directly, before any window is opened on the book.
        Dim theZips As New ZipCodeMgnt.ClassZipCodeDB(theFile)
        Assert.True(theZips.SetIt("07200", "Aubenas", "Ardeche", "France", True))
        Assert.True(theZips.SetIt("26000", "Valence", "Drome", "France", True))
        ' The first entry of the file has no city.
        Dim theXml As Xml.XmlDocument = Harness.LoadXml(theFile)
        ' SelectSingleNode returns the first city in document order, which belongs to the 07200
        ' entry.
        Dim theCity As Xml.XmlNode = theXml.SelectSingleNode("//ziplist/zipdata/city")
        theCity.ParentNode.RemoveChild(theCity)
        ' The file is saved before ShowMain, so the program loads the entry without a city.
        theXml.Save(theFile)
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("38000", "Grenoble", "Isere", "France")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        ' The cityless entry is kept as it was, the existing one stays, and the new one is
        ' appended, all in upper case.
        Assert.Equal({"07200;;ARDECHE;FRANCE", "26000;VALENCE;DROME;FRANCE", "38000;GRENOBLE;ISERE;FRANCE"}, Entries(theFile))
    End Sub

    <Fact>
    Public Sub ZipCodesAreBuiltFromTheAddressesOfTheBook()
        Dim theBook As String = Harness.NewBook()
        ' Four contact addresses, one of them a repeat of Valence. Both 07200 entries differ by
        ' city, so both are kept: 3 entries.
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France", "26000;Valence;Drome;France", "07200;Saint Privat;Ardeche;France", "26000;Valence;Drome;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' Yes answers the question asked when the update starts. The OK press gives back a
        ' function that reads the message of the dialog it closed.
        Harness.Press("Yes_Button")
        Dim theCount As Func(Of String) = Harness.Press("OK_Button")
        theMain.BaseMenuItemZipCodUpdate.PerformClick()
        ' The message ends with the number of entries added, 3.
        Assert.EndsWith("3", theCount())
        Assert.Equal({"07200;AUBENAS;ARDECHE;FRANCE", "26000;VALENCE;DROME;FRANCE", "07200;SAINT PRIVAT;ARDECHE;FRANCE"}, Entries(theBook & "Zipcode.xml"))
        ' Asked again, nothing new is found and no count is shown; "No" changes nothing.
        Harness.Press("Yes_Button")
        theMain.BaseMenuItemZipCodUpdate.PerformClick()
        ' The update is run once more, answered No this time.
        Harness.Press("No_Button")
        theMain.BaseMenuItemZipCodUpdate.PerformClick()
        ' Neither the second nor the third run added an entry.
        Assert.Equal(3, Entries(theBook & "Zipcode.xml").Count)
    End Sub

    <Fact>
    Public Sub TheCompanyCardPicksAZipAndFillsTheCity()
        Dim theBook As String = Harness.NewBook()
        Dim theZips As New ZipCodeMgnt.ClassZipCodeDB(theBook & "Zipcode.xml")
        Assert.True(theZips.SetIt("07200", "Aubenas", "Ardeche", "France", True) AndAlso theZips.SetIt("26000", "Valence", "Drome", "France", True))
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theFields As New List(Of String)
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             ' The picker: the second row chosen.
                                             Harness.AnswerZip("26000")
                                             d.ButtonDisplayZipcod.PerformClick()
                                             ' Picking a row fills all four fields in upper case.
                                             theFields.Add(String.Join(";", d.TextZipCode.Text, d.TextCity.Text, d.ComboState.Text, d.ComboCountry.Text))
                                             ' A zip code typed in an empty address gives its city.
                                             d.TextCity.Text = ""
                                             ' The city is emptied first, so the zip code is
                                             ' looked up in an empty address.
                                             d.TextZipCode.Text = "07200"
                                             ' The lost-focus handling runs with the zip code
                                             ' already set, and fills the city, region and country
                                             ' of 07200.
                                             Harness.Run(d.TextZipCode, "OnLostFocus", EventArgs.Empty)
                                             theFields.Add(String.Join(";", d.TextZipCode.Text, d.TextCity.Text, d.ComboState.Text, d.ComboCountry.Text))
                                             ' A city typed in an empty address gives its zip code.
                                             d.TextZipCode.Text = ""
                                             ' Typed in lower case, the city still finds Valence,
                                             ' and the fields come back in upper case.
                                             d.TextCity.Text = "valence"
                                             Harness.Run(d.TextCity, "OnLostFocus", EventArgs.Empty)
                                             theFields.Add(String.Join(";", d.TextZipCode.Text, d.TextCity.Text, d.ComboState.Text, d.ComboCountry.Text))
                                             ' Cancel, so the company is not saved.
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.TabDatabase.SelectedTab = theMain.TabPageCompany
        theMain.ToolCompanyAdd.PerformClick()
        Assert.Equal({"26000;VALENCE;DROME;FRANCE", "07200;AUBENAS;ARDECHE;FRANCE", "26000;VALENCE;DROME;FRANCE"}, theFields)
    End Sub

    <Fact>
    Public Sub ZipCodesAreImportedFromTsvAndCsvAndExportedToCsv()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theTsv As String = Harness.MainDir & "zips.tsv"
        ' The blank line is skipped, and the Gap line, with two fields only, leaves its region and
        ' country empty.
        File.WriteAllText(theTsv, "38000" & vbTab & "Grenoble" & vbTab & "Isere" & vbTab & "France" & vbLf & vbLf & "05000" & vbTab & "Gap" & vbLf)
        Dim theCsv As String = Harness.MainDir & "zips.csv"
        ' The quoted field holds a semicolon and is read as one city.
        File.WriteAllText(theCsv, "69001;""Lyon; Presqu'ile"";Rhone;France" & vbCrLf)
        Dim theExport As String = Harness.MainDir & "export.csv"
        Dim theHeaders As String = Nothing
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("07200", "AUBENAS", "ARDECHE", "FRANCE")
                                             ' Each Press and AnswerFile is queued before the menu
                                             ' item whose question or file dialog it answers.
                                             Harness.Press("Yes_Button")
                                             Harness.AnswerFile(theTsv)
                                             d.TSVToolStripMenuItem.PerformClick()
                                             Harness.Press("No_Button")
                                             Harness.AnswerFile(theCsv)
                                             d.CSVFormatToolStripMenuItem.PerformClick()
                                             ' Read after both imports, for comparison with the
                                             ' header line that the export writes.
                                             theHeaders = String.Join(";", d.DataGridZipCod.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
                                             Harness.Press("No_Button")
                                             Harness.AnswerFile(theExport)
                                             d.ToolZipCodExport.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        ' The saved file upper-cases every entry, and the quoted city stays one field with its
        ' semicolon.
        Assert.Equal({"07200;AUBENAS;ARDECHE;FRANCE", "38000;GRENOBLE;ISERE;FRANCE", "05000;GAP;;", "69001;LYON; PRESQU'ILE;RHONE;FRANCE"}, Entries(theBook & "Zipcode.xml"))
        ' The export keeps the rows as they stood in the grid: imported rows in their own case,
        ' and the city with a semicolon quoted again.
        Assert.Equal({theHeaders, "07200;AUBENAS;ARDECHE;FRANCE", "38000;Grenoble;Isere;France", "05000;Gap;;", "69001;""Lyon; Presqu'ile"";Rhone;France"},
                     File.ReadAllLines(theExport))
        ' The export read back in another book gives the same zip codes (its header line skipped).
        Dim theOther As String = Harness.NewBook("Other")
        theMain = Harness.ShowMain(theOther)
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             ' The same No answer precedes the CSV import, as it
                                             ' did in the first book, and the header line of the
                                             ' export is not imported as an entry.
                                             Harness.Press("No_Button")
                                             Harness.AnswerFile(theExport)
                                             d.CSVFormatToolStripMenuItem.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        ' Both books end with the same entries.
        Assert.Equal(Entries(theBook & "Zipcode.xml"), Entries(theOther & "Zipcode.xml"))
    End Sub

    <Fact>
    Public Sub TheBookTakesAZipFileChosenInItsProperties()
        Dim theBook As String = Harness.NewBook()
        Directory.CreateDirectory(Harness.MainDir & "Shared")
        ' The chosen file lies outside the book's folder.
        Dim theChosen As String = Harness.MainDir & "Shared" & Path.DirectorySeparatorChar & "Alps.xml"
        Dim theZips As New ZipCodeMgnt.ClassZipCodeDB(theChosen)
        Assert.True(theZips.SetIt("38000", "Grenoble", "Isere", "France", True))
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theShown As New List(Of String)
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     p.TabProperty.SelectedTab = p.TabPageDatabase
                                                     Harness.AnswerFile(theChosen)
                                                     p.ButtonSelectZipcod.PerformClick()
                                                     ' The properties show only the chosen file's name.
                                                     theShown.Add(p.TextZipcodFile.Text)
                                                     ' Its list is shown from the properties too.
                                                     Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                                                                          ' The first row's city, read from the chosen file.
                                                                                          theShown.Add(CStr(z.DataGridZipCod.Rows(0).Cells(1).Value))
                                                                                          z.Cancel_Button.PerformClick()
                                                                                      End Sub)
                                                     p.ButtonDisplayZipcod.PerformClick()
                                                     ' The file, outside the book's folder, is copied into it.
                                                     Harness.Press("Yes_Button")
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        Assert.Equal({"Alps.xml", "GRENOBLE"}, theShown)
        ' The book keeps the full path of the copy in its own folder.
        Assert.Equal(theBook & "Alps.xml", Harness.LoadXml(theBook & "AddressBook.xml").SelectSingleNode("/Root/AddressBook/Zipcode").InnerText)
        ' The copy holds the entry written at the start.
        Assert.Equal({"38000;GRENOBLE;ISERE;FRANCE"}, Entries(theBook & "Alps.xml"))
        ' The book opened again uses that file: the zip database shows its entry.
        theMain = Harness.ShowMain(theBook)
        Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                             ' The dialog's link shows the file path the reopened
                                             ' book uses.
                                             theShown.Add(z.LinkZipCodFile.Text)
                                             z.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Assert.Equal(theBook & "Alps.xml", theShown.Last())
    End Sub

    <Fact>
    Public Sub ANewBookWithoutASeedFileStartsAnEmptyListOfItsOwn()
        ' No Zipcode-backup.xml ships beside the program: a new book's zip list starts empty and
        ' is saved, once filled, in the book's folder (no shared file in the documents main folder).
        Assert.False(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Zipcode-backup.xml")))
        ' The window opens with no book, and the New menu item below makes one in the folder
        ' answered next.
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        Dim theNew As String = Directory.CreateDirectory(Harness.MainDir & "New").FullName
        Harness.AnswerFolder(theNew)
        Harness.AnswerProperties()
        theMain.BaseMenuItemNew.PerformClick()
        Dim theRows As Integer = -1
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             ' The grid's placeholder row for new entries is not
                                             ' counted.
                                             theRows = d.DataGridZipCod.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                             d.DataGridZipCod.Rows.Add("38000", "Grenoble", "Isere", "France")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Assert.Equal(0, theRows)
        Assert.Equal({"38000;GRENOBLE;ISERE;FRANCE"}, Entries(theNew & Path.DirectorySeparatorChar & "Zipcode.xml"))
        ' The list was saved in the new book's folder only.
        Assert.False(File.Exists(Harness.MainDir & "Zipcode.xml"))
    End Sub

    <Fact>
    Public Sub TheZipDialogSearchesMapsChangesInBulkAndKeepsItsOptions()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        Dim theFound As New List(Of Integer)
        Dim theLegend As String = Nothing
        Dim theMessage As Func(Of String) = Nothing
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("07200", "Aubenas", "Ardeche", "France")
                                             d.DataGridZipCod.Rows.Add("26000", "Valence", "Drome", "France")
                                             d.DataGridZipCod.Rows.Add("1000", "Bruxelles", "Brabant", "Belgique")
                                             ' The search text is queued before ToolZipCodSearch
                                             ' asks for it. It is typed in lower case and still
                                             ' finds Valence.
                                             Harness.AnswerText("valence")
                                             theMessage = Harness.Press("OK_Button")
                                             d.ToolZipCodSearch.PerformClick()
                                             ' Only row 1, Valence, is selected by the search.
                                             theFound.AddRange(d.DataGridZipCod.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index))
                                             ' Both map requests use the selected Valence row. The
                                             ' asserts sort the opened links by length, so their
                                             ' order does not matter.
                                             d.ToolZipCodMapGoogle.PerformClick()
                                             d.ToolZipCodMapRequest.PerformClick()
                                             ' Row 0 joins the selection, so the bulk change below
                                             ' touches Aubenas and Valence.
                                             d.DataGridZipCod.Rows(0).Selected = True
                                             Harness.AnswerText("Rhone-Alpes")
                                             d.ToolZipCodMultiChangeRegion.PerformClick()
                                             ' The city option is switched off here, so later
                                             ' saves keep the city's case.
                                             d.OptionMenuUpCaseCity.PerformClick()
                                             d.ToolZipCodDisplayColumnCountry.PerformClick()
                                             d.RadioButtonRegion.Checked = True
                                             ' The radio button's text is replaced with Region, so
                                             ' the legend is compared whatever the button's
                                             ' wording. After the bulk change two regions remain,
                                             ' RHONE-ALPES and BRABANT.
                                             theLegend = d.ChartDataZip.Legends(0).Title.Replace(d.RadioButtonRegion.Text, "Region")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()

        Assert.Equal({1}, theFound)
        Assert.Equal("Number of selected rows according to the search process: 1", theMessage())
        Assert.Equal({"https://www.google.com/maps?q=VALENCE,+26000,+France,+",
                      "https://www.mapquest.fr/mq/maps/mapAddress.do?cboCountry=FR&txtCity=VALENCE&txtPostcode=26000"}, Harness.Opened().OrderBy(Function(u) u.Length))
        Assert.Equal("Region = 2", theLegend)
        ' The city keeps its case from now on; the bulk change is in upper case, as the region option is.
        Assert.Equal({"07200;Aubenas;RHONE-ALPES;FRANCE", "26000;Valence;RHONE-ALPES;FRANCE", "1000;Bruxelles;BRABANT;BELGIQUE"},
                     Entries(Harness.MainDir & "Book" & Path.DirectorySeparatorChar & "Zipcode.xml"))
        ' The dialog opens again with the options kept: the city option off, the country column hidden.
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             ' theFound is reused. It gets 1 if the city option is
                                             ' on, 3 if the country column is visible, and then
                                             ' the row count.
                                             theFound.Clear()
                                             If d.OptionMenuUpCaseCity.Checked Then theFound.Add(1)
                                             If d.DataGridZipCod.Columns(3).Visible Then theFound.Add(3)
                                             theFound.Add(d.DataGridZipCod.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        ' Only the count of 3 rows is added, so the city option stayed off and the country column
        ' stayed hidden.
        Assert.Equal({3}, theFound)
    End Sub

End Class
