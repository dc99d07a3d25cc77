' Runs the contact manager's options dialog, which loads stored preferences into its controls and
' writes some of them back when the user changes them. The constructor sets the trace flag and
' registers the dialog's French and English title and messages. It then reads the window labels,
' fills the language list and chooses which recent-file and launch controls show. Load fills the
' recent-file slots, backup settings and the mutually exclusive phone options, while Activated
' re-reads the global options and colours each time the window gains focus. The shared isLoading
' flag is True during both, so the CheckedChanged handlers do not write values back while controls
' are being filled. Every method catches its exceptions and adds them to ErrorListMgnt.
Imports System.IO
Imports LibraryGlobal
Imports LibraryTool
Imports LibraryHTTP

Partial Public Class AddressBookOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides whether logIt writes anything. It starts from the constructor's traceActivity
    ''' argument and is overwritten by the "Log" preference each time the window is activated.
    ''' </summary>
    Private logActivity As Boolean = False
    ''' <summary>
    ''' Starts False and is passed unchanged to LanguageMgnt.CheckDisplayLanguageKeyPress on every
    ''' key release.
    ''' </summary>
    Private addTitleInfo As Boolean = False

    ' Global arguments.
    Private isLoading As Boolean = True

    '---------------------------------------------------------------------------
    ' Name:        AddressBookOptions
    ' Inputs:      none
    ' Returns:     none
    ' Description: Ctor
    '---------------------------------------------------------------------------
    Public Sub New(ByVal MainDir As String, Optional displayAll As Boolean = True, Optional traceActivity As Boolean = False, Optional forceLabels As Boolean = False)
        ' All construction steps share one Try, so an exception in any step skips the later ones,
        ' including the visibility settings at the end, and only records an error.
        Try

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Set before the first logIt call so that the logging below already honours the
            ' caller's trace flag.
            logActivity = traceActivity

            ' Save default path (must be done before any localized message used).
            theMainDir = MainDir
            ' Written only when traceActivity was True, because logIt checks logActivity.
            logIt("Default main directory: " & theMainDir)

            ' forceLabels changes three things: labels are first taken from the form's own
            ' controls, SetLocalMessage receives it as updateMsg, and the language list is not
            ' filled here.
            If forceLabels Then
                ' Logged before the attempt, so the trace shows which form was being forced even
                ' if the call fails.
                Call logIt("Force loading Labels from Form: " & Me.Name)
                ' A False result is only logged, and construction goes on.
                If Not LanguageMgnt.GetObjectForm(Me, components) Then
                    Call logIt("Unable to force current Form's labels loading: " & Me.Name)
                End If
            End If

            ' Setup component in specific language since it is created all the time.
            Call SetLocalMessage(forceLabels)

            ' Read window's labels and messages.
            If Not LanguageMgnt.ReadLabelWindow(Me, components) Then
                ' A failed label read is logged rather than raised, so the dialog still opens with
                ' its designer texts.
                logIt("Unable to read Window's labels and messages: " & Me.Name)
            End If

            ' Set languages list (must be done after LanguageMgnt.ReadLabelWindow).
            If Not forceLabels Then Call UpdateLanguageList(True)

            ' Set visible and enabled items.
            CheckTrayAddressBookAccess.Visible = True
            ' The tray-access checkbox and the last-database label are shown whatever displayAll
            ' is; only the lines below depend on it.
            LabelLastDatabase.Visible = True
            ' With displayAll False the three recent-file entries are disabled and the launch
            ' button is hidden; with True they stay usable.
            FileMenuRecentFile1.Enabled = displayAll
            FileMenuRecentFile2.Enabled = displayAll
            FileMenuRecentFile3.Enabled = displayAll
            ButtonLaunchCAM.Visible = displayAll

        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- allocating window dialog operation failed.|" & exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        logIt
    ' Inputs:      theInformation
    ' Returns:     none
    ' Description: Write a log.
    '---------------------------------------------------------------------------
    Private Sub logIt(ByVal theInformation As String)
        ' Any failure while logging becomes an error-list entry, so a log problem never stops the
        ' caller.
        Try
            ' Nothing is written while logActivity is False; InfoLabel is handed to the log writer
            ' along with the text.
            If logActivity Then LogEventManagement.WriteTheLog(theInformation, InfoLabel)
        Catch Exp As Exception
            ' The text that failed to log is kept in the error entry, so it is not lost.
            ErrorListMgnt.AddError("OptionsDlg- unable to log information: " & theInformation & "|" & Exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        UpdateLanguageList
    ' Inputs:      default languages selection
    ' Returns:     none
    ' Description: Set languages list options.
    '---------------------------------------------------------------------------
    Public Sub UpdateLanguageList(Optional ByVal selectDefault As Boolean = False)
        ' Rebuilds the language list from LanguageMgnt.currentLanguage.GetCountries. It then
        ' selects the current country, or re-selects the item that was selected before the
        ' rebuild.
        Try
            ' Stays 0 when no country matches currentCountry, so the first entry is chosen in that
            ' case.
            Dim indexDisplayLanguage As Integer = 0

            logIt("Updating language list configuration...")

            ' Tag is reset first so that a selection from an earlier rebuild cannot be restored
            ' when nothing is selected now.
            ListLanguage.Tag = ""
            ' The selected text is saved in Tag before Items.Clear removes it, so the same entry
            ' can be found again after the refill.
            If (ListLanguage.Items.Count > 0) AndAlso (Not ListLanguage.SelectedItem Is Nothing) Then ListLanguage.Tag = ListLanguage.SelectedItem.ToString()

            ' The list stays disabled until at least one country is added. If currentLanguage is
            ' Nothing, the method exits leaving the list empty and disabled.
            ListLanguage.Enabled = False
            ListLanguage.SelectedItem = Nothing
            ListLanguage.Items.Clear()

            ' Exiting here skips the fallback selection as well, so no item is selected.
            If LanguageMgnt.currentLanguage Is Nothing Then Exit Sub

            ' Add country and check number.
            For Each country As String In LanguageMgnt.currentLanguage.GetCountries()
                ' Only the first "]|[" field of each entry is shown and compared; an entry "A]|[B"
                ' becomes the item "A".
                Dim information() As String = Split(country, "]|[")
                ' Items.Add returns the new item's position, which is kept as the default index
                ' when that country is current.
                Dim index As Integer = ListLanguage.Items.Add(information(0))

                ' Is current language ?
                If LanguageMgnt.currentLanguage.currentCountry = information(0) Then
                    ' If several entries match, the last one wins, because the loop does not stop
                    ' at a match.
                    indexDisplayLanguage = index
                End If
            Next

            ' Set previous language if required.
            If ListLanguage.Items.Count > 0 Then
                ' After the selection step, the first entry is used when nothing ended up
                ' selected, for example when the saved text no longer exists.
                ListLanguage.Enabled = True

                ' The constructor passes True, so the dialog opens on the current country; a later
                ' rebuild without the flag restores the previous choice instead.
                If selectDefault Then

                    ' Display language
                    ListLanguage.SelectedIndex = indexDisplayLanguage
                ElseIf Len(ListLanguage.Tag.ToString()) >= 0 Then
                    ' Items are compared by their text with the saved Tag text, and the first
                    ' match is selected.
                    For Each item In ListLanguage.Items
                        If item.ToString() = ListLanguage.Tag.ToString() Then
                            ListLanguage.SelectedItem = item
                            Exit For
                        End If
                    Next
                End If
                ' Set a default language if needed.
                If ListLanguage.SelectedItem Is Nothing Then ListLanguage.SelectedIndex = 0
            End If

        Catch Exp As Exception
            ' Only recorded; the list may be left disabled or partly filled.
            ErrorListMgnt.AddError("OptionsDlg- unable to set default language list." & "|" & Exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        SetLocalMessage
    ' Inputs:      update messages flag
    ' Returns:     none
    ' Description: Set dialog component in appropriate language
    '---------------------------------------------------------------------------
    Private Function SetLocalMessage(Optional ByVal updateMsg As Boolean = False) As Boolean
        ' Stays False on every early exit and on exceptions, and becomes True only once both
        ' languages are registered.
        SetLocalMessage = False

        Try
            ' Names the language block that the messages below are registered under; it is
            ' reassigned to "English" for the second block.
            Dim defaultLanguage As String = "France"

            ' An empty theFormName falls back to the form's Name. The same key is later used by
            ' GetFormMessage in the tray checkbox handler.
            If Len(theFormName) <= 0 Then theFormName = Me.Name

            ' Set message in all language. If already loaded, they won't be filled from database since it may wrong some useful information
            ' (like text box list or other options...)
            If LanguageMgnt.currentLanguage Is Nothing Then
                ' Without a language manager no texts can be registered, so the method logs and
                ' returns False.
                ErrorListMgnt.AddError("OptionsDlg- unable to set default labels of Preferences GUI." & "|" & theFormName)
                ' Leaves the result at False.
                Exit Function
            End If

            ' Default language
            LanguageMgnt.currentLanguage.SetFormTitle(theFormName, "Contact Manager", defaultLanguage, , updateMsg)
            ' Message ids 3 and 5 to 9 are registered for each language, so a lookup by id finds
            ' text in either one. Id 3 is the text shown when the tray option changes.
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 3, "Cette action sera prise en compte au prochain lancement du logiciel.", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 5, "Chargement des Labels par défaut...", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 6, "Enregistrement des Labels dans la base... Merci de patienter :-)", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 7, "Chargement de l'accès à la liste des Languages...", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 8, "Ouverture de la dernière base connue : ", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 9, "Vérification d'une nouvelle version logicielle...", defaultLanguage, , updateMsg)

            ' English language
            defaultLanguage = "English"

            ' The English block uses the same title and ids as the French block, so both languages
            ' cover the same keys.
            LanguageMgnt.currentLanguage.SetFormTitle(theFormName, "Contact Manager", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 3, "It will be active on next software launch.", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 5, "Setting default application Labels...", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 6, "Writing Labels database... Please wait :-)", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 7, "Setting Languages list...", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 8, "Asking to access to last password database: ", defaultLanguage, , updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 9, "Checking new software release...", defaultLanguage, , updateMsg)

            ' Reached only when both blocks were registered without an exception.
            SetLocalMessage = True
        Catch Exp As Exception
            ErrorListMgnt.AddError("OptionsDlg- unable to set messages window." & "|" & Exp.Message)
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Name:        AddressBookOptions_Activated
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: load global preferences
    '---------------------------------------------------------------------------
    Private Sub AddressBookOptions_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Runs on every activation, not just the first, so global options changed elsewhere show
        ' up whenever the dialog regains focus.
        Try
            ' Paired with NotBusy in the Finally, so the busy state is cleared on both success and
            ' error.
            BusyMgnt.Busy(StatusInfoLabel, "Options...")
            ' Stops CheckOpenLastAddressBook_CheckedChanged from saving the value that is only
            ' being loaded here.
            isLoading = True

            ' The checkbox's current state is passed as the second argument, as in the other
            ' preference reads in this file. The "Global" section matches the one used when the
            ' value is saved.
            CheckOpenLastAddressBook.Checked = PreferencesMgnt.GetPreferences("AutomaticOpenLastDatabase", CheckOpenLastAddressBook.Checked, "Global")
            ' This replaces the constructor's traceActivity value, so from the first activation
            ' on, logging follows the stored "Log" preference.
            logActivity = PreferencesMgnt.GetPreferences("Log", logActivity, "Global")
            ' The trace checkbox shows the flag that logIt now uses.
            CheckSetTraceActivate.Checked = logActivity

            ' Cleared first so the box is checked only when the condition below holds.
            CheckSetBrowser.Checked = False

            ' The raw preference is kept in Tag, so the box's state depends on this value.
            CheckSetBrowser.Tag = PreferencesMgnt.GetPreferences("DefaultBrowser")
            ' The box is checked only when the preference is present and has zero length; a
            ' Nothing value leaves it unchecked.
            If (Not CheckSetBrowser.Tag Is Nothing) AndAlso (Len(CheckSetBrowser.Tag.ToString()) <= 0) Then
                ' Set while isLoading is True.
                CheckSetBrowser.Checked = True
            End If

            ' Unlike the two reads above, this one passes no section name.
            CheckSetProgramRelease.Checked = PreferencesMgnt.GetPreferences("AutomaticLastCheckRelease", CheckSetProgramRelease.Checked)

            ' Setting table colors.
            ButtonSelectBackgroundColor.BackColor = AddressBookGeneric.GetBackgroundColor()
            ' The colour buttons display each table colour as their own background, so the user
            ' sees the current value.
            ButtonSelectTableLineColor1.BackColor = AddressBookGeneric.GetTableColor1()
            ButtonSelectTableLineColor2.BackColor = AddressBookGeneric.GetTableColor2()
            ButtonSelectTablePrivateColor.BackColor = AddressBookGeneric.GetTablePrivateColor()
            ButtonSelectTableRemindColor.BackColor = AddressBookGeneric.GetTableRemindColor()
            ButtonSelectTableRemindPrivateColor.BackColor = AddressBookGeneric.GetTableRemindPrivateColor()
            ButtonSelectTableTextColor.BackColor = AddressBookGeneric.GetTableTextColor()

            ' The upper-case and display options are read with no section name and keep the
            ' current state as the second argument.
            CheckDisplayLastnameUpper.Checked = PreferencesMgnt.GetPreferences("Lastname", CheckDisplayLastnameUpper.Checked)
            CheckDisplayFirstnameUpper.Checked = PreferencesMgnt.GetPreferences("Firstname", CheckDisplayFirstnameUpper.Checked)
            CheckDisplaySplashScreen.Checked = PreferencesMgnt.GetPreferences("SplashScreen", CheckDisplaySplashScreen.Checked)
            CheckDisplaySplitZone.Checked = PreferencesMgnt.GetPreferences("Splitter", CheckDisplaySplitZone.Checked)

            ' Set error and warning list status.
            If Not ErrorListMgnt.theErrorList Is Nothing Then StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- focusing program window operation failed.|" & exp.Message)
        Finally
            ' Cleared in Finally, so later user changes are saved even if loading failed partway.
            isLoading = False
            ' Always releases the busy state set at the start of the handler.
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        AddressBookOptions_FormClosing
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: close options dialog.
    '---------------------------------------------------------------------------
    Private Sub AddressBookOptions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only logs the request; the close is not cancelled or changed.
        Try
            ' Written only when logging is on.
            logIt("Asking to close CAM configuration window...")
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- closing window operation failed.|" & exp.Message, True)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        AddressBookOptions_KeyUp
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: reload labels on language key press
    '---------------------------------------------------------------------------
    Private Sub AddressBookOptions_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        ' Reloading labels is left entirely to LanguageMgnt.CheckDisplayLanguageKeyPress, which
        ' receives the form, its components, the key event and addTitleInfo.
        Try
            ' A False result is only logged.
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, addTitleInfo) Then
                logIt("Unable to reload Windows' Labels: " & Me.Name)
            End If
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- opening language window operation failed.|" & exp.Message)
        Finally
            ' Clears the busy state in every case, even though this handler never sets it.
            BusyMgnt.NotBusy()
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        AddressBookOptions_Load
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: load preferences
    '---------------------------------------------------------------------------
    Private Sub AddressBookOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fills the remaining option controls from preferences when the form loads; isLoading
        ' stays True for the whole fill.
        Try
            ' Set before any control value changes, so the CheckedChanged handlers do not save
            ' values during the load.
            isLoading = True
            ' Paired with NotBusy in the Finally block.
            BusyMgnt.Busy("Contact Manager configuration...")

            ' Shown whatever the licence or displayAll settings are.
            CheckTrayAddressBookAccess.Visible = True

            ' Display information according to licence
            If Not LicenceKeyManagement.currentLicence Is Nothing Then GroupNetwork.Visible = LicenceKeyManagement.currentLicence.IsEnterprise

            ' With no web server running, HTTP configuration is disabled and image 1 of
            ' ImageListNetwork is shown.
            If HttpServerMod.WebServer Is Nothing Then
                ButtonConfHTTP.Enabled = False
                ' Only this branch changes the image; otherwise the designer image stays.
                PictureNetwork.Image = ImageListNetwork.Images(1)
            End If

            ' Set top recent file.
            FileMenuRecentFile1.Text = PreferencesMgnt.GetPreferences("LastDatabase")
            ' The top slot is read from "LastDatabase" but cleared under "File1" in "RecentFiles".
            ' It must name an existing directory, not a file, or it is blanked.
            If Not System.IO.Directory.Exists(FileMenuRecentFile1.Text) Then
                FileMenuRecentFile1.Text = Nothing
                ' Clears the stored entry as well, so an invalid path is dropped from the
                ' preferences and not just hidden.
                PreferencesMgnt.SetPreferences("File" & 1, Nothing, "RecentFiles")
            Else
                ' The tooltip shows the full path, which the entry may be too narrow to display.
                ToolTipLanguage.SetToolTip(FileMenuRecentFile1, FileMenuRecentFile1.Text)
            End If

            ' Set middle recent file.
            FileMenuRecentFile2.Text = PreferencesMgnt.GetPreferences("File" & 2, Nothing, "RecentFiles")
            ' A valid second path moves up when the top slot is empty. For example, if
            ' LastDatabase is missing and File2 names an existing folder, slot 1 shows that
            ' folder, File2 is cleared and File1 stores it.
            If System.IO.Directory.Exists(FileMenuRecentFile2.Text) Then
                ' Empty here means the top path failed the directory check above.
                If Len(FileMenuRecentFile1.Text) <= 0 Then
                    FileMenuRecentFile1.Text = FileMenuRecentFile2.Text
                    FileMenuRecentFile2.Text = Nothing

                    ' Reset configuration.
                    PreferencesMgnt.SetPreferences("File" & 2, Nothing, "RecentFiles")
                    ' Writes the moved path so the stored list matches what is shown.
                    PreferencesMgnt.SetPreferences("File" & 1, FileMenuRecentFile1.Text, "RecentFiles")
                    ToolTipLanguage.SetToolTip(FileMenuRecentFile1, FileMenuRecentFile1.Text)
                Else
                    ' The top slot is valid, so the second path keeps its own place and tooltip.
                    ToolTipLanguage.SetToolTip(FileMenuRecentFile2, FileMenuRecentFile2.Text)
                End If
            Else
                FileMenuRecentFile2.Text = Nothing
                ' A path that is not an existing directory is removed from the preferences.
                PreferencesMgnt.SetPreferences("File" & 2, Nothing, "RecentFiles")
            End If

            ' Set bottom recent file.
            FileMenuRecentFile3.Text = PreferencesMgnt.GetPreferences("File" & 3, Nothing, "RecentFiles")
            ' Slot 3 only moves up by one. If slots 1 and 2 are both invalid and slot 3 is valid,
            ' it lands in slot 2 and slot 1 stays empty, because slot 1 was already settled.
            If System.IO.Directory.Exists(FileMenuRecentFile3.Text) Then
                If Len(FileMenuRecentFile2.Text) <= 0 Then
                    FileMenuRecentFile2.Text = FileMenuRecentFile3.Text
                    FileMenuRecentFile3.Text = Nothing

                    ' Reset configuration.
                    PreferencesMgnt.SetPreferences("File" & 3, Nothing, "RecentFiles")
                    ' Keeps the stored File2 in step with the moved path.
                    PreferencesMgnt.SetPreferences("File" & 2, FileMenuRecentFile2.Text, "RecentFiles")
                    ToolTipLanguage.SetToolTip(FileMenuRecentFile2, FileMenuRecentFile2.Text)
                Else
                    ' Slot 2 is filled, so slot 3 keeps its own path.
                    ToolTipLanguage.SetToolTip(FileMenuRecentFile3, FileMenuRecentFile3.Text)
                End If
            Else
                FileMenuRecentFile3.Text = Nothing
                ' An invalid third path is removed from the preferences.
                PreferencesMgnt.SetPreferences("File" & 3, Nothing, "RecentFiles")
            End If

            ' Get XSL dir path.
            XslFolderText.Text = PreferencesMgnt.GetPreferences("XslFolder", FileSystemLib.CheckPath(Application.StartupPath) & "xsl", "xsl")

            ' Password database preferences settings.
            OptionDurationAutoClose.Value = PreferencesMgnt.GetPreferences("AutomaticCloseDuration", OptionDurationAutoClose.Value)
            ' The auto-close flag is read without a section, while the backup values below use the
            ' "Backup" section.
            CheckBoxDatabaseAutoClose.Checked = PreferencesMgnt.GetPreferences("AutomaticClose", CheckBoxDatabaseAutoClose.Checked)
            CheckSetBackup.Checked = PreferencesMgnt.GetPreferences("Backup", CheckSetBackup.Checked, "Backup")
            CheckAutoBackup.Checked = PreferencesMgnt.GetPreferences("BackupAuto", CheckAutoBackup.Checked, "Backup")
            OptionNumberAutoBackup.Value = PreferencesMgnt.GetPreferences("BackupMonthRotation", OptionNumberAutoBackup.Value, "Backup")
            CheckAutoBackupMonth.Checked = PreferencesMgnt.GetPreferences("BackupMonth", CheckAutoBackupMonth.Checked, "Backup")
            ' The default folder is built by appending "Backup" directly to theMainDir, so it is a
            ' subfolder only when theMainDir ends with a separator.
            BackupFolderText.Text = PreferencesMgnt.GetPreferences("BackupFolder", theMainDir & "Backup", "Backup")

            ' The Skype access checkbox can only be changed while Skype calling itself is checked.
            CheckSetSkypeApp.Checked = PreferencesMgnt.GetPreferences("SkypeCallModeAccess", CheckSetSkypeApp.Checked)
            CheckSetSkype.Checked = PreferencesMgnt.GetPreferences("SkypeCallMode", CheckSetSkype.Checked)
            ' Evaluated after both values are loaded, so it uses the stored Skype state.
            CheckSetSkypeApp.Enabled = CheckSetSkype.Checked

            ' Note: The three options (skype, web and phone) are exclusive.
            ' Setup in order skype, phone program than web phone.
            ' Skype option.
            CheckSetPhoneProgram.Enabled = Not CheckSetSkype.Checked
            ' The phone-program preference is only read when Skype is off; otherwise the checkbox
            ' keeps its designer state.
            If CheckSetPhoneProgram.Enabled Then CheckSetPhoneProgram.Checked = PreferencesMgnt.GetPreferences("Phone", CheckSetPhoneProgram.Checked)
            ' When phone-program mode is on, its path field and browse button are enabled and the
            ' other two modes are disabled, so only one mode can be set.
            If CheckSetPhoneProgram.Checked Then
                TextPhoneProgram.Enabled = True
                ButtonSelectPhoneProgram.Enabled = True

                ' Disable others options.
                CheckSetSkype.Enabled = False
                ' Web phone is also disabled here, and the web step below checks this mode again.
                CheckSetPhoneWeb.Enabled = False
            End If
            ' The path is read whether or not the mode is enabled, and the next line unchecks the
            ' mode when that path is not an existing file.
            TextPhoneProgram.Text = PreferencesMgnt.GetPreferences("PhoneProgram", TextPhoneProgram.Text)

            ' Check that phone has equal program access.
            If Not File.Exists(TextPhoneProgram.Text) Then CheckSetPhoneProgram.Checked = False

            ' Web phone program option.
            CheckSetPhoneWeb.Enabled = Not (CheckSetSkype.Checked Or CheckSetPhoneProgram.Checked)
            ' Web phone can only be read and enabled when neither Skype nor the phone program is
            ' checked, which makes it the lowest of the three options.
            If CheckSetPhoneWeb.Enabled Then CheckSetPhoneWeb.Checked = PreferencesMgnt.GetPreferences("PhoneWeb", CheckSetPhoneWeb.Checked)
            If CheckSetPhoneWeb.Checked Then
                ' The web address field is editable only in this mode.
                TextPhoneWeb.Enabled = True

                ' Disable others options.
                CheckSetSkype.Enabled = False
                ' Completes the exclusion from the web side.
                CheckSetPhoneProgram.Enabled = False
            End If
            ' Loaded in every case, so the field keeps its value even when the mode is disabled.
            TextPhoneWeb.Text = PreferencesMgnt.GetPreferences("PhoneProgramWeb", TextPhoneWeb.Text)
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- loading program window operation failed.|" & exp.Message)
        Finally
            ' Reset even after a failure, so the user's later edits are saved.
            isLoading = False
            ' Matches the Busy call at the top of Load.
            BusyMgnt.NotBusy()
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        ButtonAddressBook_Click
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: Select contact manager configuration tab.
    '---------------------------------------------------------------------------
    Private Sub ButtonAddressBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddressBook.Click
        ' Each tab button casts TabContactManager to TabControl and selects one page; an exception
        ' is only recorded.
        Try
            ' Select address book tab.
            CType(TabContactManager, TabControl).SelectedTab = TabPageAddressBook
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- selecting address book tab operation failed.|" & exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        ButtonOptions_Click
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: Select default configuration tab.
    '---------------------------------------------------------------------------
    Private Sub ButtonOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSettings.Click
        ' Shows the settings page.
        Try
            ' Select settings tab.
            CType(TabContactManager, TabControl).SelectedTab = TabPageSettings
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- selecting options tab operation failed.|" & exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        ButtonNetwork_Click
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: Select web services tab.
    '---------------------------------------------------------------------------
    Private Sub ButtonNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNetwork.Click
        ' Shows the network page. The button still works when GroupNetwork is hidden by the
        ' licence.
        Try
            ' Select WebServer tab.
            CType(TabContactManager, TabControl).SelectedTab = TabPageNetWork
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- selecting network tab operation failed.|" & exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        ButtonInfo_Click
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: Select help system tab.
    '---------------------------------------------------------------------------
    Private Sub ButtonInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInfo.Click
        ' Shows the help page.
        Try
            ' Select help information tab.
            CType(TabContactManager, TabControl).SelectedTab = TabPageInfo
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- selecting help tab operation failed.|" & exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        StatusInfoErrorButton_Click
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: Display error.
    '---------------------------------------------------------------------------
    Private Sub StatusInfoErrorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusInfoErrorButton.Click
        ' Without an error list the click does nothing.
        Try
            If Not ErrorListMgnt.theErrorList Is Nothing Then
                ' After the list is displayed, the button's enabled state is read again, so it can
                ' switch off once nothing is left to show.
                ErrorListMgnt.theErrorList.Display()
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- displaying status Error operation failed.|" & exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        CheckOpenLastAddressBook_CheckedChanged
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: save auto open last address book option
    '---------------------------------------------------------------------------
    Private Sub CheckOpenLastAddressBook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOpenLastAddressBook.CheckedChanged
        ' Saved immediately, with no separate apply step.
        Try
            ' Stored under the same key and "Global" section that Activated reads, so the value
            ' shown and the value saved stay the same.
            If Not isLoading Then PreferencesMgnt.SetPreferences("AutomaticOpenLastDatabase", CheckOpenLastAddressBook.Checked, "Global")
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- setting auto open last address book operation failed.|" & exp.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Name:        CheckTrayAddressBookAccess_CheckedChanged
    ' Inputs:      Sender object and his arguments
    ' Returns:     none
    ' Description: enabled icon tray access.
    '---------------------------------------------------------------------------
    Private Sub CheckTrayAddressBookAccess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckTrayAddressBookAccess.CheckedChanged
        ' The preference is saved as soon as the box changes, and the user is told it applies on
        ' the next launch.
        Try
            If Not isLoading Then
                ' The "IconNotification" key is written here but not read anywhere in this dialog.
                PreferencesMgnt.SetPreferences("IconNotification", CheckTrayAddressBookAccess.Checked, "Global")
                ' Shows the checkbox caption followed by message 3, which SetLocalMessage
                ' registered under theFormName in both languages.
                DialogMgnt.DialogMessage(CheckTrayAddressBookAccess.Text & ":" & vbCrLf & vbCrLf & LanguageMgnt.currentLanguage.GetFormMessage(theFormName, 3))
            End If
        Catch exp As Exception
            ' Display error to the user.
            ErrorListMgnt.AddError("OptionsDlg- setting icon tray program operation failed.|" & exp.Message)
        End Try
    End Sub

End Class
