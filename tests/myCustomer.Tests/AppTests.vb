''' <summary>
''' The jobs of the address book file, the view and help menus and the status bar, run
''' from the program's start on books that each test makes, through the main window's own handlers.
''' </summary>
Public Class AppTests
    Inherits ProgramTest

    <Fact>
    Public Sub CreateAnAddressBook()
        ' With Nothing, the main window opens on no book, and its status label shows
        ' Harness.MainDir.
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        ' The path is built by concatenation with an ending separator, the same form
        ' LabelStatusDir and the LastDatabase preference are compared in.
        Dim theDir As String = Harness.MainDir & "New" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(theDir)
        ' The XSL templates and style.css come from the folder of the options (the test's copy of the install's).
        LibraryGlobal.PreferencesMgnt.SetPreferences("XslFolder", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xsl"), "xsl")
        ' The folder window and then the properties window are answered before the click, since
        ' the handler shows them while it runs. The title given here is the one found in
        ' AddressBook.xml.
        Harness.AnswerFolder(theDir)
        Harness.AnswerProperties("My customers")
        ' Creating the book writes AddressBook.xml, style.css, the Contact XSL templates and a Log
        ' folder. It also stores the folder as LastDatabase, shows it in the status bar and fills
        ' both category lists.
        theMain.ToolApplicationNew.PerformClick()
        Harness.Pump()
        Assert.True(File.Exists(theDir & "AddressBook.xml"))
        Assert.True(File.Exists(theDir & "style.css"))
        Assert.NotEmpty(Directory.GetFiles(theDir, "Contact*.xsl"))
        Assert.True(Directory.Exists(theDir & "Log"))
        Assert.Equal(theDir, CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("LastDatabase", Nothing, "Global")))
        Assert.Equal(theDir, theMain.LabelStatusDir.Text)
        Assert.NotEmpty(theMain.ListCategoryContact.Items)
        Assert.NotEmpty(theMain.ListCategoryCompany.Items)
        Assert.Equal("My customers", Harness.LoadXml(theDir & "AddressBook.xml").SelectSingleNode("/Root/AddressBook/Title").InnerText)
    End Sub

    <Fact>
    Public Sub OpenAnAddressBook()
        ' NewBook returns the book's folder with an ending separator, compared to LabelStatusDir
        ' as it is.
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        ' The folder, the shareware notice and the properties window that opening shows are each
        ' answered before the click.
        Harness.AnswerFolder(theBook)
        Harness.AnswerShareware()
        Harness.AnswerProperties()
        theMain.ToolApplicationOpen.PerformClick()
        Harness.Pump()
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        Assert.True(theMain.ToolButtonCompany.Enabled)
        ' An opened book enables the Company page button and starts on the Contact page.
        Assert.Same(theMain.TabPageContact, theMain.TabDatabase.SelectedTab)
        ' A folder without a book: said so, and no book stays open.
        Harness.AnswerFolder(Harness.MainDir)
        ' Press readies an OK answer and returns a function that gives the message text once the
        ' window has been answered.
        Dim theText As Func(Of String) = Harness.Press("OK_Button")
        Harness.AnswerShareware()
        theMain.ToolApplicationOpen.PerformClick()
        ' A folder without a book gives this message, and the Company button stays disabled.
        Assert.Equal("The selected folder does not include a Contact Manager Database.", theText())
        Assert.False(theMain.ToolButtonCompany.Enabled)
    End Sub

    <Fact>
    Public Sub CloseAndReopenFromTheRecentFiles()
        ' Two books are made. The window opens on the one named Old, then OpenDataBase opens the
        ' other, so the most recent is the first recent-file item and Old the second.
        Dim theOld As String = Harness.NewBook("Old")
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theOld)
        Harness.AnswerShareware()
        theMain.OpenDataBase(theBook, False)
        Assert.Equal("&1 " & theBook, theMain.FileMenuRecentFile1.Text)
        Assert.Equal("&2 " & theOld, theMain.FileMenuRecentFile2.Text)
        ' Closing returns to the main folder, disables the Company button and empties the contact
        ' metrics list.
        theMain.ToolApplicationClose.PerformClick()
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
        Assert.False(theMain.ToolButtonCompany.Enabled)
        Assert.Equal(0, theMain.ListContactMetric.Items.Count)
        Harness.AnswerShareware()
        ' The first recent-file item reopens the book that was just closed, after its shareware
        ' notice.
        theMain.FileMenuRecentFile1.PerformClick()
        Harness.Pump()
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        Assert.True(theMain.ToolButtonCompany.Enabled)
        ' A book gone from its folder: said so, and it leaves the recent files.
        Directory.Delete(theOld, True)
        Harness.Press("OK_Button")
        theMain.FileMenuRecentFile2.PerformClick()
        Assert.False(theMain.FileMenuRecentFile2.Available)
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
    End Sub

    <Fact>
    Public Sub DeleteTheAddressBook()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' Not confirmed: nothing is deleted.
        Harness.Press("No_Button")
        theMain.BaseMenuItemDelete.PerformClick()
        Assert.True(File.Exists(theBook & "AddressBook.xml"))
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        ' Yes is answered, then OK on the result message. The folder is gone, the first
        ' recent-file item is hidden and the window is back on the main folder.
        Harness.Press("Yes_Button")
        Dim theText As Func(Of String) = Harness.Press("OK_Button")
        theMain.BaseMenuItemDelete.PerformClick()
        Harness.Pump()
        Assert.False(Directory.Exists(theBook))
        Assert.Equal("Successful of Database Windows folder deletion.", theText())
        Assert.False(theMain.FileMenuRecentFile1.Available)
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
    End Sub

    <Fact>
    Public Sub TheProgramStartsOnItsDocumentsFolder()
        ' The program itself, in a home of its own: it sets its documents folder with the preferences,
        ' the language and the log, opens its main window and runs until it is ended.
        Dim theHome As String = Directory.CreateDirectory(Harness.MainDir & "home").FullName
        Dim theStart As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "myCustomer.exe") & """") With {.UseShellExecute = False}
        theStart.EnvironmentVariables("HOME") = theHome
        Dim theDocuments As String = Path.Combine(theHome, "myCustomer")
        Using theProgram As Process = Process.Start(theStart)
            Try
                Dim theEnd As Date = Now.AddSeconds(30)
                ' The loop checks every 200 ms, for at most 30 seconds, whether the language file
                ' has appeared in the documents folder.
                Do While Now < theEnd AndAlso Not File.Exists(Path.Combine(theDocuments, "Language", "Language.xml"))
                    Threading.Thread.Sleep(200)
                Loop
                ' Three more seconds pass before HasExited is checked, so an end soon after
                ' start-up makes the test fail.
                Threading.Thread.Sleep(3000)
                Assert.False(theProgram.HasExited, "the program ended")
            Finally
                ' The process is killed in Finally, so it is ended even when an assertion fails.
                If Not theProgram.HasExited Then theProgram.Kill()
            End Try
        End Using
        ' Once the process has ended, the documents folder holds Preferences.xml, and its log
        ' contains no failed entry.
        Assert.True(File.Exists(Path.Combine(theDocuments, "Preferences.xml")))
        Assert.DoesNotContain("failed", Harness.LoadXml(Path.Combine(theDocuments, "Log", "Logs.xml")).OuterXml)
    End Sub

    <Fact>
    Public Sub TheLastBookOpensAtStartWhenAsked()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' Opening on a book leaves ButtonStatusOpenLastFile checked. Clicking it clears the check
        ' and stores False as AutomaticOpenLastDatabase.
        Assert.True(theMain.ButtonStatusOpenLastFile.Checked)
        theMain.ButtonStatusOpenLastFile.PerformClick()
        Assert.False(theMain.ButtonStatusOpenLastFile.Checked)
        Assert.False(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("AutomaticOpenLastDatabase", True, "Global")))
        ' Off: the next window opens on no book.
        theMain.ToolApplicationQuit.PerformClick()
        theMain = Harness.ShowMain(Nothing)
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
        Assert.False(theMain.ButtonStatusOpenLastFile.Checked)
        ' On: the next window opens the last book by itself.
        theMain.ButtonStatusOpenLastFile.PerformClick()
        theMain.ToolApplicationQuit.PerformClick()
        ' With the option on again, the new window opens the last book by itself, so the shareware
        ' notice it shows is answered first.
        Harness.AnswerShareware()
        theMain = Harness.ShowMain(Nothing)
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        Assert.True(theMain.ToolButtonCompany.Enabled)
    End Sub

    <Fact>
    Public Sub TheBookClosesAfterInactivity()
        ' The duration is set to 2, and the timer's interval is cut to 100 ms, so the close can
        ' happen within the 600 ms pumps below.
        LibraryGlobal.PreferencesMgnt.SetPreferences("AutomaticCloseDuration", 2, "Global")
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TimerInstant.Interval = 100
        ' Off: the window left, the book stays open.
        LibraryGlobal.PreferencesMgnt.SetPreferences("AutomaticClose", False, "Global")
        ' Running OnDeactivate by name starts TimerInstant even with AutomaticClose off. The ticks
        ' that follow leave the book open.
        Harness.Run(theMain, "OnDeactivate", EventArgs.Empty)
        Assert.True(theMain.TimerInstant.Enabled)
        Harness.Pump(600)
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        ' On: while a card is open the ticks wait, and its record is kept.
        LibraryGlobal.PreferencesMgnt.SetPreferences("AutomaticClose", True, "Global")
        Dim theOpen As String = Nothing
        ' The contact card stays open for a 600 ms pump, during which ticks could close the book.
        ' The label still shows the book, and the last name typed is saved in Contact.xml in upper
        ' case.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             Harness.Pump(600)
                                             theOpen = theMain.LabelStatusDir.Text
                                             d.TextLastname.Text = "Martin"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
        Assert.Equal(theBook, theOpen)
        Assert.Contains("MARTIN", File.ReadAllText(theBook & "Contact.xml"))
        ' Then the second tick closes it.
        theMain.TimerInstant.Tag = 0
        Harness.Pump(600)
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
        Assert.False(theMain.ToolButtonCompany.Enabled)
        Assert.False(theMain.TimerInstant.Enabled)
    End Sub

    <Fact>
    Public Sub RestoreAFileFromItsBackup()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' Setting the title makes the current file differ from the book's first backup. The
        ' restored file is then checked not to contain it.
        Harness.AnswerProperties("My customers")
        theMain.BaseMenuItemProperties.PerformClick()
        Dim theCurrent As String = File.ReadAllText(theBook & "AddressBook.xml")
        ' The book's first state, kept when it was made, is chosen among its backups and restored.
        Dim theBackup As String = Nothing
        Harness.Answer(Of AddressBookRestore)(Sub(d)
                                                  ' A folder given without its ending separator lists each backup once.
                                                  d.FolderDbText.Text = theBook.TrimEnd(Path.DirectorySeparatorChar)
                                                  Assert.Single(d.ListViewRestore.Items.Cast(Of ListViewItem).Where(Function(i) i.Text = "AddressBook" AndAlso i.SubItems(1).Text = "1"))
                                                  d.ListDatabase.SelectedIndex = 0
                                                  ' The item with the name AddressBook and version 1
                                                  ' is checked. Its Tag holds the backup's file path,
                                                  ' kept to compare contents afterwards.
                                                  Dim theItem As ListViewItem = d.ListViewRestore.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "AddressBook" AndAlso i.SubItems(1).Text = "1")
                                                  theBackup = theItem.Tag.ToString
                                                  theItem.Checked = True
                                                  d.ButtonOK.PerformClick()
                                              End Sub)
        ' The confirmation, the result message and the shareware notice of the reopened book are
        ' all answered before Restore is clicked.
        Harness.Press("Yes_Button")
        Harness.Press("OK_Button")
        Harness.AnswerShareware()
        theMain.BaseMenuItemRestaure.PerformClick()
        Harness.Pump()
        ' The file being replaced is kept as AddressBook.old. AddressBook.xml now has the backup's
        ' content, and the book is open again.
        Assert.Equal(theCurrent, File.ReadAllText(theBook & "AddressBook.old"))
        Assert.Equal(File.ReadAllText(theBackup), File.ReadAllText(theBook & "AddressBook.xml"))
        Assert.DoesNotContain("My customers", File.ReadAllText(theBook & "AddressBook.xml"))
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        Assert.True(theMain.ToolButtonCompany.Enabled)
    End Sub

    <Fact>
    Public Sub QuitTheWindowThenExitTheProgram()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' Quit: the window goes, its layout is kept; the program goes on and shows a new window.
        theMain.ToolApplicationQuit.PerformClick()
        Assert.True(theMain.IsDisposed)
        ' The window's layout, such as the SplitContainerContact splitter, is stored under the
        ' Splitter section when it quits.
        Assert.NotNull(LibraryGlobal.PreferencesMgnt.GetPreferences("SplitContainerContact", Nothing, "Splitter"))
        Harness.AnswerShareware()
        ' ShowAddressBook is the program's own way of showing a main window, and mainForm is the
        ' window it made.
        ShowAddressBook(Nothing)
        Assert.False(mainForm.IsDisposed)
        ' Exit, confirmed: the window closes and the program's message loop ends.
        Dim theText As Func(Of String) = Harness.Press("Yes_Button")
        ' The Exit click is queued on a timer so that it runs inside the Application.Run loop
        ' started below, which it has to end.
        Dim theExit As New Timer With {.Interval = 200}
        AddHandler theExit.Tick, Sub()
                                     theExit.Stop()
                                     mainForm.ToolApplicationExit.PerformClick()
                                 End Sub
        theExit.Start()
        ' A loop that the exit does not end is ended after 20 seconds, and the test fails.
        Dim theLimit As New Timer With {.Interval = 20000}
        Dim theLimitReached As Boolean = False
        AddHandler theLimit.Tick, Sub()
                                      theLimitReached = True
                                      Application.ExitThread()
                                  End Sub
        theLimit.Start()
        ' This call blocks until the loop ends, through Exit or through the limit timer.
        Application.Run()
        theLimit.Stop()
        Assert.False(theLimitReached, "the message loop went on after Exit")
        Assert.True(mainForm.IsDisposed)
        Assert.Contains("exit", theText())
    End Sub

    <Fact>
    Public Sub TheViewMenuShowsAndHidesThePanels()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        ' Pages.
        theMain.ToolButtonCompany.PerformClick()
        Assert.Same(theMain.TabPageCompany, theMain.TabDatabase.SelectedTab)
        Assert.False(theMain.ToolButtonCompany.Enabled)
        theMain.ToolButtonContact.PerformClick()
        Assert.Same(theMain.TabPageContact, theMain.TabDatabase.SelectedTab)
        ' Category list and record card.
        Dim theList As Boolean = Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactTable").Panel1Collapsed
        theMain.DisplayMenuCategoryContentList.PerformClick()
        Assert.NotEqual(theList, Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactTable").Panel1Collapsed)
        Assert.Equal(Not Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactTable").Panel1Collapsed,
                     CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("DisplayMenuCategoryContentListTabPageContact", Nothing, "Category")))
        Dim theCard As Boolean = Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactData").Panel2Collapsed
        theMain.DisplayMenuCategoryContentSelection.PerformClick()
        Assert.NotEqual(theCard, Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactData").Panel2Collapsed)
        ' Metrics list and chart.
        Dim theMetrics As Boolean = Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactMetric").Panel1Collapsed
        theMain.DisplayMenuMetricsList.PerformClick()
        Assert.NotEqual(theMetrics, Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactMetric").Panel1Collapsed)
        ' The metrics list's menu check is stored per page in the Global section.
        Assert.Equal(theMain.DisplayMenuMetricsList.Checked, CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("DisplayMenuMetricsListTabPageContact", Nothing, "Global")))
        Dim theChart As Boolean = Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactMetric").Panel2Collapsed
        theMain.DisplayMenuGraphOverview.PerformClick()
        Assert.NotEqual(theChart, Harness.Find(Of SplitContainer)(theMain, "SplitContainerContactMetric").Panel2Collapsed)
        ' Icon bar and status bar.
        theMain.DisplayMenuIconBar.PerformClick()
        Assert.False(theMain.ButtonListApplication.Visible)
        theMain.DisplayMenuStatusBar.PerformClick()
        Assert.False(theMain.StatusApplication.Visible)
        theMain.DisplayMenuStatusBar.PerformClick()
        Assert.True(theMain.StatusApplication.Visible)
        Assert.True(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("DisplayMenuStatusBar", Nothing, "Global")))
    End Sub

    <Fact>
    Public Sub TheStatusBarTools()
        Dim theBook As String = Harness.NewBook()
        Harness.AnswerShareware()
        ' The program's own entry is called with True as its second argument. After it,
        ' ButtonStatusTraceDisplay is enabled, as checked below.
        ShowAddressBook(theBook, True)
        Harness.Pump()
        Dim theMain As AddressBookForm = mainForm
        ' Errors: the list is shown and cleared there.
        LibraryGlobal.ErrorListMgnt.AddError("Test- a failure|its detail")
        Assert.True(theMain.ButtonStatusError.Enabled)
        Dim theRows As Integer = 0
        ' The error window is the one whose title ends with Errors. It shows one grid row, and its
        ' Clear button empties the list, which disables ButtonStatusError again.
        Harness.Answer(Of Form)(Sub(f)
                                    theRows = f.Controls.OfType(Of DataGridView).Single.RowCount
                                    f.Controls.OfType(Of FlowLayoutPanel).Single.Controls.OfType(Of Button).Single(Function(b) b.Text = "Clear").PerformClick()
                                    f.Close()
                                End Sub, Function(f) f.Text.EndsWith("Errors"))
        theMain.ButtonStatusError.PerformClick()
        Assert.Equal(1, theRows)
        Assert.False(theMain.ButtonStatusError.Enabled)
        ' The log of the window (trace on).
        Assert.True(theMain.ButtonStatusTraceDisplay.Enabled)
        ' The trace window is the form that holds a grid, and it lists at least one line.
        Harness.Answer(Of Form)(Sub(f)
                                    theRows = f.Controls.OfType(Of DataGridView).Single.RowCount
                                    f.Close()
                                End Sub, Function(f) f.Controls.OfType(Of DataGridView).Any)
        theMain.ButtonStatusTraceDisplay.PerformClick()
        Assert.True(theRows > 0)
        ' The alert and the status text.
        Harness.Press("OK_Button")
        theMain.ButtonStatusAlert.PerformClick()
        Dim theText As Func(Of String) = Harness.Press("OK_Button")
        theMain.LabelStatusInfo.Text = "Ready to go"
        ' Run calls the protected OnDoubleClick by name, raising the event as a user's double
        ' click would.
        Harness.Run(theMain.LabelStatusInfo, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("Ready to go", theText())
        ' The book's folder, opened in the file browser.
        theMain.LabelStatusDir.PerformClick()
        Assert.Equal(theBook, Harness.Opened().Single())
    End Sub

    <Fact>
    Public Sub TheDocumentsFolderIsChosen()
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        ' A checked ButtonStatusMyDocuments means the default documents folder is in use.
        Assert.True(theMain.ButtonStatusMyDocuments.Checked)
        ' Cancelled: nothing changes.
        Harness.AnswerFolder(Nothing)
        theMain.ButtonStatusMyDocuments.PerformClick()
        Assert.True(theMain.ButtonStatusMyDocuments.Checked)
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
        ' Another folder: the window, the log and the preference read at the next start follow it.
        Dim theDocuments As String = Harness.MainDir & "Documents" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(theDocuments)
        ' After another folder is chosen, the button is unchecked and the window shows that
        ' folder. The folder is stored as DefaultMainDirectory, with False stored for the button,
        ' and a Log folder is made in it.
        Harness.AnswerFolder(theDocuments)
        theMain.ButtonStatusMyDocuments.PerformClick()
        Assert.False(theMain.ButtonStatusMyDocuments.Checked)
        Assert.Equal(theDocuments, theMain.LabelStatusDir.Text)
        Assert.Equal(theDocuments, CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultMainDirectory", Nothing, "Global")))
        Assert.False(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("ButtonStatusMyDocuments", True, "Global")))
        Assert.True(Directory.Exists(theDocuments & "Log"))
    End Sub

    <Fact>
    Public Sub TheBrowserAndTheReleaseCheckOptions()
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        ' The system's browser, then a browser program chosen.
        Assert.False(theMain.ButtonStatusBrowser.Checked)
        ' The first click checks the button, meaning the system's browser, and stores an empty
        ' DefaultBrowser.
        theMain.ButtonStatusBrowser.PerformClick()
        Assert.True(theMain.ButtonStatusBrowser.Checked)
        Assert.Equal("", CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultBrowser", Nothing, "Global")))
        Dim theBrowser As String = Harness.MainDir & "browser"
        File.WriteAllText(theBrowser, "")
        ' A program file chosen in the file window is stored as DefaultBrowser, and the button is
        ' unchecked.
        Harness.AnswerFile(theBrowser)
        theMain.ButtonStatusBrowser.PerformClick()
        Assert.False(theMain.ButtonStatusBrowser.Checked)
        Assert.Equal(theBrowser, CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultBrowser", Nothing, "Global")))
        ' No program chosen: back to the system's browser.
        theMain.ButtonStatusBrowser.PerformClick()
        ' The file window is answered with no file. The button ends checked and DefaultBrowser
        ' empty again.
        Harness.AnswerFile(Nothing)
        theMain.ButtonStatusBrowser.PerformClick()
        Assert.True(theMain.ButtonStatusBrowser.Checked)
        Assert.Equal("", CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultBrowser", Nothing, "Global")))
        ' The release check at start, turned off.
        Assert.True(theMain.ButtonStatusCheckRelease.Checked)
        ' Turning the release check off stores False as AutomaticLastCheckRelease and today's
        ' date, in yyyy/MM/dd form, as LastCheckRelease.
        theMain.ButtonStatusCheckRelease.PerformClick()
        Assert.False(theMain.ButtonStatusCheckRelease.Checked)
        Assert.False(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("AutomaticLastCheckRelease", True, "Global")))
        Assert.Equal(Format(Date.Now, "yyyy/MM/dd"), CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("LastCheckRelease", Nothing, "Global")))
    End Sub

    <Fact>
    Public Sub TheLanguageIsChangedInTheOptions()
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        ' The options window sets the language to France. Both currentLanguage and the Language
        ' preference follow.
        Harness.Answer(Of AddressBookOptions)(Sub(d)
                                                  d.ListLanguage.SelectedItem = "France"
                                                  d.OK_Button.PerformClick()
                                              End Sub)
        theMain.ButtonStatusOptionsDisplay.PerformClick()
        Assert.Equal("France", LibraryGlobal.LanguageMgnt.currentLanguage.currentCountry)
        Assert.Equal("France", CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("Language", Nothing, "Global")))
        ' The main window now asks in French.
        Dim theText As New List(Of String)
        ' AnswerFolder cancels the folder window and collects its prompt into theText. The prompt
        ' now starts in French, and no book is made.
        Harness.AnswerFolder(Nothing, theText)
        theMain.ToolApplicationNew.PerformClick()
        Assert.StartsWith("Sélectionnez le dossier", theText.Single())
    End Sub

    <Fact>
    Public Sub AStoredEnglishMessageOfTheMainWindowIsKept()
        ' A language file with one Form label for AddressBookForm, id 1, in English. After it is
        ' loaded, the folder prompt of a new book is that stored text.
        Dim theLabels As String = Harness.MainDir & "Language.xml"
        File.WriteAllText(theLabels, "<?xml version=""1.0"" encoding=""UTF-8""?><Root><Labels><Label kind=""Form"" owner=""AddressBookForm"" id=""1"" culture=""English"">" &
                          "Choose the folder of the new book</Label></Labels></Root>")
        LibraryGlobal.LanguageMgnt.LoadAppLanguage(theLabels)
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        Dim theText As New List(Of String)
        Harness.AnswerFolder(Nothing, theText)
        theMain.ToolApplicationNew.PerformClick()
        Assert.Equal("Choose the folder of the new book", theText.Single())
    End Sub

    <Fact>
    Public Sub HelpPagesAndOpinionGoToTheSystemOpener()
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        ' Five help actions are fired. Opened waits up to 10 seconds for five openings: four https
        ' pages, with the manual and help giving the same page, and one mailto link.
        theMain.HelpMenuManual.PerformClick()
        theMain.ToolApplicationHelp.PerformClick()
        theMain.HelpMenuItemInternetBlog.PerformClick()
        theMain.HelpMenuItemInternetBuy.PerformClick()
        theMain.HelpMenuOpinion.PerformClick()
        Dim thePages As List(Of String) = Harness.Opened(10000, 5)
        ' The openers run side by side: their lines come in any order.
        Assert.Equal({"https://localhost/ContactManager/index-EN.html", "https://localhost/ContactManager/index-EN.html",
                      "https://localhost/ContactManager/version-EN.html#price", "https://localhost/blog/"}.OrderBy(Function(p) p, StringComparer.Ordinal),
                     thePages.Where(Function(p) p.StartsWith("https:")).OrderBy(Function(p) p, StringComparer.Ordinal))
        Assert.StartsWith("mailto:?subject=Opinion", thePages.Single(Function(p) p.StartsWith("mailto:")))
        ' In French, the French pages.
        LibraryGlobal.LanguageMgnt.currentLanguage.SetCountryUsing("France")
        theMain.HelpMenuManual.PerformClick()
        Assert.Equal({"https://localhost/ContactManager/"}, Harness.Opened())
    End Sub

    <Fact>
    Public Sub TheReleaseCheckAsksTheHostOfTheLabels()
        ' The host of the program's pages is a label (message 100): here a listener of the test.
        Dim theListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        theListener.Start()
        Dim theHost As String = "127.0.0.1:" & DirectCast(theListener.LocalEndpoint, Net.IPEndPoint).Port
        Dim theLabels As String = Harness.MainDir & "Language.xml"
        File.WriteAllText(theLabels, "<?xml version=""1.0"" encoding=""UTF-8""?><Root><Labels><Label kind=""Message"" owner="""" id=""100"" culture=""English"">" &
                          theHost & "</Label></Labels></Root>")
        LibraryGlobal.LanguageMgnt.LoadAppLanguage(theLabels)
        ' The accept is started before the window opens, so the connection is caught. Closing the
        ' accepted client at once makes the check fail and report the release page it could not
        ' reach at that host.
        Dim theCall As Threading.Tasks.Task(Of Net.Sockets.TcpClient) = theListener.AcceptTcpClientAsync()
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        Dim theText As Func(Of String) = Harness.Press("OK_Button")
        theCall.ContinueWith(Sub(t) t.Result.Close())
        theMain.HelpMenuItemInternetVersion.PerformClick()
        theListener.Stop()
        ' A completed accept shows the program connected to the host taken from the labels.
        Assert.True(theCall.IsCompleted)
        Assert.Contains("Unable to reach https://" & theHost & "/ContactManager/release.html", theText())
    End Sub

    <Fact>
    Public Sub AboutTheProgramAndTheSystem()
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        Dim theAssemblies As New List(Of String)
        Dim theSystem As String = Nothing
        Harness.Answer(Of AboutSoftwareDialog)(Sub(d)
                                                   ' The About window lists the loaded assemblies,
                                                   ' among them the program and the library. Its
                                                   ' MSButton opens a message window whose text starts
                                                   ' with OS:.
                                                   theAssemblies.AddRange(d.AssemblyNamesComboBox.Items.Cast(Of Object).Select(Function(i) i.ToString))
                                                   d.MSButton.PerformClick()
                                                   d.OKButton.PerformClick()
                                               End Sub)
        Harness.Answer(Of Form)(Sub(f)
                                    theSystem = Harness.Find(Of TextBox)(f, "TextMessage").Text
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        theMain.HelpMenuAbout.PerformClick()
        Assert.Contains(theAssemblies, Function(a) a.StartsWith("myCustomer"))
        Assert.Contains(theAssemblies, Function(a) a.StartsWith("Library"))
        Assert.StartsWith("OS: ", theSystem)
        ' The test host's application name is no file: its hash is missing (the program's own is its exe).
        Dim theHost As String = AppDomain.CurrentDomain.SetupInformation.ApplicationName
        Assert.All(LibraryGlobal.ErrorListMgnt.theErrorList.Items(), Sub(e) Assert.EndsWith(theHost, e.Message))
        ' The list is cleared so later tests start without these messages.
        LibraryGlobal.ErrorListMgnt.theErrorList.Clear()
    End Sub

    <Fact>
    Public Sub AKeyEnteredIsRefused()
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        ' AnswerLicence readies the licence window, which HelpMenuLicense then opens.
        AnswerLicence("AAAA-BBBB")
        theMain.HelpMenuLicense.PerformClick()
        ' The key is written, then refused: the free edition goes on.
        Assert.True(File.Exists(Harness.MainDir & "Licence.lic"))
        Assert.True(LibraryGlobal.LicenceKeyManagement.currentLicence.IsNone)
        Assert.EndsWith("Shareware", theMain.Text)
        Assert.True(theMain.HelpMenuLicenseTest.Available)
        Dim theErrors = LibraryGlobal.ErrorListMgnt.theErrorList.Items()
        Assert.Equal("AddressBookDlg- licence key refused: the free edition goes on.", theErrors.Single().Message)
        LibraryGlobal.ErrorListMgnt.theErrorList.Clear()

        ' The licence that removes the adverts: its menu item and tool button are hidden from the window's
        ' start (no advert shows in this edition); its tool button's handler writes the key, which
        ' is refused as well, and the adverts stay off.
        Assert.False(theMain.HelpMenuLicenceAdvert.Visible OrElse theMain.ToolApplicationAdvert.Visible)
        AnswerLicence("EEEE-FFFF")
        ' The hidden tool button is clicked through PerformClick. Its handler writes the new key,
        ' which is refused as well, and AdvertizingView stays False.
        theMain.ToolApplicationAdvert.PerformClick()
        Assert.Contains("EEEE-FFFF", File.ReadAllText(Harness.MainDir & "Licence.lic"))
        Assert.True(LibraryGlobal.LicenceKeyManagement.currentLicence.IsNone)
        Assert.EndsWith("Shareware", theMain.Text)
        Assert.False(LibraryGlobal.LicenceKeyManagement.AdvertizingView)
        Assert.False(theMain.BrowserAdv.Visible OrElse theMain.ToolApplicationAdvert.Visible)
    End Sub

    ' Answers the next licence window with a customer name and the key theKey (twice).
    Private Shared Sub AnswerLicence(theKey As String)
        ' The licence window is the form whose title starts with Licence. The same key goes into
        ' both key fields, a customer name into the label field, and then it is confirmed.
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextLabel1").Text = "Anne Martin"
                                    Harness.Find(Of TextBox)(f, "TextKey1").Text = theKey
                                    Harness.Find(Of TextBox)(f, "TextKey2").Text = theKey
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Text.StartsWith("Licence"))
    End Sub

    <Fact>
    Public Sub AnEditionIsTriedInMemoryOnly()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' A product, an invoice and a prospect of the free edition.
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "Chair"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             d.TextTitle.Text = "Repair"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceAdd.PerformClick()
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 d.TextProspectCampaign.Text = "Spring"
                                                 d.OK_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectAdd.PerformClick()
        Assert.True(theMain.HelpMenuLicenseTest.Available)
        ' The edition window is the form holding a ListChoice control. Index 1 is the entry the
        ' assertions show becoming EditionIndex.ContactAddressLogo.
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of ListBox)(f, "ListChoice").SelectedIndex = 1
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find("ListChoice", True).Length > 0)
        theMain.HelpMenuLicenseTest.PerformClick()
        With LibraryGlobal.LicenceKeyManagement.currentLicence
            Assert.Equal(LibraryGlobal.LicenceKeyManagement.EditionIndex.ContactAddressLogo, .AppEditionIndex)
            Assert.True(.IsNone)
        End With
        ' The title names the edition being tried, IsNone stays set and no licence file is
        ' written.
        Assert.EndsWith("Shareware. Trying the Contact and logo edition", theMain.Text)
        Assert.False(File.Exists(Harness.MainDir & "Licence.lic"))
        ' The book opened again under the edition tried still has them.
        theMain = Harness.ShowMain(theBook)
        Assert.Equal({"Chair", "Repair", "Spring"}, {Harness.Values(theMain.DataGridProduct, "Label").Single, Harness.Values(theMain.DataGridInvoice, "Title").Single,
                                                     Harness.Values(theMain.DataGridProspect, "Campaign").Single})
        Assert.True(theMain.ToolButtonProduct.Visible AndAlso theMain.ToolButtonInvoice.Visible)
    End Sub

End Class
