' Handles the options dialog's control events and writes each change at once to stored preferences
' through SetPreferences. Most settings go to the "Global" group, the XSL folder goes to "xsl",
' and backup settings go to "Backup". Most handlers check isLoading first, so that filling the
' controls while the form loads does not write values back or open file dialogs. Linked controls
' change each other and raise further change events, so the guards and the order of steps matter:
' auto-close check and duration, auto-backup check and rotation count, and the three call modes.
' Each handler catches its own exceptions and reports them through AddError with an "OptionsDlg-"
' prefix.
Imports System.IO
Imports LibraryTool
Imports LibraryGlobal
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.SQLiteDataMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.LogEventManagement.Log
Imports ControlTabLess


Partial Public Class AddressBookOptions
    Inherits Form

    ''' <summary>
    ''' Closes this dialog first, then opens the address book at the path shown as the first
    ''' recent-file link's text, as the Open menu would.
    ''' </summary>
    Private Sub LinkLastDatabase1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles FileMenuRecentFile1.LinkClicked
        'Simulate Open menu from a recentfile list
        Try
            If Not isLoading Then
                Me.Close()
                ShowAddressBook(FileMenuRecentFile1.Text, False)
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- openning first old address book operation failed.|", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the first link, using the second recent-file path.
    ''' </summary>
    Private Sub LinkLastDatabase2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles FileMenuRecentFile2.LinkClicked
        'Simulate Open menu from a recentfile list
        Try
            If Not isLoading Then
                Me.Close()
                ShowAddressBook(FileMenuRecentFile2.Text, False)
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- openning second old address book operation failed.|", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the first link, using the third recent-file path.
    ''' </summary>
    Private Sub LinkLastDatabase3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles FileMenuRecentFile3.LinkClicked
        'Simulate Open menu from a recentfile list
        Try
            If Not isLoading Then
                Me.Close()
                ShowAddressBook(FileMenuRecentFile3.Text, False)
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- openning third old address book operation failed.|", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the recent-file links, passes Nothing instead of a path to ShowAddressBook after
    ''' closing the dialog.
    ''' </summary>
    Private Sub ButtonLaunchCAM_Click(sender As Object, e As EventArgs) Handles ButtonLaunchCAM.Click
        Try
            If Not isLoading Then
                Me.Close()
                ShowAddressBook(Nothing, False)
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- lauching address book interface operation failed.|", ex.Message))
        End Try
    End Sub

    Private Sub CheckSetProgramRelease_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetProgramRelease.CheckedChanged
        Try
            If Not isLoading Then
                ' Each change of the automatic release-check flag also stamps LastCheckRelease
                ' with today's date in yyyy/MM/dd form, so the stored date follows the last time
                ' the option was toggled.
                Call SetPreferences("AutomaticLastCheckRelease", CheckSetProgramRelease.Checked, "Global")
                Call SetPreferences("LastCheckRelease", Format(Date.Now, "yyyy/MM/dd"), "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting automatic release check operation failed.|", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Checked means no specific browser is stored. Unchecking asks for a browser program, and Tag
    ''' keeps the last chosen path so the file dialog can start from it.
    ''' </summary>
    Private Sub CheckSetBrowser_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetBrowser.CheckedChanged
        Try
            If Not isLoading Then
                Dim BrowserLocation As String = ""
                If Not CheckSetBrowser.Checked Then
                    Dim filter As String = GetMessage(25)
                    If CheckSetBrowser.Tag IsNot Nothing Then BrowserLocation = CheckSetBrowser.Tag.ToString
                    ' If message 25 is empty, a generic all-files filter is used instead, so the
                    ' dialog always gets a usable filter.
                    BrowserLocation = DialogFileOpen((If(Len(filter) > 0, filter, "Web Application (*.*)|*.*")),
                                                     ".*", BrowserLocation, GetMessage(10), Nothing, False, False, True, True)
                    ' A cancelled dialog or a path that does not exist puts the box back to
                    ' checked. That re-raises this handler with Checked True, which saves an empty
                    ' DefaultBrowser, and the outer call then saves the same empty value.
                    If Not File.Exists(BrowserLocation) Then
                        CheckSetBrowser.Checked = True
                        BrowserLocation = ""
                    End If
                End If
                ' Tag and the DefaultBrowser preference always hold the same string: a real file
                ' path when unchecked, or empty when checked.
                CheckSetBrowser.Tag = BrowserLocation
                Call SetPreferences("DefaultBrowser", CheckSetBrowser.Tag.ToString, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting default browser operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub CheckBoxDatabaseAutoclose_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDatabaseAutoClose.CheckedChanged
        Try
            ' Sits outside the isLoading guard so the duration slider's enabled state also follows
            ' the value loaded into the check box.
            OptionDurationAutoClose.Enabled = CheckBoxDatabaseAutoClose.Checked
            If Not isLoading Then
                Call SetPreferences("AutomaticClose", CheckBoxDatabaseAutoClose.Checked, "Global")
                'To set the minimal duration, if not set correctly previously
                If CheckBoxDatabaseAutoClose.Checked And OptionDurationAutoClose.Value <= 0 Then
                    OptionDurationAutoClose.Value = 5
                    Call SetPreferences("AutomaticCloseDuration", OptionDurationAutoClose.Value, "Global")
                End If
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting duration autoclose check operation failed.|", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Scrolling does nothing here; the value shown and stored is handled in
    ''' OptionDurationAutoClose_ValueChanged.
    ''' </summary>
    Private Sub OptionDurationAutoClose_Scroll(sender As Object, e As EventArgs) Handles OptionDurationAutoClose.Scroll

    End Sub
    Private Sub OptionDurationAutoClose_ValueChanged(sender As Object, e As EventArgs) Handles OptionDurationAutoClose.ValueChanged
        Try
            ' The value label is refreshed even while loading, so it matches the slider from the
            ' start.
            OptionDurationAutoCloseValue.Text = OptionDurationAutoClose.Value.ToString
            If Not isLoading Then
                Call SetPreferences("AutomaticCloseDuration", OptionDurationAutoClose.Value, "Global")
                ' To disable autoclose check mode if value set to negative or 0
                If OptionDurationAutoClose.Value <= 0 Then
                    CheckBoxDatabaseAutoClose.Checked = False
                    Call SetPreferences("AutomaticClose", CheckBoxDatabaseAutoClose.Checked, "Global")
                End If
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- updating duration autoclose value operation failed.|", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Skype, external program and web phone are kept mutually exclusive: checking one disables the
    ''' other two. The Skype app-access option is only usable while Skype is checked. All three mode
    ''' flags are saved each time so the stored set matches the screen.
    ''' </summary>
    Private Sub CheckSetSkype_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetSkype.CheckedChanged
        Try
            If Not isLoading Then
                CheckSetSkypeApp.Enabled = CheckSetSkype.Checked
                CheckSetPhoneProgram.Enabled = Not CheckSetSkype.Checked
                CheckSetPhoneWeb.Enabled = Not CheckSetSkype.Checked
                Call SetPreferences("SkypeCallMode", CheckSetSkype.Checked, "Global")
                Call SetPreferences("Phone", CheckSetPhoneProgram.Checked, "Global")
                Call SetPreferences("PhoneWeb", CheckSetPhoneWeb.Checked, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting automatic skype mode operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub CheckSetSkypeApp_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetSkypeApp.CheckedChanged
        Try
            If Not isLoading Then
                ' Only meaningful while Skype mode is on, because the other call-mode handlers
                ' clear and disable this box when Skype is off.
                Call SetPreferences("SkypeCallModeAccess", CheckSetSkypeApp.Checked, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting direct mode of skype operation failed.|", ex.Message))
        End Try
    End Sub

    Private Sub CheckSetPhoneProgram_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetPhoneProgram.CheckedChanged
        Try
            If Not isLoading Then
                ' Checking the external program disables Skype and web mode, and unchecking it
                ' enables them again.
                CheckSetSkype.Enabled = Not CheckSetPhoneProgram.Checked
                CheckSetPhoneWeb.Enabled = Not CheckSetPhoneProgram.Checked
                ' With Skype off, app access is cleared. Unchecking it also raises
                ' CheckSetSkypeApp_CheckedChanged, which saves SkypeCallModeAccess as well.
                If Not CheckSetSkype.Checked Then
                    CheckSetSkypeApp.Checked = False
                    CheckSetSkypeApp.Enabled = False
                    Call SetPreferences("SkypeCallModeAccess", CheckSetSkypeApp.Checked, "Global")
                End If
                Call SetPreferences("SkypeCallMode", CheckSetSkype.Checked, "Global")
                Call SetPreferences("Phone", CheckSetPhoneProgram.Checked, "Global")
                Call SetPreferences("PhoneWeb", CheckSetPhoneWeb.Checked, "Global")
                TextPhoneProgram.Enabled = CheckSetPhoneProgram.Checked
                ButtonSelectPhoneProgram.Enabled = CheckSetPhoneProgram.Checked
                ' Turning this mode on with a missing program path opens the selector at once. If
                ' the path is still missing afterwards, the selector unchecks this box, which
                ' re-enters this handler with Checked False, enables the other modes again and
                ' saves Phone as False.
                If CheckSetPhoneProgram.Checked And Not File.Exists(TextPhoneProgram.Text) Then Call ButtonSelectPhoneProgram_Click(sender, e)
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting to use external phone program operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub TextPhoneProgram_TextChanged(sender As Object, e As EventArgs) Handles TextPhoneProgram.TextChanged
        Try
            ' The path is stored only while program mode is on, so edits made with the mode off
            ' are not persisted.
            If Not isLoading AndAlso CheckSetPhoneProgram.Checked Then
                Call SetPreferences("PhoneProgram", TextPhoneProgram.Text, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- editing program phone access operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub ButtonSelectPhoneProgram_Click(sender As Object, e As EventArgs) Handles ButtonSelectPhoneProgram.Click
        Try
            If Not isLoading Then
                ' The dialog starts from the current path and takes its title from the button's
                ' tooltip in the current language.
                Dim software As String = DialogFileOpen("Application (*.exe)|*.exe", ".exe", TextPhoneProgram.Text, ToolTipLanguage.GetToolTip(ButtonSelectPhoneProgram), Nothing, False, False, True, True)
                ' An empty result, such as a cancel, keeps the old path. A new path raises
                ' TextPhoneProgram_TextChanged, which saves it when program mode is on.
                If Len(software) > 0 Then TextPhoneProgram.Text = software
                ' A path that does not exist turns program mode off, firing its CheckedChanged
                ' handler.
                If Not File.Exists(TextPhoneProgram.Text) Then CheckSetPhoneProgram.Checked = False
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- selecting phone program operation failed: ", TextPhoneProgram.Text, "|", ex.Message))
        End Try
    End Sub

    Private Sub CheckSetPhoneWeb_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetPhoneWeb.CheckedChanged
        Try
            If Not isLoading Then
                ' Web mode follows the same exclusion rules as program mode, and also enables the
                ' web address box.
                TextPhoneWeb.Enabled = CheckSetPhoneWeb.Checked
                CheckSetSkype.Enabled = Not CheckSetPhoneWeb.Checked
                CheckSetPhoneProgram.Enabled = Not CheckSetPhoneWeb.Checked
                If Not CheckSetSkype.Checked Then
                    CheckSetSkypeApp.Checked = False
                    CheckSetSkypeApp.Enabled = False
                    Call SetPreferences("SkypeCallModeAccess", CheckSetSkypeApp.Checked, "Global")
                End If
                Call SetPreferences("SkypeCallMode", CheckSetSkype.Checked, "Global")
                Call SetPreferences("Phone", CheckSetPhoneProgram.Checked, "Global")
                Call SetPreferences("PhoneWeb", CheckSetPhoneWeb.Checked, "Global")
                ' Turning web mode on saves the address already typed, because
                ' TextPhoneWeb_TextChanged only saves while the mode is on.
                If CheckSetPhoneWeb.Checked Then Call SetPreferences("PhoneProgramWeb", TextPhoneWeb.Text, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting to use web phone operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub TextPhoneWeb_TextChanged(sender As Object, e As EventArgs) Handles TextPhoneWeb.TextChanged
        Try
            ' Ignored while web mode is off, so the stored address only changes while it is in
            ' use.
            If Not isLoading AndAlso CheckSetPhoneWeb.Checked Then
                Call SetPreferences("PhoneProgramWeb", TextPhoneWeb.Text, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- editing web phone access operation failed.|", ex.Message))
        End Try
    End Sub

    Private Sub CheckSetTraceActivate_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetTraceActivate.CheckedChanged
        Try
            If Not isLoading Then
                ' The shared logActivity flag is updated before StartOrStopLog receives it, so
                ' code reading the flag sees the new state.
                logActivity = CheckSetTraceActivate.Checked
                Call StartOrStopLog(logActivity)
                Call SetPreferences("Log", logActivity, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting trace activity operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub ButtonOpenTraceView_Click(sender As Object, e As EventArgs) Handles ButtonOpenTraceView.Click
        Try
            ' Not guarded by isLoading. A failed display is written to the log through logIt
            ' rather than reported as an error.
            If Not DisplayLog(True) Then logIt("Unable to display correctly Logs View.")
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- display log status operation failed.|", ex.Message))
        End Try
    End Sub

    Private Sub CheckDisplayLastnameUpper_CheckedChanged(sender As Object, e As EventArgs) Handles CheckDisplayLastnameUpper.CheckedChanged
        Try
            If Not isLoading Then
                ' Each display flag is stored as-is under the Global group, one preference per
                ' check box.
                Call SetPreferences("Lastname", CheckDisplayLastnameUpper.Checked, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting lastname upper view operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub CheckDisplayFirstnameUpper_CheckedChanged(sender As Object, e As EventArgs) Handles CheckDisplayFirstnameUpper.CheckedChanged
        Try
            If Not isLoading Then
                Call SetPreferences("Firstname", CheckDisplayFirstnameUpper.Checked, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting firstname upper view operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub CheckDisplaySplashScreen_CheckedChanged(sender As Object, e As EventArgs) Handles CheckDisplaySplashScreen.CheckedChanged
        Try
            If Not isLoading Then
                ' Stored under SplashScreen; the related Splitter flag below follows the same
                ' pattern.
                Call SetPreferences("SplashScreen", CheckDisplaySplashScreen.Checked, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting split main screen view operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub CheckDisplaySplitZone_CheckedChanged(sender As Object, e As EventArgs) Handles CheckDisplaySplitZone.CheckedChanged
        Try
            If Not isLoading Then
                ' Stored under Splitter in the Global group.
                Call SetPreferences("Splitter", CheckDisplaySplitZone.Checked, "Global")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting splash screen view operation failed.|", ex.Message))
        End Try
    End Sub

    Private Sub ListLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListLanguage.SelectedIndexChanged
        Try
            ' Needs a language object; without one, selecting a language does nothing.
            If Not isLoading AndAlso currentLanguage IsNot Nothing Then
                ' An empty selection changes nothing and only logs the country still in use.
                If Len(ListLanguage.Text) <= 0 Then
                    logIt(String.Concat("Set to empty Language. Use current: ", currentLanguage.currentCountry))
                Else
                    Busy(StatusInfoLabel, String.Concat("Changing current language: ", ListLanguage.Text))
                    ' The preference is saved only when SetCountryUsing succeeds, and it stores
                    ' currentCountry rather than the list text.
                    If currentLanguage.SetCountryUsing(ListLanguage.Text) Then
                        Call SetPreferences("Language", currentLanguage.currentCountry, "Global")
                        ' Reloads this form's labels in the newly set language; a failure is
                        ' reported but the language change stays.
                        If Not ReadLabelWindow(Me, components, Nothing, True, True) Then
                            AddError(String.Concat("OptionsDlg- Unable to read new labels' language.|", currentLanguage.currentCountry))
                        End If
                        ' Shows the value currentLanguage now holds, whether or not the labels
                        ' reloaded.
                        ListLanguage.Text = currentLanguage.currentCountry
                    Else
                        AddError(String.Concat(
                                  "OptionsDlg- Unable to set new labels' language with: [", ListLanguage.Text, "]|", currentLanguage.currentCountry), True)
                    End If
                End If
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- selecting language operation failed.|", ex.Message))
        Finally
            ' NotBusy runs in every case, including the branches where Busy was never called.
            NotBusy(StatusInfoLabel)
        End Try
    End Sub
    Private Sub ButtonOpenLabelDatabase_Click(sender As Object, e As EventArgs) Handles ButtonOpenLabelDatabase.Click
        Try
            Dim okAction As Boolean
            ' The language editor only opens when a language object exists, and only an OK result
            ' saves the language and reloads this form's labels.
            If currentLanguage IsNot Nothing Then
                currentLanguage.SetBusy(StatusInfoLabel, "Displaying Language database...")
                okAction = (currentLanguage.Display(Nothing, True, True, Me.Name, True) = DialogResult.OK)
                If okAction Then
                    Call SetPreferences("Language", currentLanguage.currentCountry, "Global")
                    If Not ReadLabelWindow(Me, components, Nothing, True, False) Then
                        AddError(String.Concat("OptionsDlg- Unable to set labels' language.|", currentLanguage.currentCountry))
                    End If
                End If
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- opening language editor operation failed.|", ex.Message))
        Finally
            NotBusy(StatusInfoLabel)
        End Try
    End Sub

    ''' <summary>
    ''' Not guarded by isLoading, so the folder loaded into the box also gets its status icon. Image
    ''' 0 marks a missing folder and image 1 an existing one, and the icon is hidden when the image
    ''' list is empty.
    ''' </summary>
    Private Sub XslFolderText_TextChanged(sender As Object, e As EventArgs) Handles XslFolderText.TextChanged
        Try
            If ImageListIcon.Images.Count > 0 Then
                PictureXslDirConfirm.Visible = True
                If Not Directory.Exists(XslFolderText.Text) Then
                    PictureXslDirConfirm.Image = ImageListIcon.Images(0)
                Else
                    PictureXslDirConfirm.Image = ImageListIcon.Images(1)
                End If
            Else
                PictureXslDirConfirm.Visible = False
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- changing backup directory value operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub ButtonXslFolder_Click(sender As Object, e As EventArgs) Handles ButtonXslFolder.Click
        Try
            If Not isLoading Then
                ' The folder dialog starts on the Desktop and uses the label text as its title.
                Dim selectedFolder As String = DialogFolderSelect(XslFolderLabel.Text, System.Environment.SpecialFolder.Desktop, Nothing, True, False)
                ' A cancelled dialog returns an empty string and leaves the folder unchanged. A
                ' new folder sets the text, which refreshes the status icon through
                ' XslFolderText_TextChanged, before it is saved.
                If Len(selectedFolder) > 0 Then
                    XslFolderText.Text = selectedFolder
                    Call SetPreferences("XslFolder", XslFolderText.Text, "xsl")
                End If
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting Xsl directory operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub CheckSetBackup_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetBackup.CheckedChanged
        Try
            If Not isLoading Then
                ' The general backup flag lives in the Backup group, apart from the Global
                ' settings.
                Call SetPreferences("Backup", CheckSetBackup.Checked, "Backup")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting generic backup operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub CheckAutoBackup_CheckedChanged(sender As Object, e As EventArgs) Handles CheckAutoBackup.CheckedChanged
        Try
            If Not isLoading Then
                Call SetPreferences("BackupAuto", CheckAutoBackup.Checked, "Backup")
                If CheckAutoBackup.Checked Then
                    ' Turning auto-backup on with a count of 0 or less forces 3. Setting Value
                    ' raises OptionNumberAutoBackup_ValueChanged, which also saves
                    ' BackupMonthRotation.
                    If OptionNumberAutoBackup.Value <= 0 Then OptionNumberAutoBackup.Value = 3
                    Call SetPreferences("BackupMonthRotation", OptionNumberAutoBackup.Value, "Backup")
                Else
                    ' Turning auto-backup off stores a rotation of 0 but leaves the slider where
                    ' it was.
                    Call SetPreferences("BackupMonthRotation", 0, "Backup")
                End If
                ' Copies the setting to each in-memory object that exists (language, preferences,
                ' logs), skipping any that are Nothing.
                If currentLanguage IsNot Nothing Then currentLanguage.backupBeforeSaving = CheckAutoBackup.Checked
                If theAppPrefs IsNot Nothing Then theAppPrefs.backupBeforeSaving = CheckAutoBackup.Checked
                If theAppLogs IsNot Nothing Then theAppLogs.backupBeforeSaving = CheckAutoBackup.Checked
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting auto backup operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub OptionNumberAutoBackup_Scroll(sender As Object, e As EventArgs) Handles OptionNumberAutoBackup.Scroll

    End Sub
    Private Sub OptionNumberAutoBackup_ValueChanged(sender As Object, e As EventArgs) Handles OptionNumberAutoBackup.ValueChanged
        Try
            ' This handler has no isLoading guard, so filling the control at load time also saves
            ' BackupMonthRotation.
            OptionAutoBackupValue.Text = OptionNumberAutoBackup.Value.ToString
            ' To disable autobackup check mode if value set to negative or 0
            If OptionNumberAutoBackup.Value <= 0 Then
                CheckAutoBackup.Checked = False
            End If
            Call SetPreferences("BackupMonthRotation", OptionNumberAutoBackup.Value, "Backup")
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- updating backup number value operation failed.|", ex.Message))
        End Try
    End Sub
    Private Sub CheckAutoBackupMonth_CheckedChanged(sender As Object, e As EventArgs) Handles CheckAutoBackupMonth.CheckedChanged
        Try
            If Not isLoading Then
                ' The monthly backup flag is stored on its own; the auto-backup handlers do not
                ' change it.
                Call SetPreferences("BackupMonth", CheckAutoBackupMonth.Checked, "Backup")
            End If
        Catch ex As Exception
            AddError(String.Concat("OptionsDlg- setting month backup operation failed.|", ex.Message))
        End Try
    End Sub

End Class
