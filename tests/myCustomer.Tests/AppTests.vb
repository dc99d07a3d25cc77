''' <summary>
''' The jobs of the address book file, the view and help menus and the status bar (jobs.md A01-A27), run
''' from the program's start on books that each test makes, through the main window's own handlers.
''' </summary>
Public Class AppTests
    Implements IDisposable

    ' The program keeps one copy a user (a lock file named after the program, here the test host): a test
    ' run of another worktree would hold it and leave this run's main windows half made. This run holds
    ' a lock of its own.
    Public Sub New()
        HoldTheProgramLock()
    End Sub

    Friend Shared Sub HoldTheProgramLock()
        Dim theLock As Reflection.FieldInfo = GetType(Library.Tool.DetectUsing).GetField("lockFile", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        If theLock.GetValue(Nothing) Is Nothing Then theLock.SetValue(Nothing, New FileStream(Path.GetTempFileName(), FileMode.Open))
    End Sub

    ' Each test ends on the harness's checks: no error recorded, no window left unanswered.
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    ' The folder window (FolderBrowserDialog) answers thePath with OK (Nothing: Cancel); its description goes to theText.
    Private Shared Sub AnswerFolder(thePath As String, Optional theText As List(Of String) = Nothing)
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theDialog = DirectCast(DialogOf(f), FolderBrowserDialog)
                                    theText?.Add(theDialog.Description)
                                    If thePath IsNot Nothing Then theDialog.SelectedPath = thePath
                                    f.DialogResult = If(thePath Is Nothing, DialogResult.Cancel, DialogResult.OK)
                                End Sub, Function(f) TypeOf DialogOf(f) Is FolderBrowserDialog)
    End Sub

    ' The file window (OpenFileDialog) answers theFile through its name box and Open button (Nothing: Cancel).
    Private Shared Sub AnswerFile(theFile As String)
        Harness.Answer(Of Form)(Sub(f)
                                    If theFile Is Nothing Then
                                        f.DialogResult = DialogResult.Cancel
                                        Return
                                    End If
                                    Dim theDialog As CommonDialog = DialogOf(f)
                                    Dim theField = Function(theName As String) GetType(FileDialog).GetField(theName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(theDialog)
                                    DirectCast(theField("fileNameComboBox"), ComboBox).Text = theFile
                                    DirectCast(theField("openSaveButton"), Button).PerformClick()
                                End Sub, Function(f) TypeOf DialogOf(f) Is OpenFileDialog)
    End Sub

    ' The common dialog (folder, file) that shows theForm under Mono, Nothing for another window.
    Private Shared Function DialogOf(theForm As Form) As CommonDialog
        Dim theOwner = theForm.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(theOwner Is Nothing, Nothing, TryCast(theOwner.GetValue(theForm), CommonDialog))
    End Function

    ' A message window (DialogMgnt) is answered with the button theButton; its text goes to theText.
    Private Shared Sub AnswerMessage(theButton As String, Optional theText As List(Of String) = Nothing)
        Harness.Answer(Of Form)(Sub(f)
                                    theText?.Add(String.Join(vbLf, f.Controls.Find("LabelMessage", True).Select(Function(c) c.Text)))
                                    Harness.Click(f, theButton)
                                End Sub, Function(f) f.Controls.Find(theButton, True).Length > 0 AndAlso DialogOf(f) Is Nothing)
    End Sub

    ' The main window as the program's start shows it, with no book open.
    Private Shared Function ShowEmpty() As AddressBookForm
        ShowAddressBook(Nothing)
        Harness.Pump()
        Return mainForm
    End Function

    ' The free edition's message after each opening of a book.
    Private Shared Sub AnswerShareware()
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, "OK_Button"), Function(f) f.Text = "Shareware")
    End Sub

    ' The book's properties window (shown after New and Open) answered with OK.
    Private Shared Sub AnswerProperties(Optional theTitle As String = Nothing)
        Harness.Answer(Of AddressBookProperties)(Sub(d)
                                                     If theTitle IsNot Nothing Then d.PropertyTitle.Text = theTitle
                                                     d.ButtonOK.PerformClick()
                                                 End Sub)
    End Sub

    <Fact>
    Public Sub A01_CreateAnAddressBook()
        Harness.Start()
        Dim theMain As AddressBookForm = ShowEmpty()
        Dim theDir As String = Harness.MainDir & "New" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(theDir)
        ' The XSL templates and style.css come from the folder of the options (the test's copy of the install's).
        LibraryGlobal.PreferencesMgnt.SetPreferences("XslFolder", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xsl"), "xsl")
        AnswerFolder(theDir)
        AnswerProperties("My customers")
        theMain.ToolApplicationNew.PerformClick()
        Harness.Pump()
        Assert.True(File.Exists(theDir & "AddressBook.xml"))
        Assert.True(File.Exists(theDir & "style.css"))
        Assert.NotEmpty(Directory.GetFiles(theDir, "Contact*.xsl"))
        Assert.True(Directory.Exists(theDir & "Log"))
        Assert.Equal(theDir, CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("LastDatabase", Nothing, "Global")))
        Assert.Equal(theDir, theMain.LabelStatusDir.Text)
        Dim theBook As New Xml.XmlDocument
        theBook.Load(theDir & "AddressBook.xml")
        Assert.Equal("My customers", theBook.SelectSingleNode("/Root/AddressBook/Title").InnerText)
    End Sub

    <Fact>
    Public Sub A02_OpenAnAddressBook()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = ShowEmpty()
        AnswerFolder(theBook)
        AnswerShareware()
        AnswerProperties()
        theMain.ToolApplicationOpen.PerformClick()
        Harness.Pump()
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        Assert.True(theMain.ToolButtonCompany.Enabled)
        Assert.Same(theMain.TabPageContact, theMain.TabDatabase.SelectedTab)
        ' A folder without a book: said so, and no book stays open.
        Dim theText As New List(Of String)
        AnswerFolder(Harness.MainDir)
        AnswerMessage("OK_Button", theText)
        AnswerShareware()
        theMain.ToolApplicationOpen.PerformClick()
        Assert.Equal("The selected folder does not include a Contact Manager Database.", theText.Single())
        Assert.False(theMain.ToolButtonCompany.Enabled)
    End Sub

    <Fact>
    Public Sub A03_A05_CloseAndReopenFromTheRecentFiles()
        Harness.Start()
        Dim theOld As String = Harness.NewBook("Old")
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theOld)
        AnswerShareware()
        theMain.OpenDataBase(theBook, False)
        Assert.Equal("&1 " & theBook, theMain.FileMenuRecentFile1.Text)
        Assert.Equal("&2 " & theOld, theMain.FileMenuRecentFile2.Text)
        theMain.ToolApplicationClose.PerformClick()
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
        Assert.False(theMain.ToolButtonCompany.Enabled)
        Assert.Equal(0, theMain.ListContactMetric.Items.Count)
        AnswerShareware()
        theMain.FileMenuRecentFile1.PerformClick()
        Harness.Pump()
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        Assert.True(theMain.ToolButtonCompany.Enabled)
        ' A book gone from its folder: said so, and it leaves the recent files.
        Directory.Delete(theOld, True)
        AnswerMessage("OK_Button")
        theMain.FileMenuRecentFile2.PerformClick()
        Assert.False(theMain.FileMenuRecentFile2.Available)
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
    End Sub

    <Fact>
    Public Sub A07_DeleteTheAddressBook()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' Not confirmed: nothing is deleted.
        AnswerMessage("No_Button")
        theMain.BaseMenuItemDelete.PerformClick()
        Assert.True(File.Exists(theBook & "AddressBook.xml"))
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        AnswerMessage("Yes_Button")
        Dim theText As New List(Of String)
        AnswerMessage("OK_Button", theText)
        theMain.BaseMenuItemDelete.PerformClick()
        Harness.Pump()
        Assert.False(Directory.Exists(theBook))
        Assert.Equal("Successful of Database Windows folder deletion.", theText.Single())
        Assert.False(theMain.FileMenuRecentFile1.Available)
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
    End Sub

    ' Raises a protected event method of a control (OnDeactivate, OnDoubleClick, OnKeyUp).
    Private Shared Sub Raise(theControl As Object, theMethod As String, theArgs As EventArgs)
        theControl.GetType.GetMethod(theMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(theControl, {theArgs})
    End Sub

    ' Pages and folders go to xdg-open: a stand-in on the PATH writes what it gets to the returned file.
    Private Shared Function FakeOpener() As String
        Dim theDir As String = Harness.MainDir & "bin" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(theDir)
        File.WriteAllText(theDir & "xdg-open", "#!/bin/sh" & vbLf & "echo ""$@"" >> """ & theDir & "opened.txt""" & vbLf)
        Process.Start("chmod", "+x " & theDir & "xdg-open").WaitForExit()
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(theDir) Then
            Environment.SetEnvironmentVariable("PATH", theDir & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        End If
        Return theDir & "opened.txt"
    End Function

    ' The lines the opener got, once it has written theCount of them.
    Private Shared Function Opened(theFile As String, theCount As Integer) As String()
        Dim theEnd As Date = Now.AddSeconds(10)
        Do While Now < theEnd AndAlso (Not File.Exists(theFile) OrElse File.ReadAllLines(theFile).Length < theCount)
            Harness.Pump(50)
        Loop
        Return If(File.Exists(theFile), File.ReadAllLines(theFile), {})
    End Function

    <Fact>
    Public Sub A00_TheProgramStartsOnItsDocumentsFolder()
        ' The program itself, in a home of its own: it sets its documents folder with the preferences,
        ' the language and the log, opens its main window and runs until it is ended.
        Dim theHome As String = Path.Combine(Path.GetTempPath(), "mc-home-" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Directory.CreateDirectory(theHome)
        Dim theStart As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "myCustomer.exe") & """") With {.UseShellExecute = False}
        theStart.EnvironmentVariables("HOME") = theHome
        Dim theDocuments As String = Path.Combine(theHome, "myCustomer")
        Using theProgram As Process = Process.Start(theStart)
            Try
                Dim theEnd As Date = Now.AddSeconds(30)
                Do While Now < theEnd AndAlso Not File.Exists(Path.Combine(theDocuments, "Language", "Language.xml"))
                    Threading.Thread.Sleep(200)
                Loop
                Threading.Thread.Sleep(3000)
                Assert.False(theProgram.HasExited, "the program ended")
            Finally
                If Not theProgram.HasExited Then theProgram.Kill()
            End Try
        End Using
        Assert.True(File.Exists(Path.Combine(theDocuments, "Preferences.xml")))
        Assert.True(File.Exists(Path.Combine(theDocuments, "Log", "Logs.xml")))
        Dim theLog As New Xml.XmlDocument
        theLog.Load(Path.Combine(theDocuments, "Log", "Logs.xml"))
        Assert.DoesNotContain("failed", theLog.OuterXml)
        ' The harness's end checks (Dispose) run on a start of their own.
        Harness.Start()
    End Sub

    <Fact>
    Public Sub A04_TheLastBookOpensAtStartWhenAsked()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Assert.True(theMain.ButtonStatusOpenLastFile.Checked)
        theMain.ButtonStatusOpenLastFile.PerformClick()
        Assert.False(theMain.ButtonStatusOpenLastFile.Checked)
        Assert.False(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("AutomaticOpenLastDatabase", True, "Global")))
        ' Off: the next window opens on no book.
        theMain.ToolApplicationQuit.PerformClick()
        theMain = ShowEmpty()
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
        Assert.False(theMain.ButtonStatusOpenLastFile.Checked)
        ' On: the next window opens the last book by itself.
        theMain.ButtonStatusOpenLastFile.PerformClick()
        theMain.ToolApplicationQuit.PerformClick()
        AnswerShareware()
        theMain = ShowEmpty()
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        Assert.True(theMain.ToolButtonCompany.Enabled)
    End Sub

    <Fact>
    Public Sub A06_TheBookClosesAfterInactivity()
        Harness.Start()
        LibraryGlobal.PreferencesMgnt.SetPreferences("AutomaticCloseDuration", 2, "Global")
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TimerInstant.Interval = 100
        ' Off: the window left, the book stays open.
        LibraryGlobal.PreferencesMgnt.SetPreferences("AutomaticClose", False, "Global")
        Raise(theMain, "OnDeactivate", EventArgs.Empty)
        Assert.True(theMain.TimerInstant.Enabled)
        Harness.Pump(600)
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        ' On: the second tick closes it.
        LibraryGlobal.PreferencesMgnt.SetPreferences("AutomaticClose", True, "Global")
        theMain.TimerInstant.Tag = 0
        Harness.Pump(600)
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
        Assert.False(theMain.ToolButtonCompany.Enabled)
        Assert.False(theMain.TimerInstant.Enabled)
    End Sub

    <Fact>
    Public Sub A08_RestoreAFileFromItsBackup()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        AnswerProperties("My customers")
        theMain.BaseMenuItemProperties.PerformClick()
        Dim theCurrent As String = File.ReadAllText(theBook & "AddressBook.xml")
        ' The book's first state, kept when it was made, is chosen among its backups and restored.
        Dim theBackup As String = Nothing
        Harness.Answer(Of AddressBookRestore)(Sub(d)
                                                  d.ListDatabase.SelectedIndex = 0
                                                  Dim theItem As ListViewItem = d.ListViewRestore.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "AddressBook" AndAlso i.SubItems(1).Text = "1")
                                                  theBackup = theItem.Tag.ToString
                                                  theItem.Checked = True
                                                  d.ButtonOK.PerformClick()
                                              End Sub)
        AnswerMessage("Yes_Button")
        AnswerMessage("OK_Button")
        AnswerShareware()
        theMain.BaseMenuItemRestaure.PerformClick()
        Harness.Pump()
        Assert.Equal(theCurrent, File.ReadAllText(theBook & "AddressBook.old"))
        Assert.Equal(File.ReadAllText(theBackup), File.ReadAllText(theBook & "AddressBook.xml"))
        Assert.DoesNotContain("My customers", File.ReadAllText(theBook & "AddressBook.xml"))
        Assert.Equal(theBook, theMain.LabelStatusDir.Text)
        Assert.True(theMain.ToolButtonCompany.Enabled)
    End Sub

    <Fact>
    Public Sub A09_A10_QuitTheWindowThenExitTheProgram()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' Quit: the window goes, its layout is kept; the program goes on and shows a new window.
        theMain.ToolApplicationQuit.PerformClick()
        Assert.True(theMain.IsDisposed)
        Assert.NotNull(LibraryGlobal.PreferencesMgnt.GetPreferences("SplitContainerContact", Nothing, "Splitter"))
        AnswerShareware()
        ShowAddressBook(Nothing)
        Assert.False(mainForm.IsDisposed)
        ' Exit, confirmed: the window closes and the program's message loop ends.
        Dim theText As New List(Of String)
        AnswerMessage("Yes_Button", theText)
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
        Application.Run()
        theLimit.Stop()
        Assert.False(theLimitReached, "the message loop went on after Exit")
        Assert.True(mainForm.IsDisposed)
        Assert.Contains("exit", theText.Single())
    End Sub

    <Fact>
    Public Sub A12_A15_TheViewMenuShowsAndHidesThePanels()
        Harness.Start()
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
    Public Sub A16_TheStatusBarTools()
        Harness.Start()
        Dim theOpened As String = FakeOpener()
        Dim theBook As String = Harness.NewBook()
        AnswerShareware()
        ShowAddressBook(theBook, True)
        Harness.Pump()
        Dim theMain As AddressBookForm = mainForm
        ' Errors: the list is shown and cleared there.
        LibraryGlobal.ErrorListMgnt.AddError("Test- a failure|its detail")
        Assert.True(theMain.ButtonStatusError.Enabled)
        Dim theRows As Integer = 0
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
        Harness.Answer(Of Form)(Sub(f)
                                    theRows = f.Controls.OfType(Of DataGridView).Single.RowCount
                                    f.Close()
                                End Sub, Function(f) f.Controls.OfType(Of DataGridView).Any)
        theMain.ButtonStatusTraceDisplay.PerformClick()
        Assert.True(theRows > 0)
        ' The alert and the status text.
        AnswerMessage("OK_Button")
        theMain.ButtonStatusAlert.PerformClick()
        Dim theText As New List(Of String)
        AnswerMessage("OK_Button", theText)
        theMain.LabelStatusInfo.Text = "Ready to go"
        Raise(theMain.LabelStatusInfo, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("Ready to go", theText.Single())
        ' The book's folder, opened in the file browser.
        theMain.LabelStatusDir.PerformClick()
        Assert.Equal(theBook, Opened(theOpened, 1).Single())
    End Sub

    <Fact>
    Public Sub A17_TheDocumentsFolderIsChosen()
        Harness.Start()
        Dim theMain As AddressBookForm = ShowEmpty()
        Assert.True(theMain.ButtonStatusMyDocuments.Checked)
        ' Cancelled: nothing changes.
        AnswerFolder(Nothing)
        theMain.ButtonStatusMyDocuments.PerformClick()
        Assert.True(theMain.ButtonStatusMyDocuments.Checked)
        Assert.Equal(Harness.MainDir, theMain.LabelStatusDir.Text)
        ' Another folder: the window, the log and the preference read at the next start follow it.
        Dim theDocuments As String = Harness.MainDir & "Documents" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(theDocuments)
        AnswerFolder(theDocuments)
        theMain.ButtonStatusMyDocuments.PerformClick()
        Assert.False(theMain.ButtonStatusMyDocuments.Checked)
        Assert.Equal(theDocuments, theMain.LabelStatusDir.Text)
        Assert.Equal(theDocuments, CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultMainDirectory", Nothing, "Global")))
        Assert.False(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("ButtonStatusMyDocuments", True, "Global")))
        Assert.True(Directory.Exists(theDocuments & "Log"))
    End Sub

    <Fact>
    Public Sub A18_A19_TheBrowserAndTheReleaseCheckOptions()
        Harness.Start()
        Dim theMain As AddressBookForm = ShowEmpty()
        ' The system's browser, then a browser program chosen.
        Assert.False(theMain.ButtonStatusBrowser.Checked)
        theMain.ButtonStatusBrowser.PerformClick()
        Assert.True(theMain.ButtonStatusBrowser.Checked)
        Assert.Equal("", CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultBrowser", Nothing, "Global")))
        Dim theBrowser As String = Harness.MainDir & "browser"
        File.WriteAllText(theBrowser, "")
        AnswerFile(theBrowser)
        theMain.ButtonStatusBrowser.PerformClick()
        Assert.False(theMain.ButtonStatusBrowser.Checked)
        Assert.Equal(theBrowser, CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultBrowser", Nothing, "Global")))
        ' No program chosen: back to the system's browser.
        theMain.ButtonStatusBrowser.PerformClick()
        AnswerFile(Nothing)
        theMain.ButtonStatusBrowser.PerformClick()
        Assert.True(theMain.ButtonStatusBrowser.Checked)
        Assert.Equal("", CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultBrowser", Nothing, "Global")))
        ' The release check at start, turned off.
        Assert.True(theMain.ButtonStatusCheckRelease.Checked)
        theMain.ButtonStatusCheckRelease.PerformClick()
        Assert.False(theMain.ButtonStatusCheckRelease.Checked)
        Assert.False(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("AutomaticLastCheckRelease", True, "Global")))
        Assert.Equal(Format(Date.Now, "yyyy/MM/dd"), CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("LastCheckRelease", Nothing, "Global")))
    End Sub

    <Fact>
    Public Sub A20_TheLanguageIsChangedInTheOptions()
        Harness.Start()
        Dim theMain As AddressBookForm = ShowEmpty()
        Harness.Answer(Of AddressBookOptions)(Sub(d)
                                                  d.ListLanguage.SelectedItem = "France"
                                                  d.OK_Button.PerformClick()
                                              End Sub)
        theMain.ButtonStatusOptionsDisplay.PerformClick()
        Assert.Equal("France", LibraryGlobal.LanguageMgnt.currentLanguage.currentCountry)
        Assert.Equal("France", CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("Language", Nothing, "Global")))
        ' The main window now asks in French.
        Dim theText As New List(Of String)
        AnswerFolder(Nothing, theText)
        theMain.ToolApplicationNew.PerformClick()
        Assert.StartsWith("Sélectionnez le dossier", theText.Single())
    End Sub

    <Fact>
    Public Sub A21_A24_HelpPagesAndOpinionGoToTheSystemOpener()
        Harness.Start()
        Dim theOpened As String = FakeOpener()
        Dim theMain As AddressBookForm = ShowEmpty()
        theMain.HelpMenuManual.PerformClick()
        theMain.ToolApplicationHelp.PerformClick()
        theMain.HelpMenuItemInternetBlog.PerformClick()
        theMain.HelpMenuItemInternetBuy.PerformClick()
        theMain.HelpMenuOpinion.PerformClick()
        Dim thePages As String() = Opened(theOpened, 5)
        ' The openers run side by side: their lines come in any order.
        Assert.Equal({"https://localhost/ContactManager/index-EN.html", "https://localhost/ContactManager/index-EN.html",
                      "https://localhost/ContactManager/version-EN.html#price", "https://localhost/blog/"}.OrderBy(Function(p) p, StringComparer.Ordinal),
                     thePages.Where(Function(p) p.StartsWith("https:")).OrderBy(Function(p) p, StringComparer.Ordinal))
        Assert.StartsWith("mailto:?subject=Opinion", thePages.Single(Function(p) p.StartsWith("mailto:")))
        ' In French, the French pages.
        LibraryGlobal.LanguageMgnt.currentLanguage.SetCountryUsing("France")
        theMain.HelpMenuManual.PerformClick()
        Assert.Equal("https://localhost/ContactManager/", Opened(theOpened, 6)(5))
    End Sub

    <Fact>
    Public Sub A22_TheReleaseCheckAsksTheHostOfTheLabels()
        Harness.Start()
        ' The host of the program's pages is a label (message 100): here a listener of the test.
        Dim theListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        theListener.Start()
        Dim theHost As String = "127.0.0.1:" & DirectCast(theListener.LocalEndpoint, Net.IPEndPoint).Port
        Dim theLabels As String = Harness.MainDir & "Language.xml"
        File.WriteAllText(theLabels, "<?xml version=""1.0"" encoding=""UTF-8""?><Root><Labels><Label kind=""Message"" owner="""" id=""100"" culture=""English"">" &
                          theHost & "</Label></Labels></Root>")
        LibraryGlobal.LanguageMgnt.LoadAppLanguage(theLabels)
        Dim theCall As Threading.Tasks.Task(Of Net.Sockets.TcpClient) = theListener.AcceptTcpClientAsync()
        Dim theMain As AddressBookForm = ShowEmpty()
        Dim theText As New List(Of String)
        AnswerMessage("OK_Button", theText)
        theCall.ContinueWith(Sub(t) t.Result.Close())
        theMain.HelpMenuItemInternetVersion.PerformClick()
        theListener.Stop()
        Assert.True(theCall.IsCompleted)
        Assert.Contains("Unable to reach https://" & theHost & "/ContactManager/release.html", theText.Single())
    End Sub

    <Fact>
    Public Sub A23_AboutTheProgramAndTheSystem()
        Harness.Start()
        Dim theMain As AddressBookForm = ShowEmpty()
        Dim theAssemblies As New List(Of String)
        Dim theSystem As String = Nothing
        Harness.Answer(Of AboutSoftwareDialog)(Sub(d)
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
        LibraryGlobal.ErrorListMgnt.theErrorList.Clear()
    End Sub

    <Fact>
    Public Sub A25_AKeyEnteredIsRefused()
        Harness.Start()
        Dim theMain As AddressBookForm = ShowEmpty()
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextLabel1").Text = "Anne Martin"
                                    Harness.Find(Of TextBox)(f, "TextKey1").Text = "AAAA-BBBB"
                                    Harness.Find(Of TextBox)(f, "TextKey2").Text = "CCCC-DDDD"
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Text.StartsWith("Licence"))
        theMain.HelpMenuLicense.PerformClick()
        ' The key is written, then refused: the free edition goes on.
        Assert.True(File.Exists(Harness.MainDir & "Licence.lic"))
        Assert.True(LibraryGlobal.LicenceKeyManagement.currentLicence.IsNone)
        Assert.EndsWith("Shareware", theMain.Text)
        Assert.True(theMain.HelpMenuLicenseTest.Available)
        Dim theErrors = LibraryGlobal.ErrorListMgnt.theErrorList.Items()
        Assert.StartsWith("AddressBookDlg- ", theErrors.Single().Message)
        LibraryGlobal.ErrorListMgnt.theErrorList.Clear()
    End Sub

    <Fact>
    Public Sub A27_AnEditionIsTriedInMemoryOnly()
        Harness.Start()
        Dim theMain As AddressBookForm = ShowEmpty()
        Assert.True(theMain.HelpMenuLicenseTest.Available)
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of ListBox)(f, "ListChoice").SelectedIndex = 1
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find("ListChoice", True).Length > 0)
        theMain.HelpMenuLicenseTest.PerformClick()
        With LibraryGlobal.LicenceKeyManagement.currentLicence
            Assert.Equal(LibraryGlobal.LicenceKeyManagement.EditionIndex.ContactAddressLogo, .AppEditionIndex)
            Assert.True(.IsNone)
        End With
        Assert.EndsWith("Shareware. Trying the Contact and logo edition", theMain.Text)
        Assert.False(File.Exists(Harness.MainDir & "Licence.lic"))
    End Sub

End Class
