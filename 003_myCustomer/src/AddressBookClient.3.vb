' Connects the address book window to a remote HTTP address-book server: it loads the stored host,
' port and host list, asks the server for its database list, and shows the remote administration
' settings. Load and the check-server button both go through InitNewAccess and then
' GetDBlistFromServer, which fills ListViewRemoteDB and enables the next tool stage on success;
' OpenRemoteDB then enables the data stage. Host, port, host list and the auto-load and auto-open
' choices persist through PreferencesMgnt under the "HttpNetwork" section. Each handler and helper
' hands exceptions to ErrorListMgnt instead of letting them escape, and Load, the admin button and
' the check button refresh the error button in their Finally.
Imports LibraryGlobal

Partial Public Class AddressBookClient
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets all remote state, then restores preferences using each control's current value as the
    ''' default, so a missing preference leaves the designer value in place. With auto-load on, it
    ''' fetches the database list at startup and, with auto-open on as well, opens the database
    ''' whose name was stored in the auto-open checkbox's Tag.
    ''' </summary>
    Private Sub AddressBookClient_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            InitNewAccess()

            TextServer.Text = PreferencesMgnt.GetPreferences("HttpServer", TextServer.Text.Trim, "HttpNetwork")
            TextPort.Text = PreferencesMgnt.GetPreferences("HttpServerPort", TextPort.Text.Trim, "HttpNetwork")

            VbGUImgnt.SetListBoxFromColl(ListServer, PreferencesMgnt.GetPreferencesColl("HttpServerListStore", "HttpNetwork"), TextServer.Text.Trim)

            StatusInfoOptionAutoLoad.Checked = PreferencesMgnt.GetPreferences("HttpServerAuto", StatusInfoOptionAutoLoad.Checked, "HttpNetwork")

            StatusInfoOptionAutoOpen.Checked = PreferencesMgnt.GetPreferences("HttpServerOpen", StatusInfoOptionAutoOpen.Checked, "HttpNetwork")
            ' Tag can be Nothing on a fresh control; setting it to an empty string keeps the
            ' ToString default on the next line from throwing.
            If StatusInfoOptionAutoOpen.Tag Is Nothing Then StatusInfoOptionAutoOpen.Tag = ""
            StatusInfoOptionAutoOpen.Tag = PreferencesMgnt.GetPreferences("HttpServerOpenDB", StatusInfoOptionAutoOpen.Tag.ToString, "HttpNetwork")

            ' Importing is offered only while a local address book is open.
            ButtonImportRecord.Visible = (Not CurrentAddressBook Is Nothing)

            PreferencesMgnt.LoadFormSizePrefs(Me)

            If StatusInfoOptionAutoLoad.Checked Then

                ' Lets the window finish painting before the blocking server request below.
                Application.DoEvents()

                ' The list's page is shown (its list then selects) and the pages' tool buttons
                ' enabled as the server check and the double-click on a book do.
                ToolMainCommandDB.Enabled = GetDBlistFromServer(TextServer.Text, TextPort.Text)
                If ToolMainCommandDB.Enabled Then TabNetworkDB.SelectedTab = TabPageDBlist

                If StatusInfoOptionAutoOpen.Checked AndAlso Not StatusInfoOptionAutoOpen.Tag Is Nothing Then
                    ' The stored name is opened only if the freshly fetched remote list still
                    ' contains it.
                    If ListViewMgnt.IsExistItemString(ListViewRemoteDB, StatusInfoOptionAutoOpen.Tag.ToString, -1, True, False) Then

                        ToolMainCommandData.Enabled = OpenRemoteDB()
                        If ToolMainCommandData.Enabled Then

                            TabNetworkDB.SelectedTab = TabPageNetworkCategories

                        End If

                    Else
                        ' A stored database that the server no longer lists is forgotten, so later
                        ' startups do not try it again.
                        PreferencesMgnt.SetPreferences("HttpServerOpenDB", "", "HttpNetwork")
                    End If

                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- loading window operation failed.|" & ex.Message, False, False, True, True)
        Finally
            ' theErrorList is tested for Nothing because the Finally also runs when loading failed
            ' early; the error button is enabled exactly when the list's state flag is set.
            If Not ErrorListMgnt.theErrorList Is Nothing Then
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sends two requests: the first asks whether admin access needs a password and prompts for one
    ''' when the server refuses, and the second sends the encoded password and receives the server's
    ''' settings as "]|["-separated KEY=value fields that fill the properties page. StepInSub
    ''' records the stage reached, so the error message shows where a failure happened; a value
    ''' CBool cannot convert raises an exception that lands there. Every Exit Sub inside the Try
    ''' still runs the Finally, so the busy state is always cleared.
    ''' </summary>
    Private Sub ButtonAdminServer_Click(sender As Object, e As EventArgs) Handles ButtonAdminServer.Click

        Dim StepInSub As Integer = 0

        Try

            Dim answer As String
            Dim Parms() As String

            If Len(TextServer.Text) <= 0 Or Len(TextPort.Text) <= 0 Then Exit Sub

            BusyMgnt.Busy(StatusInfoLabel, ToolTipLanguage.GetToolTip(ButtonAdminServer))

            ' Clears the properties page so fields the server does not return keep no values from
            ' an earlier server.
            InitRemoteProperties()

            StepInSub = 10
            TextServer.Text = TextServer.Text.ToLower().Replace("https://", "").Replace("http://", "")

            answer = ServerPOSTrequest(TextServer.Text.Trim, TextPort.Text.Trim, "ADMIN]|[ACCESS_CHECK=]|[", "ADMIN", TextNetworkConfPasswordOld.Text)

            If Len(answer) > 0 Then

                StepInSub = 101

                ' Any reply containing "ERROR " counts as failure: it is logged and the admin
                ' button is disabled.
                If InStr(answer, "ERROR ") > 0 Then

                    ErrorListMgnt.AddError(answer, True, False, True, True)

                    ButtonAdminServer.Enabled = False

                    Exit Sub

                ElseIf InStr(answer, "]|[") > 0 Then

                    ' Only the first field of a multi-field reply is examined for the ACCESS flag.
                    answer = StringMgnt.StrBefore(answer, "]|[")

                End If

                If InStr(answer, "ACCESS=") > 0 Then

                    answer = StringMgnt.StrAfter(answer, "=")
                    ' An ACCESS= with no value counts as granted, so no password is asked.
                    If Len(Trim(answer)) <= 0 Then answer = "True"

                    If Not CBool(answer) Then

                        ' On refusal the user is prompted; cancelling or entering nothing ends the
                        ' operation before the second request.
                        TextNetworkConfPasswordOld.Text = DialogMgnt.DialogText(LanguageMgnt.GetMessage(73), Application.ProductName, , True, , True)

                        If Len(TextNetworkConfPasswordOld.Text) <= 0 Then Exit Sub

                        OtherHeadersAdd("CAM-ACCESS", ContactServerMgnt.localCode(TextNetworkConfPasswordOld.Text, LogActivity))

                    End If

                End If

            Else

                ' An empty reply to the access check disables the admin button and stops here.
                ButtonAdminServer.Enabled = False

                Exit Sub

            End If

            StepInSub = 20
            ' The password goes out encoded by ContactServerMgnt.localCode inside the ACCESS
            ' field, with the raw field text passed as the last argument.
            answer = ServerPOSTrequest(TextServer.Text.Trim, TextPort.Text.Trim, "ADMIN]|[ACCESS=" & ContactServerMgnt.localCode(TextNetworkConfPasswordOld.Text, LogActivity) & "]|[", "ADMIN", TextNetworkConfPasswordOld.Text)

            If InStr(answer, "ERROR ") > 0 Then

                ErrorListMgnt.AddError(answer, True, False, True, True)

                ButtonAdminServer.Enabled = False

                Exit Sub

            End If

            StepInSub = 30
            ' Fields are matched by substring, so each item is tested against the keys in this
            ' order and takes the first one that matches.
            Parms = Split(answer, "]|[")

            For Each item As String In Parms

                If InStr(item, "ACCESS_CHECK=") > 0 Then

                    StepInSub = 301
                    ' A True ACCESS_CHECK just continues; False reports message 57 and leaves
                    ' before the properties page is shown.
                    If CBool(StringMgnt.StrAfter(item, "ACCESS_CHECK=")) Then

                    Else

                        ErrorListMgnt.AddError(LanguageMgnt.GetMessage(57), True, False, True, True)

                        Exit Sub

                    End If

                ElseIf InStr(item, "ID=") > 0 Then

                    StepInSub = 302

                ElseIf InStr(item, "PORT=") > 0 Then

                    StepInSub = 303
                    TextNetworkConfPort.Text = StringMgnt.StrAfter(item, "PORT=")

                ElseIf InStr(item, "BACKUP=") > 0 Then

                    StepInSub = 304
                    CheckNetworkConfSetAutoBackup.Checked = CBool(StringMgnt.StrAfter(item, "BACKUP="))

                ElseIf InStr(item, "BACKUPVALUE=") > 0 Then

                    StepInSub = 305
                    ' A non-numeric backup count leaves the reset value of 6 in place.
                    If IsNumeric(StringMgnt.StrAfter(item, "BACKUPVALUE=")) Then NetworkConfNumberAutoBackup.Value = CInt(StringMgnt.StrAfter(item, "BACKUPVALUE="))

                ElseIf InStr(item, "BACKUPFOLDER=") > 0 Then

                    StepInSub = 306
                    TextNetworkConfFolderBackup.Text = StringMgnt.StrAfter(item, "BACKUPFOLDER=")
                    ' The Tag keeps the value as received from the server, alongside the editable
                    ' text.
                    TextNetworkConfFolderBackup.Tag = TextNetworkConfFolderBackup.Text

                ElseIf InStr(item, "SERVICEFOLDER=") > 0 Then

                    StepInSub = 306
                    TextNetworkWebFolder.Text = StringMgnt.StrAfter(item, "SERVICEFOLDER=")
                    TextNetworkWebFolder.Tag = TextNetworkWebFolder.Text

                ElseIf InStr(item, "FOLDER=") > 0 Then

                    ' This test must stay after BACKUPFOLDER= and SERVICEFOLDER=, since "FOLDER="
                    ' is a substring of both and would otherwise capture them.
                    StepInSub = 302
                    TextNetworkConfFolder.Text = StringMgnt.StrAfter(item, "FOLDER=")
                    TextNetworkConfFolder.Tag = TextNetworkConfFolder.Text

                ElseIf InStr(item, "TRACE=") > 0 Then

                    StepInSub = 307
                    CheckNetworkConfSetTrace.Checked = CBool(StringMgnt.StrAfter(item, "TRACE="))

                End If

            Next

            StepInSub = 40
            ' The properties page is shown only once every field has parsed without an exception.
            TabNetworkDB.SelectedTab = TabPageNetworkProperties

            LabelRemoteHost.Text = TextServer.Text

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- clicking to manage remote server operation failed: ERR-#" & StepInSub & "|" & ex.Message, False, False, True, True)
        Finally
            If Not ErrorListMgnt.theErrorList Is Nothing Then
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try

    End Sub

    Private Sub ButtonDisplayDBcontent_Click(sender As Object, e As EventArgs) Handles ButtonDisplayDBcontent.Click

        Try

            ' The data stage is enabled only when OpenRemoteDB reports success.
            ToolMainCommandData.Enabled = OpenRemoteDB()

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- clicking to display database info from remote server operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    Private Sub ListServer_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListServer.MouseDoubleClick

        Try

            ' A double-click runs the full server check with the host that the preceding selection
            ' change copied into TextServer.
            ButtonCheckServer_Click(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- selecting host operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    Private Sub ListServer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListServer.SelectedIndexChanged

        Try

            ' Setting the text raises TextServer_TextChanged, which updates whether the check
            ' button is enabled.
            TextServer.Text = ListServer.Text

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- selecting host from list operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    Private Sub TextServer_TextChanged(sender As Object, e As EventArgs) Handles TextServer.TextChanged

        Try

            ' Checking needs both a host and a port; a blank port keeps the button disabled even
            ' with a host entered.
            ButtonCheckServer.Enabled = (Len(TextServer.Text) > 0 And Len(TextPort.Text) > 0)

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- changing server value operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    Private Sub TextPort_TextChanged(sender As Object, e As EventArgs) Handles TextPort.TextChanged

        Try

            ' Same rule as for the host field, so editing either box keeps the button in step.
            ButtonCheckServer.Enabled = (Len(TextServer.Text) > 0 And Len(TextPort.Text) > 0)

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- changing port value operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the window to the no-server state: all three tool stages disabled and data, info
    ''' fields, database list and properties cleared, so nothing from a previous server remains
    ''' visible.
    ''' </summary>
    Private Sub InitNewAccess()

        Try

            ToolMainCommandDB.Enabled = False
            ToolMainCommandData.Enabled = False
            ToolMainCommandDisplay.Enabled = False

            InitDataTab()
            InitDbInfoFields()

            ListViewRemoteDB.Items.Clear()

            InitRemoteProperties()

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- initializing remote access operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    Private Sub InitRemoteProperties()

        Try

            TextNetworkConfFolder.Text = Nothing
            TextNetworkConfFolder.Tag = Nothing

            TextNetworkConfPasswordOld.Text = Nothing
            TextNetworkConfPasswordNew1.Text = Nothing
            TextNetworkConfPasswordNew2.Text = Nothing
            TextNetworkConfPort.Text = Nothing

            CheckNetworkConfSetAutoBackup.Checked = False
            ' The backup count is reset to 6, which a BACKUPVALUE field from the server can then
            ' replace.
            NetworkConfNumberAutoBackup.Value = 6

            TextNetworkConfFolderBackup.Text = Nothing
            TextNetworkConfFolderBackup.Tag = Nothing

            CheckNetworkConfSetTrace.Checked = False

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- initializing remote properties operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Drops the current database password, blanks the result browser, disables the select-all,
    ''' list and search controls, and rebuilds an empty grid.
    ''' </summary>
    Private Sub InitDataTab()

        Try

            TheCurrentPassword = Nothing

            BrowserResult.DocumentText = "<HTML><HEAD></HEAD><BODY></BODY></HTML>"

            CheckAllOrNot.Enabled = False
            CheckAllOrNot.Checked = False

            ButtonRemoteRecordList.Enabled = False

            ButtonRemoteRecordSearch.Enabled = False

            If DataGridRemoteData.RowCount > 0 Then DataGridRemoteData.Rows.Clear()
            If DataGridRemoteData.ColumnCount > 0 Then DataGridRemoteData.Columns.Clear()

            Dim ColorBack As Color = AddressBookGeneric.GetBackgroundColor()
            Dim ColorTable1 As Color = AddressBookGeneric.GetTableColor1()
            Dim ColorTable2 As Color = AddressBookGeneric.GetTableColor2()
            Dim ColorText As Color = AddressBookGeneric.GetTableTextColor()

            ' The grid is restyled with the address book's current colours on every reset, so
            ' colour changes take effect here.
            GridViewMgnt.SetGridViewStyle(DataGridRemoteData, ColorTable1, ColorTable2, ColorBack, ColorText)

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- initializing window operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    Private Sub InitDbInfoFields()

        Try

            ' Gives every item a second column so the fixed SubItems(1) writes below cannot go out
            ' of range.
            For step1 As Integer = 0 To ListViewInfoDB.Items.Count - 1

                If ListViewInfoDB.Items(step1).SubItems.Count < 2 Then ListViewInfoDB.Items(step1).SubItems.Add("")

            Next

            For step1 As Integer = 0 To ListViewRemoteDomains.Items.Count - 1

                If ListViewRemoteDomains.Items(step1).SubItems.Count < 2 Then ListViewRemoteDomains.Items(step1).SubItems.Add("")

            Next

            ' The writes use fixed positions, so the designer lists must hold at least eight info
            ' rows and three domain rows; rows 0 to 4 become blank and the counter rows "0".
            ListViewInfoDB.Items(0).SubItems(1).Text = Nothing
            ListViewInfoDB.Items(1).SubItems(1).Text = Nothing
            ListViewInfoDB.Items(2).SubItems(1).Text = Nothing
            ListViewInfoDB.Items(3).SubItems(1).Text = Nothing
            ListViewInfoDB.Items(4).SubItems(1).Text = Nothing
            ListViewInfoDB.Items(5).SubItems(1).Text = "0"

            ListViewRemoteDomains.Items(0).SubItems(1).Text = "0"

            ListViewInfoDB.Items(6).SubItems(1).Text = "0"
            ListViewRemoteDomains.Items(1).SubItems(1).Text = "0"
            ListViewInfoDB.Items(7).SubItems(1).Text = "0"
            ListViewRemoteDomains.Items(2).SubItems(1).Text = "0"

            ' The domain list and data panel stay disabled until a database is opened.
            ListViewRemoteDomains.Enabled = False
            PanelRemoteData.Enabled = False

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- initializing db info fields operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the host list to preferences when ListBoxCheckValue returns False for the current
    ''' host; an empty host is ignored.
    ''' </summary>
    Private Sub CheckServerList()

        Try

            If Len(TextServer.Text) <= 0 Then Exit Sub

            If Not VbGUImgnt.ListBoxCheckValue(ListServer, TextServer.Text) Then PreferencesMgnt.SetPreferences("HttpServerListStore", VbGUImgnt.GetCollFromListBox(ListServer), "HttpNetwork")

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- checking server list operation failed." & "|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Asks the server for "DBLIST" and parses one entry per line, each split on "]|[" with field 1
    ''' holding a path or the word SERVICE and the following fields holding flags. Returns True only
    ''' when at least one database was listed; an empty reply is logged and returns False. The data
    ''' tab, info fields and list are reset first, so after any failure the list stays empty.
    ''' </summary>
    Private Function GetDBlistFromServer(theServer As String, thePort As String) As Boolean

        GetDBlistFromServer = False

        Try

            Dim Answer As String
            Dim Items() As String
            Dim Parms() As String

            InitDataTab()
            InitDbInfoFields()

            ListViewRemoteDB.Items.Clear()

            If Len(theServer) <= 0 Or Len(thePort) <= 0 Then Exit Function

            CheckServerList()

            BusyMgnt.Busy(StatusInfoLabel, theServer & ":" & thePort & "...")

            Answer = ServerPOSTrequest(theServer, thePort, "DBLIST", "LOGIN")

            If Len(Answer) <= 0 Then

                ErrorListMgnt.AddError("DBnetworkDlg- the content DB list from server is empty." & "|" & theServer & ":" & thePort, False, False, True, True)

            Else

                Items = Split(Answer, vbNewLine)

                For Each Item As String In Items

                    ' Blank lines and lines without the separator are skipped, which also keeps
                    ' the Parms indexes below from going out of range.
                    If Len(Item) <= 0 Or InStr(Item, "]|[") <= 0 Then Continue For

                    Parms = Split(Item, "]|[")

                    ' A SERVICE line, in any case, sets whether the admin button is shown; its
                    ' third field is stored in the button's Tag.
                    If LCase(Parms(1)) = LCase("SERVICE") Then

                        ButtonAdminServer.Visible = CBool(Parms(2))
                        ButtonAdminServer.Tag = CBool(Parms(3))

                    Else

                        Dim thePath As String = FileSystemLib.CheckPath(Parms(1))
                        ' The last character of the checked path is removed before StrLast is
                        ' applied with the directory separator; an empty result adds no entry.
                        Dim theDB As String = StringMgnt.StrLast(Strings.Left(thePath, Len(thePath) - 1), System.IO.Path.DirectorySeparatorChar)

                        If Len(theDB) > 0 Then

                            Dim ActionItem As ListViewItem = ListViewRemoteDB.Items.Add(theDB)

                            If Not ActionItem Is Nothing Then

                                ' The full path stays in the Tag while the list shows only the
                                ' name.
                                ActionItem.Tag = thePath

                                ' A false second flag puts the entry in the first group with image
                                ' 0 in bold orange-red; true puts it in the second group with
                                ' image 1.
                                If Not CBool(Parms(2)) Then

                                    ActionItem.ImageIndex = 0
                                    ActionItem.Group = ListViewRemoteDB.Groups(0)
                                    ActionItem.ForeColor = Color.FromName("OrangeRed")
                                    ActionItem.Font = New Font(ListViewRemoteDB.Font, ListViewRemoteDB.Font.Style Or System.Drawing.FontStyle.Bold)

                                Else

                                    ActionItem.ImageIndex = 1
                                    ActionItem.Group = ListViewRemoteDB.Groups(1)

                                End If

                            End If

                        End If

                    End If


                Next

                If ListViewRemoteDB.Items.Count > 0 Then GetDBlistFromServer = True

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- getting remote DB list from server operation failed: " & theServer & ":" & thePort & "|" & ex.Message, False, False, True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try

    End Function

    ''' <summary>
    ''' A manual check always starts from a cleared window, then fetches the list and stores host
    ''' and port in preferences even when the fetch fails.
    ''' </summary>
    Private Sub ButtonCheckServer_Click(sender As Object, e As EventArgs) Handles ButtonCheckServer.Click

        Try

            InitNewAccess()

            If Len(TextServer.Text) <= 0 Or Len(TextPort.Text) <= 0 Then Exit Sub

            TextServer.Text = TextServer.Text.ToLower().Replace("https://", "").Replace("http://", "")

            BusyMgnt.Busy(StatusInfoLabel, TextServer.Text & ":" & TextPort.Text & "...")

            ' GetDBlistFromServer sets and clears the busy label itself, so the label is already
            ' idle when it returns.
            ToolMainCommandDB.Enabled = GetDBlistFromServer(TextServer.Text.Trim, TextPort.Text.Trim)

            PreferencesMgnt.SetPreferences("HttpServer", TextServer.Text.Trim, "HttpNetwork")
            PreferencesMgnt.SetPreferences("HttpServerPort", TextPort.Text.Trim, "HttpNetwork")

            If Not ToolMainCommandDB.Enabled Then

                ' Without a database list the admin button is hidden, whatever the server
                ' reported.
                ButtonAdminServer.Visible = False

            Else

                TabNetworkDB.SelectedTab = TabPageDBlist

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- checking remote server operation failed." & "|" & ex.Message, False, False, True, True)
        Finally
            If Not ErrorListMgnt.theErrorList Is Nothing Then
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try

    End Sub

End Class
