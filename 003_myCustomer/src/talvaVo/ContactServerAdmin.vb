' A Windows Forms dialog for administering the contact server. It picks the server's data folder,
' lists the address books found in that folder's subfolders, and adds, edits or deletes them. It
' also sets the tracing, language, HTTP and backup options. The data folder shown in
' LabelDirectoryData is written to the "Global" preferences only on OK, while the tracing,
' language and backup options are saved as soon as each control changes. The grid is rebuilt by
' ToolDbRefreshList_Click, which Load, delete and the properties flow all call, and each row's Tag
' carries the book folder that the row buttons act on. Every event handler catches its own
' exceptions and records them through ErrorListMgnt.
Imports myCustomer
Imports LibraryGlobal
Imports LibraryGlobal.LanguageMgnt
Imports LibraryHTTP.HttpServerMod


Namespace Global.talvaVo
Public Class ContactServerAdmin

	''' <summary>
	''' Error messages in this class use a hard-coded "ServerAdminDlg-" prefix rather than this
	''' constant, so changing it only changes the label of entries written by logIt.
	''' </summary>
	Private Const InfoLabel As String = "ServerAdminDlg" ' Label to be used for Error Description Activity

	''' <summary>
	''' Starts False and is set from the constructor's traceActivity and from the trace checkbox.
	''' DisplayDbProperties also hands it to each AddressBookManager it creates, so the book dialog
	''' traces only when this one does.
	''' </summary>
	Private _logActivity As Boolean = False
	Private Property logActivity() As Boolean
		Get
			Return _logActivity
		End Get

		Set(ByVal value As Boolean)
			_logActivity = value
		End Set
	End Property

	''' <summary>
	''' Writes only while logActivity is True. A failure to log is turned into an error-list entry
	''' instead of being thrown, so handlers can call it inside their own Try blocks without extra
	''' handling.
	''' </summary>
	Private Sub logIt(ByVal theInformation As String)
		Try
			If logActivity Then
				LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
			End If
		Catch ex As Exception
			' As in every AddError call here, the text before "|" says what was being done and the
			' exception message follows it.
			ErrorListMgnt.AddError("ServerAdminDlg- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Servers Application's form creator.
	' ====================================================================
	Public Sub New(Optional ByVal traceActivity As Boolean = False, Optional ByVal forceLabels As Boolean = False)
		' This call is required by the Windows Form Designer.
		Try
			InitializeComponent()

			' Set local log settings
			logActivity = traceActivity

			' Set the known window labels
			If forceLabels Then
				' With forceLabels, the labels are first loaded from the form itself through
				' GetObjectForm; ReadLabelWindow then applies labels in both cases. A failure of
				' either is only logged, so the dialog still opens with its designer texts.
				logIt("Force loading Labels from Form: " & Me.Name)
				If Not LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) Then
					logIt("Unable to force current Form's labels loading: " & Me.Name)
				End If
			End If
			If Not LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) Then
				logIt("Unable to read labels' List dialog")
			End If

		Catch ex As Exception
			' Any exception is recorded and the constructor returns normally, so the caller still
			' receives a form object even if set-up stopped partway.
			ErrorListMgnt.AddError("ServerAdminDlg- allocating window dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Activating Window's form action.
	' ====================================================================
	Private Sub ContactServerAdmin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		' Runs each time the window regains focus, so errors added to the shared error list while
		' another window was active are reflected on this dialog's error button.
		Try
			If ErrorListMgnt.theErrorList IsNot Nothing Then
				Me.StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- focusing program window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		Finally
			' Placed in Finally so the not-busy call happens whether or not the refresh threw.
			BusyMgnt.NotBusy(False, False)
		End Try
	End Sub

	' ====================================================================
	' Closing the current window's form action.
	' ====================================================================
	Private Sub ContactServerAdmin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Try
			' Runs on every way of closing (OK, Cancel or the window box), so the size saved here
			' is the one LoadFormSizePrefs restores at the next Load.
			PreferencesMgnt.SaveFormSizePrefs(Me)

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- closing window operation failed: |" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Opening Language database dialog
	' ====================================================================
	Private Sub ContactServerAdmin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
		Try
			' Every key release is handed to CheckDisplayLanguageKeyPress, which decides itself
			' whether the key applies; a False result is only logged.
			If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) Then
				logIt("Unable to reload Windows' Labels: " & Me.Name)
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- opening language window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		Finally
			BusyMgnt.NotBusy(False, False)
		End Try
	End Sub

	' ====================================================================
	' Loading main's form action.
	' ====================================================================
	Private Sub ContactServerAdmin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			' The size is restored first. The data folder then comes from "Directory" in the
			' "Global" section, falling back to the label's designer text when unset, and the grid
			' is filled by calling the refresh handler directly.
			PreferencesMgnt.LoadFormSizePrefs(Me)
			' The server's data folder and the address books in it.
			LabelDirectoryData.Text = PreferencesMgnt.GetPreferences("Directory", LabelDirectoryData.Text, "Global")
			ToolDbRefreshList_Click(sender, e)

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- loading window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		Finally
			' Set in Finally so the error button reflects any error that the loading itself just
			' added.
			If ErrorListMgnt.theErrorList IsNot Nothing Then
				StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
			End If
		End Try
	End Sub

	' ====================================================================
	' Opening help page's on dialog.
	' ====================================================================
	Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
		Try
			' Without a Tag there is nothing to open, so the button disables itself. The Tag text
			' is passed as is to OpenWithDefaultHandler.
			If ButtonHelp.Tag Is Nothing Then
				ButtonHelp.Enabled = False
			Else
				AppMgnt.OpenWithDefaultHandler(ButtonHelp.Tag.ToString)
			End If
		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- accessing to help window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Validating the dialog: the data folder is the one value not saved as it changes.
	' ====================================================================
	Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
		Try
			' The server reads it at its next start.
			If IO.Directory.Exists(LabelDirectoryData.Text) Then
				' The folder is stored in CheckPath form, the same form ToolDbRefreshList_Click
				' compares against when it marks books as served. A folder that no longer exists
				' is silently not saved.
				PreferencesMgnt.SetPreferences("Directory", FileSystemLib.CheckPath(LabelDirectoryData.Text), "Global")
			End If
			' The result is set even when nothing was saved; for a dialog shown modally, setting
			' DialogResult is what closes it.
			Me.DialogResult = System.Windows.Forms.DialogResult.OK

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- validating window dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Closing the dialog without saving the data folder.
	' ====================================================================
	Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
		Try
			' Closing still passes through FormClosing, so the window size is saved, but a folder
			' picked since opening is discarded because only OK writes it.
			Me.Close()

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- closing window dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Listing the address books of the data folder: the server serves them when the folder is
	' the one saved in the preferences. Counts are readable in a book without password.
	' ====================================================================
	Private Sub ToolDbRefreshList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolDbRefreshList.Click
		Try
			' The grid is cleared first so repeated refreshes never duplicate rows; if the data
			' folder is missing, the grid stays empty.
			DataGridDbList.Rows.Clear()
			If Not IO.Directory.Exists(LabelDirectoryData.Text) Then Exit Sub
			' Both sides go through CheckPath so spelling differences in the stored path do not
			' break the match. The flag is computed once, so every row shows the same served
			' value: all True when the shown folder is the saved one, otherwise all False.
			Dim isServed As Boolean = (FileSystemLib.CheckPath(LabelDirectoryData.Text) = FileSystemLib.CheckPath(PreferencesMgnt.GetPreferences("Directory", Nothing, "Global")))
			For Each theFolder As String In IO.Directory.GetDirectories(LabelDirectoryData.Text)
				' The file name is appended directly to the CheckPath result, the same way
				' DisplayDbProperties builds it. For example, subfolders A (holding
				' AddressBook.xml) and B (without it) give a single row named "A".
				Dim theBook As String = FileSystemLib.CheckPath(theFolder) & "AddressBook.xml"
				If Not IO.File.Exists(theBook) Then Continue For
				' Rows.Add returns the new row's index; its first two cells receive the
				' subfolder's last name and the served flag.
				Dim theRow As DataGridViewRow = DataGridDbList.Rows(DataGridDbList.Rows.Add(IO.Path.GetFileName(theFolder), isServed))
				' The Tag keeps the full folder path that the delete and properties buttons read
				' from the current row.
				theRow.Tag = FileSystemLib.CheckPath(theFolder)
				' Counts are filled only when the file passes IsXmlFile; otherwise the row shows
				' just the name and served flag.
				If XmlDataMgnt.IsXmlFile(theBook) Then
					Dim theXml As New Xml.XmlDocument
					theXml.Load(theBook)
					' Each count is the "count" attribute of the Contact, Company, Product or
					' Invoice node under /Root/AddressBook.
					theRow.Cells(DbContactCount.Index).Value = XmlDataMgnt.GetAttribute(theXml.SelectSingleNode("/Root/AddressBook/Contact"), "count")
					theRow.Cells(DbCompanyCount.Index).Value = XmlDataMgnt.GetAttribute(theXml.SelectSingleNode("/Root/AddressBook/Company"), "count")
					theRow.Cells(DbProductCount.Index).Value = XmlDataMgnt.GetAttribute(theXml.SelectSingleNode("/Root/AddressBook/Product"), "count")
					theRow.Cells(DbInvoiceCount.Index).Value = XmlDataMgnt.GetAttribute(theXml.SelectSingleNode("/Root/AddressBook/Invoice"), "count")
				End If
			Next

		Catch ex As Exception
			' An exception here leaves the loop, so subfolders after the one that failed are not
			' listed until the next refresh.
			ErrorListMgnt.AddError("ServerAdminDlg- listing address books operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Adding an address book: a chosen folder without one gets a new book, named in its
	' properties dialog.
	' ====================================================================
	Private Sub ButtonDbAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDbAdd.Click
		Try
			' The folder dialog is titled with the button's tooltip and starts at the current data
			' folder. An empty result means nothing was chosen, and a folder that already holds a
			' book opens that book instead of a new one.
			Dim folderString As String = DialogMgnt.DialogFolderSelect(ButtonDbAdd.ToolTipText, Environment.SpecialFolder.Desktop, LabelDirectoryData.Text, True, False)
			If Len(folderString) > 0 Then DisplayDbProperties(FileSystemLib.CheckPath(folderString))

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- adding address book operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Deleting the selected address book's folder, once confirmed.
	' ====================================================================
	Private Sub ButtonDbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDbDelete.Click
		Try
			' Without a current row, or with a row that has no folder in its Tag, there is nothing
			' to delete.
			If DataGridDbList.CurrentRow Is Nothing OrElse DataGridDbList.CurrentRow.Tag Is Nothing Then Exit Sub
			Dim theFolder As String = DataGridDbList.CurrentRow.Tag.ToString
			' The confirmation shows the full folder path, because the whole folder is removed,
			' not only the book file.
			If DialogMgnt.DialogYesNo(ButtonDbDelete.ToolTipText & " ?" & vbCrLf & vbCrLf & theFolder, Me.Text) = MsgBoxResult.Yes Then
				' The delete is recursive, so every file in the book's folder goes, and the list
				' is then rebuilt to drop the row.
				IO.Directory.Delete(theFolder, True)
				ToolDbRefreshList_Click(sender, e)
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- deleting address book operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Displaying the selected address book's properties.
	' ====================================================================
	Private Sub ButtonDbProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDbProperties.Click
		Try
			' Same guard as delete: the Tag is the only source of the folder path.
			If DataGridDbList.CurrentRow Is Nothing OrElse DataGridDbList.CurrentRow.Tag Is Nothing Then Exit Sub
			DisplayDbProperties(DataGridDbList.CurrentRow.Tag.ToString)

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- displaying address book properties operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' Opens the address book of a folder (a new one when it has none), shows its properties
	' dialog, which saves it on OK, then lists the books again.
	Private Sub DisplayDbProperties(ByVal theFolder As String)
		' Whether the book is new is decided from the file before the manager is pointed at the
		' folder, and that answer is passed to Display.
		Dim isNew As Boolean = Not IO.File.Exists(theFolder & "AddressBook.xml")
		Dim theAddressBook As New AddressBookManager(Nothing, 0, False, logActivity)
		' The properties dialog is shown only when SetDatabaseDirectory accepts the folder;
		' otherwise the method just refreshes the list.
		If theAddressBook.SetDatabaseDirectory(theFolder, Nothing, Nothing, Nothing, False, True, True, False) Then
			theAddressBook.Display(isNew)
		End If
		' The list is rebuilt in every case so new books, edited counts or a refused folder show
		' correctly; the handler does not use its arguments, so Nothing is passed.
		ToolDbRefreshList_Click(Nothing, Nothing)
	End Sub

	' ====================================================================
	' Click on error information button.
	' ====================================================================
	Private Sub StatusInfoErrorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusInfoErrorButton.Click
		Try
			If ErrorListMgnt.theErrorList IsNot Nothing Then
				' After the error list is shown, the button state is read again, so it disables
				' itself once the list no longer reports errors.
				ErrorListMgnt.theErrorList.Display()
				StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- displaying status Error operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Select a different root folder for DB server - Selecting a Folder in Dialog Box 
	' ====================================================================
	Private Sub ButtonSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFolder.Click
		Try
			' The dialog starts from the current data folder. Only the label changes here; the
			' grid is not refreshed and the preference is written only by OK.
			Dim folderString As String = DialogMgnt.DialogFolderSelect(LabelDirectoryData.Text, Environment.SpecialFolder.Desktop, Nothing, True, False)

			If Len(folderString) > 0 Then
				LabelDirectoryData.Text = folderString
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- setting main DB directory operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Set HTTP port parameter for the META server communication
	' ====================================================================
	Private Sub ButtonConfHTTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConfHTTP.Click
		Try
			' WebServer is the shared HTTP server object; when it is not allocated, or its
			' configuration dialog reports failure, the event is only logged.
			If WebServer IsNot Nothing Then
				If Not WebServer.DisplayConfiguration() Then
					logIt("Unable to set HTTP configuration from Options dialog.")
				End If
			Else
				logIt("Unable to display HTTP configuration. Server is not allocated.")
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- opening HTTP configuration dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Display the log on File
	' ====================================================================
	Private Sub ButtonOpenTraceView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpenTraceView.Click
		Try
			' A False result from DisplayLog is only logged.
			If Not LogEventManagement.DisplayLog(True, Nothing) Then
				logIt("Unable to display correctly Logs View.")
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- display log status operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	Private Sub CheckSetTraceActivate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSetTraceActivate.CheckedChanged
		Try
			' The field is updated before StartOrStopLog, so logIt follows the checkbox at once.
			' The choice is saved under "Log" in "Global" immediately, without waiting for OK.
			logActivity = CheckSetTraceActivate.Checked

			LogEventManagement.StartOrStopLog(logActivity)
			PreferencesMgnt.SetPreferences("Log", logActivity, "Global")

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- setting trace activity operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	' ====================================================================
	' Open the Language dialog
	' ====================================================================
	Private Sub ButtonOpenLabelDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpenLabelDatabase.Click
		Try
			If currentLanguage IsNot Nothing Then
				' Display Language dialog
				currentLanguage.SetBusy(StatusInfoLabel, "Displaying Language database...")
				' SetBusy shows its text on StatusInfoLabel, and the Finally block clears the same
				' label. Only an OK result saves the new country and reloads this dialog's labels,
				' so the dialog switches language at once.
				If currentLanguage.Display(Nothing, True, True, Me.Name, True) = Windows.Forms.DialogResult.OK Then
					' If Language returned OK IsNot Nothing then Language selection has changed -> Update preferences to reflect the current selection
					PreferencesMgnt.SetPreferences("Language", LanguageMgnt.currentLanguage.currentCountry, "Global")

					' Reload Windows Label
					If Not LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) Then
						ErrorListMgnt.AddError("ServerAdminDlg- Unable to set labels' language." & "|" & currentLanguage.currentCountry, False, False, True, True, LogEventManagement.TypeOfLog.Error)
					End If
				End If
			End If
		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- opening language editor operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		Finally
			BusyMgnt.NotBusy(StatusInfoLabel, False)
		End Try
	End Sub

	Private Sub CheckSetBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSetBackup.CheckedChanged
		Try
			' Backup options live in their own "Backup" section and are saved on each change.
			PreferencesMgnt.SetPreferences("Backup", CheckSetBackup.Checked, "Backup")

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- setting generic backup operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	Private Sub CheckAutoBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAutoBackup.CheckedChanged
		Try
			' When turned on with a count of 0 or less, the count is forced to 3. For example, 0
			' becomes 3, which raises ValueChanged and saves BackupMonthRotation as 3. When turned
			' off, the rotation is saved as 0 while the numeric control keeps its value.
			PreferencesMgnt.SetPreferences("BackupAuto", CheckAutoBackup.Checked, "Backup")
			If CheckAutoBackup.Checked Then
				If OptionNumberAutoBackup.Value <= 0 Then
					OptionNumberAutoBackup.Value = 3
				End If

				' Set value in preferences
				PreferencesMgnt.SetPreferences("BackupMonthRotation", OptionNumberAutoBackup.Value, "Backup")
			Else
				' Off auto backup option
				PreferencesMgnt.SetPreferences("BackupMonthRotation", 0, "Backup")
			End If

			' The flag is pushed into the language, preferences and log objects, each skipped when
			' not allocated, so their next saves follow it without a restart.
			If currentLanguage IsNot Nothing Then
				currentLanguage.backupBeforeSaving = CheckAutoBackup.Checked
			End If
			If PreferencesMgnt.theAppPrefs IsNot Nothing Then
				PreferencesMgnt.theAppPrefs.backupBeforeSaving = CheckAutoBackup.Checked
			End If
			If LogEventManagement.theAppLogs IsNot Nothing Then
				LogEventManagement.theAppLogs.backupBeforeSaving = CheckAutoBackup.Checked
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- setting auto backup operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	Private Sub OptionNumberAutoBackup_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionNumberAutoBackup.ValueChanged
		Try
			' If the count is lowered to 0 while auto backup is on, unchecking the box runs
			' CheckAutoBackup_CheckedChanged, which saves BackupAuto False and a rotation of 0.
			' The line below then saves 0 again.
			OptionAutoBackupValue.Text = OptionNumberAutoBackup.Value.ToString
			If OptionNumberAutoBackup.Value <= 0 Then
				CheckAutoBackup.Checked = False
			End If

			' Set value in preferences
			PreferencesMgnt.SetPreferences("BackupMonthRotation", OptionNumberAutoBackup.Value, "Backup")

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- updating backup number value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	Private Sub CheckAutoBackupMonth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAutoBackupMonth.CheckedChanged
		Try
			' Saved under "BackupMonth" in the "Backup" section on every change.
			PreferencesMgnt.SetPreferences("BackupMonth", CheckAutoBackupMonth.Checked, "Backup")

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- setting month backup operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub

	Private Sub ButtonBackupFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBackupFolder.Click
		Try
			' An empty result means no folder was chosen, and nothing changes. Otherwise the
			' folder is saved and pushed into the same three objects as the auto-backup flag, each
			' skipped when not allocated.
			Dim folderString As String = DialogMgnt.DialogFolderSelect(BackupFolderText.Text, Environment.SpecialFolder.Desktop, Nothing, True, False)

			If Len(folderString) > 0 Then
				BackupFolderText.Text = folderString
				PreferencesMgnt.SetPreferences("BackupFolder", BackupFolderText.Text, "Backup")
				If currentLanguage IsNot Nothing Then
					currentLanguage.backupFolderTarget = folderString
				End If
				If PreferencesMgnt.theAppPrefs IsNot Nothing Then
					PreferencesMgnt.theAppPrefs.backupFolderTarget = folderString
				End If
				If LogEventManagement.theAppLogs IsNot Nothing Then
					LogEventManagement.theAppLogs.backupFolderTarget = folderString
				End If
			End If

		Catch ex As Exception
			ErrorListMgnt.AddError("ServerAdminDlg- setting backup directory operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try
	End Sub
End Class
End Namespace
