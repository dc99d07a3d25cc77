''' <summary>
''' The options and properties jobs (jobs.md H01-H06), run from the program's start on a book that
''' each test makes, through the options, launcher and properties windows' own handlers.
''' </summary>
Public Class OptionsTests
    Implements IDisposable

    Public Sub New()
        ZipOptsDialogs.Messages.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    Private Shared Function Pref(theKey As String, Optional theSection As String = "Global") As String
        Return CStr(LibraryGlobal.PreferencesMgnt.GetPreferences(theKey, Nothing, theSection))
    End Function

    ''' <summary>Raises an event of a control that no public member raises (lost focus, link click, timer tick).</summary>
    Friend Shared Sub Raise(theObject As Object, theMethod As String, theArgs As EventArgs)
        theObject.GetType().GetMethod(theMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).Invoke(theObject, {theArgs})
    End Sub

    <Fact>
    Public Sub H01_EachOptionIsSaved()
        Harness.Start()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        Dim theDefaults As New List(Of String)
        Harness.Answer(Of AddressBookOptions)(Sub(o)
                                                  o.CheckOpenLastAddressBook.Checked = False
                                                  o.CheckOpenLastAddressBook.Checked = True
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
                                                  o.CheckSetSkype.Checked = True
                                                  o.CheckSetSkypeApp.Checked = True
                                                  o.CheckSetSkype.Checked = False
                                                  o.CheckSetPhoneWeb.Checked = True
                                                  o.TextPhoneWeb.Text = "https://phone.example.org/call?n="
                                                  o.TabContactManager.SelectedTab = o.TabPageSettings
                                                  o.TabSettings.SelectedTab = o.TabColor
                                                  For Each theButton As Button In {o.ButtonDefaultBackgroundColor, o.ButtonDefaultTableLineColor1, o.ButtonDefaultTableLineColor2,
                                                                                   o.ButtonDefaultTablePrivateColor, o.ButtonDefaultTableRemindColor, o.ButtonDefaultTableRemindPrivateColor, o.ButtonDefaultTableTextColor}
                                                      theButton.PerformClick()
                                                      theDefaults.Add(theButton.BackColor.ToArgb.ToString)
                                                  Next
                                                  o.ListLanguage.SelectedItem = "France"
                                                  o.OK_Button.PerformClick()
                                              End Sub)
        ZipOptsDialogs.AnswerOk()
        theMain.ButtonStatusOptionsDisplay.PerformClick()

        Assert.Equal({"True", "True", "True", "9", "False", "False", "False", "False", "True"},
                     {"AutomaticOpenLastDatabase", "Log", "AutomaticClose", "AutomaticCloseDuration", "Lastname", "Firstname", "Splitter", "SkypeCallMode", "PhoneWeb"}.Select(Function(k) Pref(k)))
        Assert.Equal({"False", "False", "https://phone.example.org/call?n="}, {"SkypeCallModeAccess", "Phone", "PhoneProgramWeb"}.Select(Function(k) Pref(k)))
        Assert.NotNull(Pref("IconNotification"))
        Assert.NotNull(Pref("SplashScreen"))
        Assert.NotNull(Pref("AutomaticLastCheckRelease"))
        Assert.Equal({"True", "5", "False"}, {"BackupAuto", "BackupMonthRotation", "BackupMonth"}.Select(Function(k) Pref(k, "Backup")))
        Assert.NotNull(Pref("Backup", "Backup"))
        Assert.Equal(theDefaults, {"BackgroundColor", "TableLine1Color", "TableLine2Color", "TableLinePersonalColor", "TableLineReminderColor", "TableLineReminderPersonalColor", "TableLineTextColor"}.Select(Function(k) Pref(k)))
        Assert.Equal("France", Pref("Language"))
        ' The program runs on with what was chosen: the language, the grid and chart colours.
        Assert.Equal("France", LibraryGlobal.LanguageMgnt.currentLanguage.currentCountry)
        Assert.Equal(Drawing.Color.LightGray.ToArgb, theMain.DataGridContact.RowsDefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(CInt(theDefaults(0)), theMain.ChartContact.BackColor.ToArgb)
    End Sub

    ''' <summary>
    ''' Runs the program's start (ProgramStart.Main) with its documents folder in the test's own
    ''' home for a while, and returns what its main window shows then: shown|book folder.
    ''' </summary>
    Private Shared Function StartProgram(openLast As Boolean, theBook As String) As String
        Dim theHome As String = Environment.GetEnvironmentVariable("HOME")
        Dim theShown As String = Nothing
        Try
            Environment.SetEnvironmentVariable("HOME", Harness.MainDir)
            LibraryGlobal.PreferencesMgnt.ChangePrefsDirectory(LibraryGlobal.AppMgnt.GetDocumentsPath(True))
            LibraryGlobal.PreferencesMgnt.SetPreferences("DefaultMainDirectory", Harness.MainDir, "Global")
            LibraryGlobal.PreferencesMgnt.SetPreferences("AutomaticOpenLastDatabase", openLast, "Global")
            LibraryGlobal.PreferencesMgnt.SetPreferences("LastDatabase", theBook, "Global")
            If openLast Then Harness.Answer(Of Form)(Sub(f) Harness.Click(f, "OK_Button"), Function(f) f.Text = "Shareware")
            ' The program runs until its message loop is ended.
            Dim theEnd As New Timer With {.Interval = 1500}
            AddHandler theEnd.Tick, Sub()
                                        theEnd.Stop()
                                        theShown = mainForm.Visible & "|" & mainForm.LabelStatusDir.Text
                                        Application.ExitThread()
                                    End Sub
            theEnd.Start()
            ProgramStart.Main()
        Finally
            Environment.SetEnvironmentVariable("HOME", theHome)
        End Try
        Return theShown
    End Function

    <Fact>
    Public Sub H01_TheProgramStartOpensTheLastBookWhenAsked()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Assert.Equal("True|" & theBook, StartProgram(True, theBook))
        Harness.Start()
        theBook = Harness.NewBook()
        Assert.Equal("True|", StartProgram(False, theBook))
    End Sub

    ''' <summary>Clicks a link label as the user does.</summary>
    Private Shared Sub ClickLink(theLink As LinkLabel)
        Raise(theLink, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(theLink.Links(0)))
    End Sub

    <Fact>
    Public Sub H02_TheLauncherOpensTheProgramAndTheRecentBooks()
        Harness.Start()
        Dim theFirst As String = Harness.NewBook("First")
        Dim theSecond As String = Harness.NewBook("Second")
        Harness.ShowMain(theFirst)
        Dim theMain As AddressBookForm = Harness.ShowMain(theSecond)
        ' From the main window the options hold no launcher: no Launch button, recent books not links.
        Dim theStates As New List(Of Boolean)
        Harness.Answer(Of AddressBookOptions)(Sub(o)
                                                  theStates.AddRange({o.ButtonLaunchCAM.Visible, o.FileMenuRecentFile1.Enabled})
                                                  o.OK_Button.PerformClick()
                                              End Sub)
        theMain.ButtonStatusOptionsDisplay.PerformClick()
        Assert.Equal({False, False}, theStates)
        theMain.Dispose()

        ' The launcher, as the program's host shows it: the recent books, newest first.
        Dim theLauncher As New AddressBookOptions(Harness.MainDir, True)
        theLauncher.Show()
        Harness.Pump()
        Assert.True(theLauncher.ButtonLaunchCAM.Visible)
        Assert.Equal({theSecond, theFirst, ""}, {theLauncher.FileMenuRecentFile1.Text, theLauncher.FileMenuRecentFile2.Text, theLauncher.FileMenuRecentFile3.Text})
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, "OK_Button"), Function(f) f.Text = "Shareware")
        ClickLink(theLauncher.FileMenuRecentFile2)
        Harness.Pump()
        Assert.True(theLauncher.IsDisposed)
        Assert.True(mainForm.Visible)
        Assert.Equal(theFirst, mainForm.LabelStatusDir.Text)

        ' Launch opens the main window.
        mainForm.Dispose()
        theLauncher = New AddressBookOptions(Harness.MainDir, True)
        theLauncher.Show()
        Harness.Pump()
        theLauncher.ButtonLaunchCAM.PerformClick()
        Harness.Pump()
        Assert.True(theLauncher.IsDisposed)
        Assert.False(mainForm.IsDisposed)
        Assert.True(mainForm.Visible)
    End Sub

    <Fact>
    Public Sub H01_TheOptionsAreUsed()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        ZipOptsDialogs.AddContacts(theBook, "07200;Aubenas;Ardeche;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ZipOptsDialogs.RecordOpened()
        Dim theColor As Integer = 0
        Harness.Answer(Of AddressBookOptions)(Sub(o)
                                                  o.CheckSetPhoneWeb.Checked = True
                                                  o.TextPhoneWeb.Text = "https://phone.example.org/call?n="
                                                  o.CheckBoxDatabaseAutoClose.Checked = False
                                                  o.CheckBoxDatabaseAutoClose.Checked = True
                                                  o.OptionDurationAutoClose.Value = 3
                                                  o.TabContactManager.SelectedTab = o.TabPageSettings
                                                  o.TabSettings.SelectedTab = o.TabColor
                                                  ZipOptsDialogs.AnswerColor()
                                                  o.ButtonSelectTableLineColor1.PerformClick()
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
        Assert.Equal({"https://phone.example.org/call?n=047512341"}, ZipOptsDialogs.Opened())
        ' Left alone for the duration chosen (in ticks of the timer), the book is closed.
        Raise(theMain, "OnActivated", EventArgs.Empty)
        Assert.False(theMain.TimerInstant.Enabled)
        Raise(theMain, "OnDeactivate", EventArgs.Empty)
        Assert.True(theMain.TimerInstant.Enabled)
        Raise(theMain.TimerInstant, "OnTick", EventArgs.Empty)
        Assert.Equal(1, theMain.DataGridContact.Rows.Count)
        Raise(theMain.TimerInstant, "OnTick", EventArgs.Empty)
        Assert.False(theMain.TimerInstant.Enabled)
        Assert.True(theMain.BaseMenuItemOpen.Enabled)
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
    End Sub

End Class
