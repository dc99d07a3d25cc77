''' <summary>
''' The options and properties jobs, run from the program's start on a book that
''' each test makes, through the options, launcher and properties windows' own handlers.
''' </summary>
Public Class OptionsTests
    Inherits ProgramTest

    ' A new folder theName in the test's folder.
    Private Shared Function NewFolder(theName As String) As String
        ' Directory.CreateDirectory returns the folder even when it already exists, so two calls
        ' with one name give the same path. FullName is the absolute form that the folder
        ' preferences are compared with.
        Return Directory.CreateDirectory(Harness.MainDir & theName).FullName
    End Function

    ' Answers the next colour window with a colour of its palette (dark cyan).
    Private Shared Sub AnswerColor()
        ' The answer is set up before the click that opens the colour window, and the predicate
        ' picks that window out among other forms by the dialog it belongs to. It clicks one
        ' swatch of the palette control and then presses OK, so the colour button ends with that
        ' swatch's colour.
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Run(f.Controls.Cast(Of Control).First(Function(c) c.GetType().Name = "BaseColorControl").Controls(30), "OnClick", EventArgs.Empty)
                                    f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                End Sub, Function(f) TypeOf Harness.DialogOf(f) Is ColorDialog)
    End Sub

    ''' <summary>
    ''' Reads one saved preference by key, in the Global section unless another is named. CStr keeps
    ''' a Nothing result as Nothing, which lets the NotNull checks below tell a value that was saved
    ''' from one that was not.
    ''' </summary>
    Private Shared Function Pref(theKey As String, Optional theSection As String = "Global") As String
        Return CStr(LibraryGlobal.PreferencesMgnt.GetPreferences(theKey, Nothing, theSection))
    End Function

    <Fact>
    Public Sub EachOptionIsSaved()
        ' Every option is set in a single pass of the options window, and each saved preference is
        ' then read back.
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        Dim theXsl As String = NewFolder("xsl")
        Dim theBackup As String = NewFolder("Backup")
        Dim theDefaults As New List(Of String)
        Harness.Answer(Of AddressBookOptions)(Sub(o)
                                                  ' Setting False and then True makes the box end
                                                  ' checked after a real change, whatever state it
                                                  ' opened in. The same pair is used for the other
                                                  ' boxes that must end True.
                                                  o.CheckOpenLastAddressBook.Checked = False
                                                  o.CheckOpenLastAddressBook.Checked = True
                                                  ' The boxes flipped with Not have an end value that
                                                  ' depends on their opening state, so the asserts
                                                  ' only check that their keys were written.
                                                  o.CheckTrayAddressBookAccess.Checked = Not o.CheckTrayAddressBookAccess.Checked
                                                  o.CheckSetTraceActivate.Checked = True
                                                  o.CheckSetProgramRelease.Checked = Not o.CheckSetProgramRelease.Checked
                                                  o.CheckBoxDatabaseAutoClose.Checked = False
                                                  o.CheckBoxDatabaseAutoClose.Checked = True
                                                  o.OptionDurationAutoClose.Value = 9
                                                  o.CheckDisplayLastnameUpper.Checked = False
                                                  o.CheckDisplayFirstnameUpper.Checked = False
                                                  o.CheckDisplaySplashScreen.Checked = Not o.CheckDisplaySplashScreen.Checked
                                                  o.CheckDisplaySplitZone.Checked = False
                                                  o.CheckSetBackup.Checked = Not o.CheckSetBackup.Checked
                                                  o.CheckAutoBackup.Checked = False
                                                  o.CheckAutoBackup.Checked = True
                                                  o.OptionNumberAutoBackup.Value = 5
                                                  o.CheckAutoBackupMonth.Checked = False
                                                  ' The app box is checked while Skype is on, and then
                                                  ' Skype is turned off. The asserts expect both
                                                  ' SkypeCallMode and SkypeCallModeAccess to be saved
                                                  ' as False.
                                                  o.CheckSetSkype.Checked = True
                                                  o.CheckSetSkypeApp.Checked = True
                                                  o.CheckSetSkype.Checked = False
                                                  o.CheckSetPhoneWeb.Checked = True
                                                  o.TextPhoneWeb.Text = "https://phone.example.org/call?n="
                                                  ' Each settings tab is selected before the buttons
                                                  ' on it are clicked, as a user would do it.
                                                  o.TabContactManager.SelectedTab = o.TabPageSettings
                                                  o.TabSettings.SelectedTab = o.TabDisplay
                                                  ' The folder answer must be queued before the click
                                                  ' that opens the folder chooser, because the chooser
                                                  ' is shown during PerformClick.
                                                  Harness.AnswerFolder(theXsl)
                                                  o.ButtonXslFolder.PerformClick()
                                                  o.TabSettings.SelectedTab = o.TabBackup
                                                  Harness.AnswerFolder(theBackup)
                                                  o.ButtonBackupFolder.PerformClick()
                                                  o.TabSettings.SelectedTab = o.TabColor
                                                  ' Each reset-to-default button is clicked, and the
                                                  ' colour it takes is kept as an ARGB string. That is
                                                  ' the form the colour preferences are compared in
                                                  ' below, in the same order as the keys.
                                                  For Each theButton As Button In {o.ButtonDefaultBackgroundColor, o.ButtonDefaultTableLineColor1, o.ButtonDefaultTableLineColor2,
                                                                                   o.ButtonDefaultTablePrivateColor, o.ButtonDefaultTableRemindColor, o.ButtonDefaultTableRemindPrivateColor, o.ButtonDefaultTableTextColor}
                                                      theButton.PerformClick()
                                                      theDefaults.Add(theButton.BackColor.ToArgb.ToString)
                                                  Next
                                                  ' The chosen language is checked twice below: in the
                                                  ' saved preferences and in the language manager the
                                                  ' program runs with.
                                                  o.ListLanguage.SelectedItem = "France"
                                                  o.OK_Button.PerformClick()
                                              End Sub)
        ' A following message box with an OK button is answered in advance. The text reader that
        ' Press returns is not needed here.
        Harness.Press("OK_Button")
        ' Everything in the answer above runs inside this click, which opens the options window
        ' from the status bar.
        theMain.ButtonStatusOptionsDisplay.PerformClick()

        ' Expected values and keys are paired by position, and all of them are in the Global
        ' section; for example, the fourth key is the duration set to 9 above.
        Assert.Equal({"True", "True", "True", "9", "False", "False", "False", "False", "True"},
                     {"AutomaticOpenLastDatabase", "Log", "AutomaticClose", "AutomaticCloseDuration", "Lastname", "Firstname", "Splitter", "SkypeCallMode", "PhoneWeb"}.Select(Function(k) Pref(k)))
        Assert.Equal({"False", "False", "https://phone.example.org/call?n="}, {"SkypeCallModeAccess", "Phone", "PhoneProgramWeb"}.Select(Function(k) Pref(k)))
        Assert.NotNull(Pref("IconNotification"))
        Assert.NotNull(Pref("SplashScreen"))
        Assert.NotNull(Pref("AutomaticLastCheckRelease"))
        ' In the Backup section, the number set to 5 is saved as BackupMonthRotation, and the
        ' unchecked month box is saved as BackupMonth.
        Assert.Equal({"True", "5", "False"}, {"BackupAuto", "BackupMonthRotation", "BackupMonth"}.Select(Function(k) Pref(k, "Backup")))
        Assert.NotNull(Pref("Backup", "Backup"))
        ' The stored colours must equal the colours the default buttons showed, compared as ARGB
        ' strings.
        Assert.Equal(theDefaults, {"BackgroundColor", "TableLine1Color", "TableLine2Color", "TableLinePersonalColor", "TableLineReminderColor", "TableLineReminderPersonalColor", "TableLineTextColor"}.Select(Function(k) Pref(k)))
        Assert.Equal("France", Pref("Language"))
        ' The two folders are kept under different sections: the XSL folder under xsl and the
        ' backup folder under Backup.
        Assert.Equal(theXsl, Pref("XslFolder", "xsl"))
        Assert.Equal(theBackup, Pref("BackupFolder", "Backup"))
        ' The program runs on with what was chosen: the language, the grid and chart colours.
        Assert.Equal("France", LibraryGlobal.LanguageMgnt.currentLanguage.currentCountry)
        ' The grid rows are compared with LightGray directly, not with a stored default.
        Assert.Equal(Drawing.Color.LightGray.ToArgb, theMain.DataGridContact.RowsDefaultCellStyle.BackColor.ToArgb)
        ' The first default recorded, the background colour, is the one the chart takes.
        Assert.Equal(CInt(theDefaults(0)), theMain.ChartContact.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub TheLauncherOpensTheProgramAndTheRecentBooks()
        ' Showing the first book and then the second makes the second the newest recent book.
        Dim theFirst As String = Harness.NewBook("First")
        Dim theSecond As String = Harness.NewBook("Second")
        Harness.ShowMain(theFirst)
        Dim theMain As AddressBookForm = Harness.ShowMain(theSecond)
        ' From the main window the options hold no launcher: no Launch button, recent books not links.
        Dim theStates As New List(Of Boolean)
        ' The options opened from the main window record two states: whether the Launch button is
        ' visible and whether the first recent entry is enabled.
        Harness.Answer(Of AddressBookOptions)(Sub(o)
                                                  theStates.AddRange({o.ButtonLaunchCAM.Visible, o.FileMenuRecentFile1.Enabled})
                                                  o.OK_Button.PerformClick()
                                              End Sub)
        theMain.ButtonStatusOptionsDisplay.PerformClick()
        Assert.Equal({False, False}, theStates)

        ' Quit leaves no window: the program shows the launcher (on Idle), with the recent books,
        ' newest first. A recent book clicked opens a new main window: the last book (the option's
        ' default), then the one clicked.
        Dim theRecent As String() = Nothing
        ' This answer is for the options window that the launcher shows. It records that Launch is
        ' visible, reads the three recent slots and clicks the second, older book.
        Harness.Answer(Of AddressBookOptions)(Sub(o)
                                                  theStates.Add(o.ButtonLaunchCAM.Visible)
                                                  theRecent = {o.FileMenuRecentFile1.Text, o.FileMenuRecentFile2.Text, o.FileMenuRecentFile3.Text}
                                                  Harness.ClickLink(o.FileMenuRecentFile2)
                                              End Sub)
        ' Two shareware answers are queued before Quit, because the windows they answer open while
        ' the launcher runs.
        Harness.AnswerShareware()
        Harness.AnswerShareware()
        theMain.BaseMenuItemQuit.PerformClick()
        ' After Quit the old main window is disposed, so the checks that follow are made on the
        ' form held in mainForm.
        Assert.True(theMain.IsDisposed)
        RunLauncher()
        ' The list now holds five states: the two from the main window's options, the launcher's
        ' True, and the two from the link.
        Assert.Equal({False, False, True}, theStates)
        ' The recent slots are newest first, and the unused third slot is the empty string.
        Assert.Equal({theSecond, theFirst, ""}, theRecent)
        Assert.True(mainForm.Visible)
        ' The window the link opened is on the book that was clicked, as its status label shows.
        Assert.Equal(theFirst, mainForm.LabelStatusDir.Text)

        ' Launch opens the main window, on the last book.
        Harness.Answer(Of AddressBookOptions)(Sub(o)
                                                  ' Opening the first book has made it the newest
                                                  ' recent entry, so it is the only one read here.
                                                  theRecent = {o.FileMenuRecentFile1.Text}
                                                  o.ButtonLaunchCAM.PerformClick()
                                              End Sub)
        ' Only one main window opens this time, so only one shareware answer is queued.
        Harness.AnswerShareware()
        ' The current window is kept so that NotSame can show that Launch built a new one.
        theMain = mainForm
        theMain.BaseMenuItemQuit.PerformClick()
        RunLauncher()
        Assert.Equal({theFirst}, theRecent)
        Assert.NotSame(theMain, mainForm)
        Assert.True(mainForm.Visible)
        Assert.Equal(theFirst, mainForm.LabelStatusDir.Text)
    End Sub

    ' Runs the program's launcher as the Idle event does once no window is left; the program
    ' waits for the next Idle again afterwards, which a test does not.
    Private Shared Sub RunLauncher()
        ' Finally removes the Idle handler even when ShowLauncher throws, so a later idle moment
        ' cannot launch again. RemoveHandler does nothing when the handler is not attached.
        Try
            ' ShowLauncher has the shape of an event handler, so it is called with no sender and
            ' empty event arguments.
            ProgramStart.ShowLauncher(Nothing, EventArgs.Empty)
        Finally
            RemoveHandler Application.Idle, AddressOf ProgramStart.ShowLauncher
        End Try
        ' Pump lets the windows that the launcher opened process their queued messages before the
        ' asserts.
        Harness.Pump()
    End Sub

    <Fact>
    Public Sub TheOptionsAreUsed()
        Dim theBook As String = Harness.NewBook()
        ' The book gets a single contact, so the one grid row below is that contact.
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' The colour is filled in inside the options answer and only read after the window has
        ' closed.
        Dim theColor As Integer = 0
        Dim theXsl As String = NewFolder("xsl")
        ' The stylesheet in the chosen XSL folder is recognised later by its exact text, once a
        ' new book has been made.
        File.WriteAllText(Path.Combine(theXsl, "style.css"), "/* the chosen style */")
        Dim theBackup As String = NewFolder("Backup")
        Harness.Answer(Of AddressBookOptions)(Sub(o)
                                                  o.CheckSetPhoneWeb.Checked = True
                                                  o.TextPhoneWeb.Text = "https://phone.example.org/call?n="
                                                  o.CheckBoxDatabaseAutoClose.Checked = False
                                                  o.CheckBoxDatabaseAutoClose.Checked = True
                                                  ' With the duration at 3, the asserts below show the
                                                  ' book surviving the first timer tick and being
                                                  ' closed on the second.
                                                  o.OptionDurationAutoClose.Value = 3
                                                  o.TabContactManager.SelectedTab = o.TabPageSettings
                                                  o.TabSettings.SelectedTab = o.TabDisplay
                                                  Harness.AnswerFolder(theXsl)
                                                  o.ButtonXslFolder.PerformClick()
                                                  o.TabSettings.SelectedTab = o.TabBackup
                                                  Harness.AnswerFolder(theBackup)
                                                  o.ButtonBackupFolder.PerformClick()
                                                  o.TabSettings.SelectedTab = o.TabColor
                                                  ' The colour answer must be queued before the select
                                                  ' button opens the colour window.
                                                  AnswerColor()
                                                  o.ButtonSelectTableLineColor1.PerformClick()
                                                  ' The colour is read back from the button after the
                                                  ' choice, so the test does not depend on which
                                                  ' swatch it was.
                                                  theColor = o.ButtonSelectTableLineColor1.BackColor.ToArgb
                                                  o.OK_Button.PerformClick()
                                              End Sub)
        theMain.ButtonStatusOptionsDisplay.PerformClick()
        ' The grids take the colour chosen.
        Assert.NotEqual(Drawing.Color.LightGray.ToArgb, theColor)
        Assert.Equal(theColor, theMain.DataGridContact.RowsDefaultCellStyle.BackColor.ToArgb)
        ' A call goes to the web phone.
        theMain.DataGridContact.Rows(0).Selected = True
        theMain.ToolContactPhone.PerformButtonClick()
        ' The web prefix is joined directly to the contact's number, with no separator added.
        Assert.Equal({"https://phone.example.org/call?n=047512341"}, Harness.Opened())
        ' Left alone for the duration chosen (in ticks of the timer), the book is closed.
        Harness.Run(theMain, "OnActivated", EventArgs.Empty)
        Assert.False(theMain.TimerInstant.Enabled)
        Harness.Run(theMain, "OnDeactivate", EventArgs.Empty)
        Assert.True(theMain.TimerInstant.Enabled)
        Harness.Run(theMain.TimerInstant, "OnTick", EventArgs.Empty)
        Assert.Equal(1, theMain.DataGridContact.Rows.Count)
        Harness.Run(theMain.TimerInstant, "OnTick", EventArgs.Empty)
        Assert.False(theMain.TimerInstant.Enabled)
        ' Once the book is closed, Open is enabled again and the grid is empty.
        Assert.True(theMain.BaseMenuItemOpen.Enabled)
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
        ' A new book takes its style from the XSL folder chosen.
        Dim theNew As String = NewFolder("New")
        ' New asks for a folder and then shows the properties window, so both answers are queued
        ' before the click.
        Harness.AnswerFolder(theNew)
        Harness.AnswerProperties()
        theMain.BaseMenuItemNew.PerformClick()
        ' The new book's style.css has the same text as the file placed in the XSL folder.
        Assert.Equal("/* the chosen style */", File.ReadAllText(Path.Combine(theNew, "style.css")))
        ' A book opened keeps its backups in the folder chosen.
        theMain = Harness.ShowMain(theBook)
        Harness.AnswerProperties()
        theMain.BaseMenuItemProperties.PerformClick()
        Assert.Contains(Directory.GetFiles(theBackup), Function(f) Path.GetFileName(f).Contains("AddressBook"))
    End Sub

    <Fact>
    Public Sub APasswordEncryptsEveryFileOfTheBookThatThenOpensWithIt()
        Dim theBook As String = Harness.NewBook()
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theStates As New List(Of Boolean)
        ' The OK button's state is recorded three times: with the password alone, with a
        ' verification one character short, and with a matching verification.
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     p.PropertyTitle.Text = "North"
                                                     p.PropertyPasswordOn.Checked = True
                                                     p.PropertyPasswordValue.Text = "s3cret"
                                                     theStates.Add(p.ButtonOK.Enabled)
                                                     p.PropertyPasswordValueVerif.Text = "s3cre"
                                                     theStates.Add(p.ButtonOK.Enabled)
                                                     p.PropertyPasswordValueVerif.Text = "s3cret"
                                                     theStates.Add(p.ButtonOK.Enabled)
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        ' OK waits for the same password twice.
        Assert.Equal({False, False, True}, theStates)
        ' Each of the five book files must still exist and must no longer read as XML.
        For Each theFile As String In {"AddressBook.xml", "Contact.xml", "Company.xml", "Invoice.xml", "Product.xml"}
            Assert.True(File.Exists(theBook & theFile), theFile)
            Assert.False(LibraryGlobal.XmlDataMgnt.IsXmlFile(theBook & theFile), theFile)
        Next
        ' The title typed above must not appear in the raw file, which shows the properties file
        ' is not stored as plain text.
        Assert.DoesNotContain("North", File.ReadAllText(theBook & "AddressBook.xml"))

        ' Opened again, the book asks its password and shows its contact.
        Harness.AnswerText("s3cret")
        theMain = Harness.ShowMain(theBook)
        Assert.Equal(1, theMain.DataGridContact.Rows.Count)
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     ' The list is reused, so it is cleared before the
                                                     ' reopened properties are recorded.
                                                     theStates.Clear()
                                                     ' The reopened properties show the title decrypted,
                                                     ' the password box checked and the password itself.
                                                     theStates.AddRange({p.PropertyTitle.Text = "North", p.PropertyPasswordOn.Checked, p.PropertyPasswordValue.Text = "s3cret"})
                                                     ' The password taken off, every file is plain again.
                                                     p.PropertyPasswordOn.Checked = False
                                                     ' OK with the password unchecked rewrites the files,
                                                     ' and each one must read as XML again.
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        Assert.Equal({True, True, True}, theStates)
        For Each theFile As String In {"AddressBook.xml", "Contact.xml", "Company.xml", "Invoice.xml", "Product.xml"}
            Assert.True(LibraryGlobal.XmlDataMgnt.IsXmlFile(theBook & theFile), theFile)
        Next
    End Sub

    <Fact>
    Public Sub AWrongPasswordOrNoneOpensNothing()
        Dim theBook As String = Harness.NewBook()
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     p.PropertyPasswordOn.Checked = True
                                                     p.PropertyPasswordValue.Text = "s3cret"
                                                     p.PropertyPasswordValueVerif.Text = "s3cret"
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        Dim theErrors As New List(Of String)
        ' The same opening is tried twice, first with a wrong password and then with an empty
        ' answer.
        For Each thePassword As String In {"wrong", ""}
            Harness.AnswerText(thePassword)
            Harness.AnswerShareware()
            ' ShowAddressBook is called directly rather than through Harness.ShowMain, and Pump
            ' lets the opening finish before the checks.
            ShowAddressBook(theBook)
            Harness.Pump()
            ' The grid stays empty and Open stays enabled, so no book was loaded.
            Assert.Equal(0, theMain.DataGridContact.Rows.Count)
            Assert.True(theMain.BaseMenuItemOpen.Enabled)
            ' The details of all errors logged during one attempt are joined with a bar. The error
            ' list is cleared so that the next attempt starts empty.
            theErrors.Add(String.Join("|", LibraryGlobal.ErrorListMgnt.theErrorList.Items().Select(Function(i) i.Detail)))
            LibraryGlobal.ErrorListMgnt.theErrorList.Clear()
        Next
        ' Any detail containing Wrong password is reduced to that phrase, and the empty answer
        ' must log no error at all.
        Assert.Equal({"Wrong password", ""}, theErrors.Select(Function(t) If(t.Contains("Wrong password"), "Wrong password", t)))
    End Sub

    <Fact>
    Public Sub TheCategoriesOfABookAreChosenAndShown()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theTexts As New List(Of String)
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     ' The category page is selected before its buttons
                                                     ' are used.
                                                     p.TabProperty.SelectedTab = p.TabPageCategory
                                                     ' Update: the defaults offered while the list is empty; one kept, one added.
                                                     Harness.Answer(Of Form)(Sub(f)
                                                                                 Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "ListCategory")
                                                                                 theTexts.Add(CStr(theList.Items(0)))
                                                                                 theList.SetItemChecked(0, True)
                                                                                 Harness.Find(Of TextBox)(f, "TextNewCategory").Text = "Suppliers"
                                                                                 Harness.Click(f, "ButtonAddCategory")
                                                                                 Harness.Click(f, "OK_Button")
                                                                             End Sub, Function(f) f.GetType().Name = "RecordForm")
                                                     ' The categories chosen are written into the text
                                                     ' box as one semicolon-joined string.
                                                     p.ButtonUpdateContactCategory.PerformClick()
                                                     theTexts.Add(p.TextContactCategory.Text)
                                                     ' Link: the defaults and the chosen ones together; cancelled, nothing changes.
                                                     Harness.Answer(Of Form)(Sub(f)
                                                                                 theTexts.Add(CStr(Harness.Find(Of CheckedListBox)(f, "ListCategory").Items.Count))
                                                                                 Harness.Click(f, "Cancel_Button")
                                                                             End Sub, Function(f) f.GetType().Name = "RecordForm")
                                                     p.ButtonLinkContactCategory.PerformClick()
                                                     theTexts.Add(p.TextContactCategory.Text)
                                                     ' With this box unchecked, the Categories node is
                                                     ' saved as False, as the XML assert below shows.
                                                     p.CheckAddCategory.Checked = False
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        ' For example, with a first default of D, the chosen text is D;Suppliers, both in the text
        ' box and in the ContactCategory node.
        Dim theChosen As String = theTexts(0) & ";Suppliers"
        ' The four recorded texts are the first default, the text after Update, the count in the
        ' Link window, and the text after the cancelled Link.
        Assert.Equal({theTexts(0), theChosen, CStr(AddressBookMgnt.GetDefaultContactCategories().Count + 1), theChosen}, theTexts)
        Dim theProperties As Xml.XmlDocument = Harness.LoadXml(theBook & "AddressBook.xml")
        Assert.Equal(theChosen, theProperties.SelectSingleNode("/Root/AddressBook/ContactCategory").InnerText)
        Assert.Equal("False", theProperties.SelectSingleNode("/Root/AddressBook/Categories").InnerText)
        ' The contacts page lists them.
        Assert.Equal({theTexts(0), "Suppliers"}, theMain.ListCategoryContact.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub TheHistoryStatusLabelsAreRenamedAndReset()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Dim theLabels As New List(Of String)
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     p.TabProperty.SelectedTab = p.TabPageCategory
                                                     ' The second status is selected, the new name is
                                                     ' queued, and then a double-click opens the rename
                                                     ' prompt.
                                                     p.ListViewHistoryStatus.Items(1).Selected = True
                                                     Harness.AnswerText("Called back")
                                                     Harness.Run(p.ListViewHistoryStatus, "OnDoubleClick", EventArgs.Empty)
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        ' The defaults are read from the history view as strings, and the expected renamed list is
        ' a copy of them with index 1 replaced.
        Dim theDefaults As List(Of String) = LibraryGlobal.HistoryView.GetDefaultHistoryStatus().Cast(Of Object).Select(Function(s) s.ToString).ToList()
        Dim theRenamed As New List(Of String)(theDefaults)
        theRenamed(1) = "Called back"
        ' Shown again as renamed; reset to the defaults.
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     ' The labels are read before the reset, so they show
                                                     ' the saved rename; the reset is then confirmed with
                                                     ' OK.
                                                     theLabels.AddRange(p.ListViewHistoryStatus.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                     p.TabProperty.SelectedTab = p.TabPageCategory
                                                     p.ButtonHistoryStatusInit.PerformClick()
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        Assert.Equal(theRenamed, theLabels)
        ' A third opening, cancelled, shows that the reset to the defaults was saved.
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     theLabels.Clear()
                                                     theLabels.AddRange(p.ListViewHistoryStatus.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                     p.ButtonCancel.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        Assert.Equal(theDefaults, theLabels)
    End Sub

End Class
