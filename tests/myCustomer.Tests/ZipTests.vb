''' <summary>
''' The postal code jobs (jobs.md G01-G06), run from the program's start on a book that each test
''' makes, through the main window's, the cards' and the zip dialog's own handlers.
''' </summary>
Public Class ZipTests
    Implements IDisposable

    Public Sub New()
        ZipOptsDialogs.Messages.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    ''' <summary>The entries of a zip file: "zip;city;region;country" each.</summary>
    Private Shared Function Entries(theFile As String) As List(Of String)
        Dim theXml As New Xml.XmlDocument
        theXml.Load(theFile)
        Return theXml.SelectNodes("//ziplist/zipdata").Cast(Of Xml.XmlNode).
            Select(Function(n) String.Join(";", {"zipcode", "city", "region", "country"}.Select(Function(f) n.SelectSingleNode(f)?.Attributes("tag")?.Value))).ToList()
    End Function

    <Fact>
    Public Sub G01_TheZipDatabaseIsShownChangedAndSaved()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("07200", "Aubenas", "Ardeche", "France")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Dim theFile As String = theBook & "Zipcode.xml"
        Assert.True(File.Exists(theFile), File.ReadAllText(theBook & "AddressBook.xml"))
        Assert.Equal({"07200;AUBENAS;ARDECHE;FRANCE"}, Entries(theFile))
    End Sub

    <Fact>
    Public Sub G02_ZipCodesAreBuiltFromTheAddressesOfTheBook()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        ZipOptsDialogs.AddContacts(theBook, "07200;Aubenas;Ardeche;France", "26000;Valence;Drome;France", "07200;Saint Privat;Ardeche;France", "26000;Valence;Drome;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ZipOptsDialogs.AnswerButton("Yes_Button")
        ZipOptsDialogs.AnswerOk()
        theMain.BaseMenuItemZipCodUpdate.PerformClick()
        Assert.EndsWith("3", ZipOptsDialogs.Messages.Single())
        Assert.Equal({"07200;AUBENAS;ARDECHE;FRANCE", "26000;VALENCE;DROME;FRANCE", "07200;SAINT PRIVAT;ARDECHE;FRANCE"}, Entries(theBook & "Zipcode.xml"))
        ' Asked again, nothing new is found and no count is shown; "No" changes nothing.
        ZipOptsDialogs.AnswerButton("Yes_Button")
        theMain.BaseMenuItemZipCodUpdate.PerformClick()
        ZipOptsDialogs.AnswerButton("No_Button")
        theMain.BaseMenuItemZipCodUpdate.PerformClick()
        Assert.Single(ZipOptsDialogs.Messages)
        Assert.Equal(3, Entries(theBook & "Zipcode.xml").Count)
    End Sub

    <Fact>
    Public Sub G03_TheCompanyCardPicksAZipAndFillsTheCity()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        ZipOptsDialogs.AddContacts(theBook, "07200;Aubenas;Ardeche;France", "26000;Valence;Drome;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ZipOptsDialogs.AnswerButton("Yes_Button")
        ZipOptsDialogs.AnswerOk()
        theMain.BaseMenuItemZipCodUpdate.PerformClick()
        Dim theFields As New List(Of String)
        Dim lostFocus = Sub(theText As TextBox) GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(theText, {EventArgs.Empty})
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             ' The picker: the second row chosen.
                                             Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                                                                  z.DataGridZipCod.Rows(1).Selected = True
                                                                                  z.OK_Button.PerformClick()
                                                                              End Sub)
                                             d.ButtonDisplayZipcod.PerformClick()
                                             theFields.Add(String.Join(";", d.TextZipCode.Text, d.TextCity.Text, d.ComboState.Text, d.ComboCountry.Text))
                                             ' A zip code typed in an empty address gives its city.
                                             d.TextCity.Text = ""
                                             d.TextZipCode.Text = "07200"
                                             lostFocus(d.TextZipCode)
                                             theFields.Add(String.Join(";", d.TextZipCode.Text, d.TextCity.Text, d.ComboState.Text, d.ComboCountry.Text))
                                             ' A city typed in an empty address gives its zip code.
                                             d.TextZipCode.Text = ""
                                             d.TextCity.Text = "valence"
                                             lostFocus(d.TextCity)
                                             theFields.Add(String.Join(";", d.TextZipCode.Text, d.TextCity.Text, d.ComboState.Text, d.ComboCountry.Text))
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.TabDatabase.SelectedTab = theMain.TabPageCompany
        theMain.ToolCompanyAdd.PerformClick()
        Assert.Equal({"26000;VALENCE;DROME;FRANCE", "07200;AUBENAS;ARDECHE;FRANCE", "26000;VALENCE;DROME;FRANCE"}, theFields)
    End Sub

    <Fact>
    Public Sub G05_ZipCodesAreImportedFromTsvAndCsvAndExportedToCsv()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theTsv As String = Harness.MainDir & "zips.tsv"
        File.WriteAllText(theTsv, "38000" & vbTab & "Grenoble" & vbTab & "Isere" & vbTab & "France" & vbLf & vbLf & "05000" & vbTab & "Gap" & vbLf)
        Dim theCsv As String = Harness.MainDir & "zips.csv"
        File.WriteAllText(theCsv, "69001;""Lyon; Presqu'ile"";Rhone;France" & vbCrLf)
        Dim theExport As String = Harness.MainDir & "export.csv"
        Dim theHeaders As String = Nothing
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("07200", "AUBENAS", "ARDECHE", "FRANCE")
                                             ZipOptsDialogs.AnswerButton("Yes_Button")
                                             ZipOptsDialogs.AnswerFile(theTsv)
                                             d.TSVToolStripMenuItem.PerformClick()
                                             ZipOptsDialogs.AnswerButton("No_Button")
                                             ZipOptsDialogs.AnswerFile(theCsv)
                                             d.CSVFormatToolStripMenuItem.PerformClick()
                                             theHeaders = String.Join(";", d.DataGridZipCod.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
                                             ZipOptsDialogs.AnswerButton("No_Button")
                                             ZipOptsDialogs.AnswerFile(theExport)
                                             d.ToolZipCodExport.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Assert.Equal({"07200;AUBENAS;ARDECHE;FRANCE", "38000;GRENOBLE;ISERE;FRANCE", "05000;GAP;;", "69001;LYON; PRESQU'ILE;RHONE;FRANCE"}, Entries(theBook & "Zipcode.xml"))
        Assert.Equal({theHeaders, "07200;AUBENAS;ARDECHE;FRANCE", "38000;Grenoble;Isere;France", "05000;Gap;;", "69001;""Lyon; Presqu'ile"";Rhone;France"},
                     File.ReadAllLines(theExport))
        ' The export read back in another book gives the same zip codes (its header line skipped).
        Dim theOther As String = Harness.NewBook("Other")
        theMain = Harness.ShowMain(theOther)
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             ZipOptsDialogs.AnswerButton("No_Button")
                                             ZipOptsDialogs.AnswerFile(theExport)
                                             d.CSVFormatToolStripMenuItem.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Assert.Equal(Entries(theBook & "Zipcode.xml"), Entries(theOther & "Zipcode.xml"))
    End Sub

    <Fact>
    Public Sub G06_TheBookTakesAZipFileChosenInItsProperties()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Directory.CreateDirectory(Harness.MainDir & "Shared")
        Dim theChosen As String = Harness.MainDir & "Shared" & Path.DirectorySeparatorChar & "Alps.xml"
        Dim theZips As New ZipCodeMgnt.ClassZipCodeDB(theChosen)
        Assert.True(theZips.SetIt("38000", "Grenoble", "Isere", "France", True))
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theShown As New List(Of String)
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     p.TabProperty.SelectedTab = p.TabPageDatabase
                                                     ZipOptsDialogs.AnswerFile(theChosen)
                                                     p.ButtonSelectZipcod.PerformClick()
                                                     theShown.Add(p.TextZipcodFile.Text)
                                                     ' Its list is shown from the properties too.
                                                     Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                                                                          theShown.Add(CStr(z.DataGridZipCod.Rows(0).Cells(1).Value))
                                                                                          z.Cancel_Button.PerformClick()
                                                                                      End Sub)
                                                     p.ButtonDisplayZipcod.PerformClick()
                                                     ' The file, outside the book's folder, is copied into it.
                                                     ZipOptsDialogs.AnswerButton("Yes_Button")
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        Assert.Equal({"Alps.xml", "GRENOBLE"}, theShown)
        Dim theProperties As New Xml.XmlDocument
        theProperties.Load(theBook & "AddressBook.xml")
        Assert.Equal(theBook & "Alps.xml", theProperties.SelectSingleNode("/Root/AddressBook/Zipcode").InnerText)
        Assert.Equal({"38000;GRENOBLE;ISERE;FRANCE"}, Entries(theBook & "Alps.xml"))
        ' The book opened again uses that file: the zip database shows its entry.
        theMain = Harness.ShowMain(theBook)
        Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                             theShown.Add(z.LinkZipCodFile.Text)
                                             z.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Assert.Equal(theBook & "Alps.xml", theShown.Last())
    End Sub

    <Fact>
    Public Sub G01_ANewBookWithoutASeedFileStartsAnEmptyListOfItsOwn()
        ' No Zipcode-backup.xml ships beside the program: a new book's zip list starts empty and
        ' is saved, once filled, in the book's folder (no shared file in the documents main folder).
        Harness.Start()
        Assert.False(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Zipcode-backup.xml")))
        ShowAddressBook(Nothing)
        Harness.Pump()
        Dim theMain As AddressBookForm = mainForm
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Harness.MainDir & "Desktop")
        Dim theNew As String = Harness.MainDir & "Desktop" & Path.DirectorySeparatorChar & "New"
        Directory.CreateDirectory(theNew)
        Try
            ZipOptsDialogs.AnswerFolder(theNew)
            Harness.Answer(Of AddressBookProperties)(Sub(p) p.ButtonOK.PerformClick())
            theMain.BaseMenuItemNew.PerformClick()
        Finally
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Nothing)
        End Try
        Dim theRows As Integer = -1
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             theRows = d.DataGridZipCod.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                             d.DataGridZipCod.Rows.Add("38000", "Grenoble", "Isere", "France")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Assert.Equal(0, theRows)
        Assert.Equal({"38000;GRENOBLE;ISERE;FRANCE"}, Entries(theNew & Path.DirectorySeparatorChar & "Zipcode.xml"))
        Assert.False(File.Exists(Harness.MainDir & "Zipcode.xml"))
    End Sub

    <Fact>
    Public Sub G04_TheZipDialogSearchesMapsChangesInBulkAndKeepsItsOptions()
        Harness.Start()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        Harness.Opened()
        Dim theFound As New List(Of Integer)
        Dim theLegend As String = Nothing
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("07200", "Aubenas", "Ardeche", "France")
                                             d.DataGridZipCod.Rows.Add("26000", "Valence", "Drome", "France")
                                             d.DataGridZipCod.Rows.Add("1000", "Bruxelles", "Brabant", "Belgique")
                                             ZipOptsDialogs.AnswerText("valence")
                                             ZipOptsDialogs.AnswerOk()
                                             d.ToolZipCodSearch.PerformClick()
                                             theFound.AddRange(d.DataGridZipCod.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index))
                                             d.ToolZipCodMapGoogle.PerformClick()
                                             d.ToolZipCodMapRequest.PerformClick()
                                             d.DataGridZipCod.Rows(0).Selected = True
                                             ZipOptsDialogs.AnswerText("Rhone-Alpes")
                                             d.ToolZipCodMultiChangeRegion.PerformClick()
                                             d.OptionMenuUpCaseCity.PerformClick()
                                             d.ToolZipCodDisplayColumnCountry.PerformClick()
                                             d.RadioButtonRegion.Checked = True
                                             theLegend = d.ChartDataZip.Legends(0).Title.Replace(d.RadioButtonRegion.Text, "Region")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()

        Assert.Equal({1}, theFound)
        Assert.Equal("Number of selected rows according to the search process: 1", ZipOptsDialogs.Messages.Single())
        Assert.Equal({"https://www.google.com/maps?q=VALENCE,+26000,+France,+",
                      "https://www.mapquest.fr/mq/maps/mapAddress.do?cboCountry=FR&txtCity=VALENCE&txtPostcode=26000"}, Harness.Opened().OrderBy(Function(u) u.Length))
        Assert.Equal("Region = 2", theLegend)
        ' The city keeps its case from now on; the bulk change is in upper case, as the region option is.
        Assert.Equal({"07200;Aubenas;RHONE-ALPES;FRANCE", "26000;Valence;RHONE-ALPES;FRANCE", "1000;Bruxelles;BRABANT;BELGIQUE"},
                     Entries(Harness.MainDir & "Book" & Path.DirectorySeparatorChar & "Zipcode.xml"))
        ' The dialog opens again with the options kept: the city option off, the country column hidden.
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             theFound.Clear()
                                             If d.OptionMenuUpCaseCity.Checked Then theFound.Add(1)
                                             If d.DataGridZipCod.Columns(3).Visible Then theFound.Add(3)
                                             theFound.Add(d.DataGridZipCod.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Assert.Equal({3}, theFound)
    End Sub

End Class

''' <summary>
''' Answers of the zip, options and import/export tests to the library's stock windows (question,
''' text, message), to the file, folder and colour windows of Mono, and the test's own records.
''' </summary>
Friend Module ZipOptsDialogs

    ''' <summary>Texts of the stock messages answered with AnswerOk, in order.</summary>
    Friend ReadOnly Messages As New List(Of String)

    Private Function IsStock(f As Form) As Boolean
        Return f.GetType().Name = "DialogWindow"
    End Function

    ''' <summary>Answers the next stock question with the button theButton (Yes_Button, No_Button...).</summary>
    Friend Sub AnswerButton(theButton As String)
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, theButton), AddressOf IsStock)
    End Sub

    ''' <summary>Answers the next stock text window with theText and OK.</summary>
    Friend Sub AnswerText(theText As String)
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = theText
                                    Harness.Click(f, "OK_Button")
                                End Sub, AddressOf IsStock)
    End Sub

    ''' <summary>Answers the next stock message with OK, its text kept in Messages.</summary>
    Friend Sub AnswerOk()
        Harness.Answer(Of Form)(Sub(f)
                                    Messages.Add(String.Join(" ", f.Controls.Find("LabelMessage", True).Select(Function(c) c.Text)))
                                    Harness.Click(f, "OK_Button")
                                End Sub, AddressOf IsStock)
    End Sub

    ''' <summary>Answers the next colour window with a colour of its palette (dark cyan).</summary>
    Friend Sub AnswerColor()
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theColors As Control = f.Controls.Cast(Of Control).First(Function(c) c.GetType().Name = "BaseColorControl")
                                    OptionsTests.Raise(theColors.Controls(30), "OnClick", EventArgs.Empty)
                                    f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                End Sub, Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" AndAlso f.Text = "Color")
    End Sub

    ''' <summary>
    ''' Answers the next folder window with thePath, a folder under the Desktop folder of the
    ''' user's home (the window's root).
    ''' </summary>
    Friend Sub AnswerFolder(thePath As String)
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theTree As TreeView = f.Controls.OfType(Of TreeView)().First()
                                    theTree.GetType().GetProperty("SelectedPath").SetValue(theTree, thePath)
                                    f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                End Sub, Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" AndAlso f.Controls.OfType(Of TreeView)().Any())
    End Sub

    ''' <summary>Answers the next file window (open or save) with thePath.</summary>
    Friend Sub AnswerFile(thePath As String)
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = thePath
                                    f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                                End Sub, Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
    End Sub

    ''' <summary>Puts contacts with an address (zip;city;state;country, then a category if given) and a phone in the book's file.</summary>
    Friend Sub AddContacts(theBook As String, ParamArray theAddresses As String())
        Dim theContacts As New myCustomer.ClassContactMgnt.ClassContactDB(theBook & "Contact.xml")
        Dim theId As Long = 100
        For Each theAddress As String In theAddresses
            theId += 1
            Dim theParts() As String = theAddress.Split(";"c)
            Dim theContact As New ClassContactView() With {.Id = theId}
            theContact.Contact = New myCustomer.ClassPersonMgnt.ClassPersonView(theId) With {.firstName = "Ann", .lastName = "Lee" & theId}
            theContact.SetAddress("Home", "1 rue Haute", theParts(0), theParts(1), theParts(2), theParts(3))
            theContact.AddPhone("04 75 12 34 " & (theId - 100), "Home")
            If theParts.Length > 4 Then theContact.theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(False, theParts(4)) With {.CategorySelected = New List(Of String) From {theParts(4)}}
            Assert.True(theContacts.Import(theContact))
        Next
        Assert.True(theContacts.SaveIt(True))
    End Sub

End Module
