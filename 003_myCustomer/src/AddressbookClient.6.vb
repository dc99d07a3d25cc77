#Region "Imports"
Imports System.Collections.Generic
Imports System.Data.SQLite
Imports System.ComponentModel
Imports LibraryGlobal
#End Region


Partial Public Class AddressBookClient
    Inherits System.Windows.Forms.Form

#Region "Private and Public members"

#End Region

#Region "Methods"

#Region "Network configuration"

    ''' <summary>
    ''' Check values on Remote properties admin tab
    ''' </summary>
    Private Sub CheckForSaveRemoteProperties()
        ' The button is enabled first and each failed check turns it off, so any single failure
        ' wins. A new check must only ever set False here, or it would undo an earlier failure.
        Try

            'Enable save
            ButtonNetworkConfSave.Enabled = True

            'Check there is at least a folder
            If Len(Trim(TextNetworkConfFolder.Text)) <= 0 Then
                ' A folder of only spaces counts as empty.
                ButtonNetworkConfSave.Enabled = False
            End If

            'Check new passwords
            If Trim(TextNetworkConfPasswordNew1.Text) <> Trim(TextNetworkConfPasswordNew2.Text) Then
                ' Both sides are trimmed before comparing, so "abc" and "abc " match, and two
                ' empty fields also match and allow a save that keeps the current password.
                ButtonNetworkConfSave.Enabled = False
            End If

            'Check port is numeric
            If Not IsNumeric(TextNetworkConfPort.Text) Then
                ' IsNumeric is False for an empty string, so a blank port also blocks saving.
                ButtonNetworkConfSave.Enabled = False
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- checking values before saving it operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' On editing of the network folder
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextNetworkConfFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextNetworkConfFolder.TextChanged
        ' Every field that the checks read re-runs them on each keystroke, so the save button
        ' always matches the current text.
        Try
            'Check values
            Call CheckForSaveRemoteProperties()

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- editing network folder operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' On editing of the old remote password
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextNetworkConfPasswordOld_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextNetworkConfPasswordOld.TextChanged
        ' The old password takes no part in the checks. The call only keeps the button state
        ' current like the other fields.
        Try
            'Check values
            Call CheckForSaveRemoteProperties()

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- editing old remote password operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' On editing of the new 1st remote password
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextNetworkConfPasswordNew1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextNetworkConfPasswordNew1.TextChanged
        Try
            'Check values
            Call CheckForSaveRemoteProperties()

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- editing new remote password operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' On editing of the new 2nd remote password
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextNetworkConfPasswordNew2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextNetworkConfPasswordNew2.TextChanged
        Try
            'Check values
            Call CheckForSaveRemoteProperties()

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- confirming new remote password operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' On editing of the remote port
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextNetworkConfPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextNetworkConfPort.TextChanged
        Try
            'Check values
            Call CheckForSaveRemoteProperties()

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- editing remote port operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' When change to autobackup
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckNetworkConfSetAutoBackup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckNetworkConfSetAutoBackup.CheckedChanged
        Try

            'Enable the number and the folder for autobackup
            NetworkConfNumberAutoBackup.Enabled = CheckNetworkConfSetAutoBackup.Checked
            ' The backup count and folder can be edited only while auto backup is checked.
            TextNetworkConfFolderBackup.Enabled = CheckNetworkConfSetAutoBackup.Checked

            'Set defaut value 3
            If CheckNetworkConfSetAutoBackup.Checked AndAlso NetworkConfNumberAutoBackup.Value <= 0 Then
                ' Setting the TrackBar value fires ValueChanged, so the label shows 3 at once. A
                ' value outside the TrackBar's Minimum and Maximum throws, and the Catch below
                ' logs it.
                NetworkConfNumberAutoBackup.Value = 3
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- setting auto backup operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Managing of the autobackup slider
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NetworkConfNumberAutoBackup_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles NetworkConfNumberAutoBackup.Scroll
    End Sub
    ''' <summary>
    ''' Sliding of automatic backup number
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NetworkConfNumberAutoBackup_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NetworkConfNumberAutoBackup.ValueChanged
        ' This handler and the auto backup CheckedChanged handler trigger each other. Dropping to
        ' 0 unchecks the box, which disables the slider. Checking the box raises a 0 to 3, which
        ' fires this handler again. The conditions stop the loop, because the box is unchecked
        ' only at 0 or below and the value is raised only while the box is checked.
        Try

            'Change number
            LabelNetworkConfAutoBackupValue.Text = NetworkConfNumberAutoBackup.Value.ToString

            'Disabled auto backup if 0
            If NetworkConfNumberAutoBackup.Value <= 0 Then CheckNetworkConfSetAutoBackup.Checked = False

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- updating backup number value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Get list of connected users on the client
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonNetworkUserList_Click(sender As Object, e As EventArgs) Handles ButtonNetworkUserList.Click
        Dim Result$
        ' Fetching the list takes two steps. The POST answer is not shown itself but is passed as
        ' the target of a GET, whose HTML fills the browser. Any answer holding "ERROR " is a
        ' failure. Because VB compares Nothing as an empty string, an empty answer also falls to
        ' the last branch.
        Try

            'Busy
            Call BusyMgnt.Busy(StatusInfoLabel, ToolTipLanguage.GetToolTip(ButtonNetworkUserList) & "...", False, Nothing)

            'Send a request for a user list
            Result = ServerPOSTrequest(TextServer.Text.Trim(), TextPort.Text.Trim(), "ADMIN]|[LISTLOGIN]|[", "ADMIN", TextNetworkConfPasswordOld.Text, Nothing)

            'Display error
            If InStr(Result, "ERROR ") > 0 Then
                Call ErrorListMgnt.AddError(Result, True, False, True, True, LogEventManagement.TypeOfLog.Errors)
            ElseIf Result <> Nothing Then
                ' The admin tool button is shown so the user can return to the properties tab from
                ' the browser view.
                BrowserResult.DocumentText = ServerGETrequest(TextServer.Text.Trim(), TextPort.Text.Trim(), Result, "ADMIN", TextNetworkConfPasswordOld.Text, Nothing)
                ' Visible until ToolMainCommandAdmin is clicked, which hides it again.
                ToolMainCommandAdmin.Visible = True
                Call DisplayTheBrower()
            Else
                Call ErrorListMgnt.AddError("Unable to display Html users list from remote server." & "|" & TextServer.Text & ":" & TextPort.Text, True, False, True, True, LogEventManagement.TypeOfLog.Errors)
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- getting connected user list operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        Finally
            'Message for error and alert
            If Not ErrorListMgnt.theErrorList Is Nothing Then StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            'Not busy
            Call BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub
    ''' <summary>
    ''' Get trace lists of the remote and display
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonNetworkLogs_Click(sender As Object, e As EventArgs) Handles ButtonNetworkLogs.Click
        Dim Result$
        Try

            'Busy
            Call BusyMgnt.Busy(StatusInfoLabel, ToolTipLanguage.GetToolTip(ButtonNetworkLogs) & "...", False, Nothing)

            'Send a request for a trace list
            Result = ServerPOSTrequest(TextServer.Text.Trim(), TextPort.Text.Trim(), "ADMIN]|[LISTTRACE]|[", "ADMIN", TextNetworkConfPasswordOld.Text, Nothing)

            'Display error
            If InStr(Result, "ERROR ") > 0 Then
                Call ErrorListMgnt.AddError(Result, True, False, True, True, LogEventManagement.TypeOfLog.Errors)
            ElseIf Result <> Nothing Then
                ' The GET uses the POST answer as its target, the same way as for the user list.
                BrowserResult.DocumentText = ServerGETrequest(TextServer.Text.Trim(), TextPort.Text.Trim(), Result, "ADMIN", TextNetworkConfPasswordOld.Text, Nothing)
                ToolMainCommandAdmin.Visible = True
                Call DisplayTheBrower()
            Else
                Call ErrorListMgnt.AddError("Unable to display logs list from remote server." & "|" & TextServer.Text & ":" & TextPort.Text, True, False, True, True, LogEventManagement.TypeOfLog.Errors)
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- getting logs list operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        Finally
            'Message for error and alert
            If Not ErrorListMgnt.theErrorList Is Nothing Then StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            'Not busy
            Call BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub
    ''' <summary>
    ''' Save the remote server information
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonNetworkConfSave_Click(sender As Object, e As EventArgs) Handles ButtonNetworkConfSave.Click
        Dim Result$
        ' The query is a string of "]|[" separated fields after "ADMIN". With folder "C:\AB", port
        ' "8080", backup on at 3 into "D:\bk", trace off and no web folder, it reads
        ' "ADMIN]|[FOLDER=C:\AB]|[PORT=8080]|[BACKUP=True]|[BACKUPVALUE=3]|[BACKUPFOLDER=D:\bk]|[TRACE=False]|[".
        ' BACKUP and TRACE are always sent. FOLDER and SERVICEFOLDER are left out when blank after
        ' trimming, PORT only when empty, and BACKUPVALUE and BACKUPFOLDER whenever auto backup is
        ' off.
        Try

            'Busy
            Call BusyMgnt.Busy(StatusInfoLabel, ToolTipLanguage.GetToolTip(ButtonNetworkConfSave) & "...", False, Nothing)

            'Save password to the header
            If OtherHeaders IsNot Nothing Then
                'Add encoded passwords
                If Len(TextNetworkConfPasswordOld.Text) > 0 Then OtherHeadersAdd("CAM-ACCESS", ContactServerMgnt.localCode(TextNetworkConfPasswordOld.Text, LogActivity))
                ' "CAM-ACCESS" & 1 gives the header name "CAM-ACCESS1", and the next line gives
                ' "CAM-ACCESS2". An empty password field adds no header at all. Nothing is added
                ' when OtherHeaders is Nothing.
                If Len(TextNetworkConfPasswordNew1.Text) > 0 Then OtherHeadersAdd("CAM-ACCESS" & 1, ContactServerMgnt.localCode(TextNetworkConfPasswordNew1.Text, LogActivity))
                If Len(TextNetworkConfPasswordNew2.Text) > 0 Then OtherHeadersAdd("CAM-ACCESS" & 2, ContactServerMgnt.localCode(TextNetworkConfPasswordNew2.Text, LogActivity))
            End If

            'Contact and submit query
            Result = ServerPOSTrequest(TextServer.Text.Trim(), TextPort.Text.Trim(), "ADMIN" _
                               & If(Len(Trim(TextNetworkConfFolder.Text)) > 0, "]|[FOLDER=" & Trim(TextNetworkConfFolder.Text), "") _
                               & If(Len(TextNetworkConfPort.Text) > 0, "]|[PORT=" & TextNetworkConfPort.Text, "") _
                               & "]|[BACKUP=" & CheckNetworkConfSetAutoBackup.Checked.ToString() _
                               & If(CheckNetworkConfSetAutoBackup.Checked, "]|[BACKUPVALUE=" & NetworkConfNumberAutoBackup.Value.ToString() _
                                    & "]|[BACKUPFOLDER=" & Trim(TextNetworkConfFolderBackup.Text), "") _
                               & "]|[TRACE=" & CheckNetworkConfSetTrace.Checked.ToString() _
                               & If(Len(Trim(TextNetworkWebFolder.Text)) > 0, "]|[SERVICEFOLDER=" & Trim(TextNetworkWebFolder.Text), "") _
                               & "]|[", "ADMIN",
                                   TextNetworkConfPasswordOld.Text, Nothing)



            'Display error
            If InStr(Result, "ERROR ") > 0 Then
                ' Only the "ERROR " marker counts as failure. Any other answer, empty included, is
                ' logged as a successful save.
                Call ErrorListMgnt.AddError(Result, True, False, True, True, LogEventManagement.TypeOfLog.Errors)
            Else
                'Successful
                Call LogIt("Successful remote configuration saving on: " & TextServer.Text & ":" & TextPort.Text)

                'Update password in
                If Len(TextNetworkConfPasswordNew1.Text) > 0 And Len(TextNetworkConfPasswordNew2.Text) > 0 Then
                    ' After a save the first new password becomes the old one, because every later
                    ' admin request sends TextNetworkConfPasswordOld. It must be copied before the
                    ' new fields are cleared. Clearing them fires their TextChanged handlers, and
                    ' two empty fields still pass the match check.
                    ButtonAdminServer.Tag = True
                    TextNetworkConfPasswordOld.Text = TextNetworkConfPasswordNew1.Text
                    TextNetworkConfPasswordNew1.Text = Nothing
                    TextNetworkConfPasswordNew2.Text = Nothing
                End If

                'Reset configuration
                If TextNetworkConfPort.Text <> TextPort.Text Or TextNetworkConfFolder.Tag.ToString() <> TextNetworkConfFolder.Text Then
                    'Re init the network DB
                    Call InitNewAccess()
                    'Load new values
                    TabNetworkDB.SelectedTab = TabPageNetworkAccess
                    ' The access tab port takes the new server port, so the list, log and save
                    ' requests, which all read TextPort, reach the server on its new port. This
                    ' only runs when the port or the folder differs from what the access tab and
                    ' the folder's Tag hold.
                    TextPort.Text = TextNetworkConfPort.Text
                End If
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- saving remote values operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        Finally
            'Message for error and alert
            If Not ErrorListMgnt.theErrorList Is Nothing Then StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            'Not busy
            Call BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub
    ''' <summary>
    ''' Go to Access tab
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolMainCommandAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMainCommandAccess.Click
        Try
            'Display access remote tab
            TabNetworkDB.SelectedTab = TabPageNetworkAccess
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- displaying access tab operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Go to remote dblist tab
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolMainCommandDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMainCommandDB.Click
        Try
            'Display remote DB list tab
            TabNetworkDB.SelectedTab = TabPageDBlist
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- displaying DB list tab operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Go to data tab
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolMainCommandData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMainCommandData.Click
        Try
            'Display content tab
            TabNetworkDB.SelectedTab = TabPageNetworkCategories
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- displaying DB content tab operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Go to data tab
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolMainCommandDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMainCommandDisplay.Click
        Try
            'Display data tab
            Call DisplayTheBrower()
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- displaying Data tab operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Go to admin tab
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolMainCommandAdmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMainCommandAdmin.Click
        Try
            'Display admin tab
            TabNetworkDB.SelectedTab = TabPageNetworkProperties
            ' Hidden again once back on the admin tab. Only the user list and log handlers show
            ' it.
            ToolMainCommandAdmin.Visible = False
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- displaying Admin tab operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ' Fermer and Aide each in their own place on the bar under Mono too.
    Private Sub ToolMainCommand_Layout(sender As Object, e As LayoutEventArgs) Handles ToolMainCommand.Layout
        StackRightItems(ToolMainCommand)
    End Sub
    ''' <summary>
    ''' Go to web page help
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        ' ButtonHelp.Tag holds the base help address. Without it the button is disabled, so later
        ' clicks cannot reach OpenWithDefaultHandler with no target.
        Try
            'Exit with someting wrong
            If ButtonHelp.Tag Is Nothing Then
                ButtonHelp.Enabled = False
                Exit Sub
            End If

            'Display web page
            If TabNetworkDB.SelectedTab.Name = TabPageNetworkProperties.Name Then
                ' The anchor follows the current tab: "#server" on the properties tab and
                ' "#client" on any other tab. OpenWithDefaultHandler opens the address in the default
                ' browser.
                AppMgnt.OpenWithDefaultHandler(ButtonHelp.Tag.ToString() & "#server")

            Else
                AppMgnt.OpenWithDefaultHandler(ButtonHelp.Tag.ToString() & "#client")
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- launching web page on network help operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Leave admin network DB
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolMainCommandExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMainCommandExit.Click
        Try
            'Close
            Call Close()
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- closing window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Get last errors or messages
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click
        Try

            ' When no error list exists, the click does nothing and the button state is left as it
            ' is.
            If Not ErrorListMgnt.theErrorList Is Nothing Then
                'Display
                Call ErrorListMgnt.theErrorList.Display()

                'State
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- displaying status Error operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Manage server list ... add new server
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StatusInfoOptionServerList_Click(sender As Object, e As EventArgs) Handles StatusInfoOptionServerList.Click
        Dim result As Integer = 0
        Dim I As Integer = 0
        Try

            'Get current collection
            Dim theOldCollect As New Collection
            For I = 0 To ListServer.Items.Count() - 1
                ' The Collection key is the plain server text, and duplicates in the list box are
                ' skipped. The stored value adds "]#[" and True, so "srv1" is stored as
                ' "srv1]#[True".
                If Not theOldCollect.Contains(ListServer.Items(I).ToString()) Then Call theOldCollect.Add(ListServer.Items(I).ToString() & "]#[" & True, ListServer.Items(I).ToString())
            Next

            'If new web page not in collection ... add it before showing it into the treeview
            If Not theOldCollect.Contains(TextServer.Text) And Len(TextServer.Text) > 0 Then
                ' The server typed in the box joins the list only when it is not empty and not
                ' already a key.
                Call theOldCollect.Add(TextServer.Text & "]#[" & True, TextServer.Text)
            End If

            'Return to see if the user select a web page
            result = DialogMgnt.DialogCheckList(theOldCollect, Nothing, TabPageNetworkAccess.Text, False, False, True, True, Nothing, TextServer.Text, Nothing)

            'Set the selected page
            If result <> -1 Then
                'Set all list and ...
                ListServer.Items.Clear()
                ' A VB Collection counts from 1, unlike the list box above, which counts from 0.
                For I = 1 To theOldCollect.Count()
                    With ListServer
                        .Items.Add(theOldCollect.Item(I).ToString())
                        ' Each pass overwrites TextServer, so it ends holding the last item unless
                        ' the next line picks another one.
                        TextServer.Text = theOldCollect.Item(I).ToString()
                    End With
                Next
                ' The returned number is used as a 1-based position for Item.
                If result > 0 AndAlso result <= theOldCollect.Count() Then TextServer.Text = theOldCollect.Item(result).ToString()

                'Set the collection
                PreferencesMgnt.SetPreferences("HttpServerListStore", VbGUImgnt.GetCollFromListBox(ListServer), "HttpNetwork")
            End If
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- managing server list operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Auto load prefix
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StatusInfoOptionAutoLoad_Click(sender As Object, e As EventArgs) Handles StatusInfoOptionAutoLoad.Click
        ' The Checked state is flipped here and the new state is saved under HttpServerAuto in the
        ' HttpNetwork section.
        Try
            'Change
            StatusInfoOptionAutoLoad.Checked = Not StatusInfoOptionAutoLoad.Checked

            'Save it
            PreferencesMgnt.SetPreferences("HttpServerAuto", StatusInfoOptionAutoLoad.Checked, "HttpNetwork")
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- setting auto-load option operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Auto open prefix
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StatusInfoOptionAutoOpen_Click(sender As Object, e As EventArgs) Handles StatusInfoOptionAutoOpen.Click
        ' The selected remote database name is saved alongside the flag, or an empty string when
        ' nothing is selected. It is saved whether the option was turned on or off.
        Try
            'Change
            StatusInfoOptionAutoOpen.Checked = Not StatusInfoOptionAutoOpen.Checked

            'Save it
            PreferencesMgnt.SetPreferences("HttpServerOpen", StatusInfoOptionAutoOpen.Checked, "HttpNetwork")

            'Save
            PreferencesMgnt.SetPreferences("HttpServerOpenDB", If(ListViewRemoteDB.SelectedItems.Count > 0, ListViewRemoteDB.SelectedItems(0).Text, ""), "HttpNetwork")
        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- setting auto-open option operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' Display web page
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisplayTheBrower()
        Try
            'Display web tab
            TabNetworkDB.SelectedTab = TabPageNetworkDisplay
            ' Focus is asked for only when the browser can take it and does not already have it.
            If Not BrowserResult.Focused And BrowserResult.CanFocus Then Call BrowserResult.Focus()

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- focusing browser data operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub
    ''' <summary>
    ''' End of the get
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BrowserResult_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles BrowserResult.DocumentCompleted
        ' DocumentCompleted can fire once per frame, so a page with frames logs this line more
        ' than once.
        Try
            'Log
            Call LogIt("Ending of displayed network data.")

        Catch ex As Exception
            Call ErrorListMgnt.AddError("DBnetworkDlg- completing network data operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Errors)
        End Try
    End Sub

#End Region

#End Region

#Region "Private"
#Region "Windows Form Designer generated code"

#End Region
#End Region
End Class
