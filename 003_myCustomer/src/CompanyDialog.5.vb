' Event handlers for a company editing dialog: star buttons that set a rank of one to four through
' their ImageIndex, an email link and a web site link edited through a text dialog and cleared
' after confirmation, a named list of external links, and Outlook actions that display,
' synchronize, import or export the company. The external links live in the linksPro collection,
' whose keys must match the text of the ComboLink items, and EnableListLink recomputes the list
' buttons after each change to either one. Each non-empty handler catches its own exceptions and
' reports them through ErrorListMgnt, prefixed with InfoLabel. The Outlook handlers call
' BusyMgnt.Busy before their work and NotBusy in a Finally block, so the busy state is cleared on
' every exit path, Exit Sub included. The Outlook handlers pass data through ClassCompanyView and
' ClassContactView.
Imports LibraryGlobal

Partial Public Class CompanyDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Star 3 toggles between ImageIndex 0 and 1, and 1 is the lit state here. Lighting it also
    ''' lights stars 1 and 2, and star 4 is always turned off. For example, at rank 4 (all four
    ''' lit), a click turns star 3 off and clears star 4, which leaves rank 2. Turning star 3 off
    ''' never touches stars 1 and 2.
    ''' </summary>
    Private Sub ButtonStar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStar3.Click
        Try
            logIt("Set to rank 3")
            ButtonStar3.ImageIndex = If(ButtonStar3.ImageIndex = 0, 1, 0)
            If ButtonStar3.ImageIndex = 1 Then
                ButtonStar1.ImageIndex = 1
                ButtonStar2.ImageIndex = 1
            End If
            ' Star 4 is cleared in both directions of the toggle, so a rank above 3 can't remain
            ' after star 3 is clicked.
            ButtonStar4.ImageIndex = 0
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- ranking button 3 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Star 4 has no higher star to clear. Lighting it lights stars 1 to 3, and turning it off
    ''' leaves them as they are, which gives rank 3.
    ''' </summary>
    Private Sub ButtonStar4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStar4.Click
        Try
            logIt("Set to rank 4")
            ButtonStar4.ImageIndex = If(ButtonStar4.ImageIndex = 0, 1, 0)
            If ButtonStar4.ImageIndex = 1 Then
                ButtonStar1.ImageIndex = 1
                ButtonStar2.ImageIndex = 1
                ButtonStar3.ImageIndex = 1
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- ranking button 4 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub TextEmail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextEmail.LinkClicked
        Try
            logIt("Launching of email display with external default application")
            ' LinkVisited is set before the launch, so the link shows as visited even when opening
            ' fails and the Catch reports the error.
            TextEmail.LinkVisited = True
            ' The stored address carries no scheme, so the mailto: prefix is added here for the
            ' default mail handler.
            AppMgnt.OpenWithDefaultHandler("mailto:" & TextEmail.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- clicking email operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub TextEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEmail.TextChanged
        Try
            ' An empty address disables the email link label itself, and the check box and the
            ' clear button follow its state. An address can still be entered through
            ' ButtonEmailEditLink, which is not changed here.
            TextEmail.Enabled = If(Len(TextEmail.Text) > 0, True, False)
            Me.CheckEmail.Enabled = TextEmail.Enabled
            ButtonEmailClearLink.Enabled = TextEmail.Enabled
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing email operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub ButtonEmailEditLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEmailEditLink.Click
        Try
            logIt("Display dialog to update email link field.")
            ' The dialog result is kept in Tag. A result of Nothing leaves the address unchanged.
            ' Assigning Text raises TextChanged, which recomputes the enabled states.
            TextEmail.Tag = DialogMgnt.DialogText(Nothing, Nothing, TextEmail.Text, False, LabelEmail.Text, True, False, False)
            If TextEmail.Tag IsNot Nothing Then
                TextEmail.Text = TextEmail.Tag.ToString
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- editing email operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub ButtonEmailClearLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEmailClearLink.Click
        Try
            logIt("Ask to clear email link")
            ' Message 17 is the same confirmation text used for clearing the web link and for
            ' deleting an external link, followed by the value about to be removed.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(17, Nothing, False) & "[BR][BR][TAB]" & TextEmail.Text, Nothing) Then
                ' Clearing the text raises TextChanged, which disables the link, the check box and
                ' the clear button.
                TextEmail.Text = vbNullString
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting email operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub TextWebSite_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextWebSite.LinkClicked
        Try
            logIt("Launching of web site display with external default browser: " & TextWebSite.Text)
            ' An empty address launches nothing.
            If Len(TextWebSite.Text) > 0 Then
                TextWebSite.LinkVisited = True
                AppMgnt.OpenWithDefaultHandler(TextWebSite.Text)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- clicking url operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub TextWebSite_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextWebSite.TextChanged
        Try
            ' Unlike the email link, the web link label stays enabled when empty, and only the
            ' clear button follows the text.
            ButtonWebClearLink.Enabled = If(Len(TextWebSite.Text) > 0, True, False)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing url operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub ToolWebEditLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWebEditLink.Click
        Try
            logIt("Display dialog to update web link field: " & TextWebSite.Text)
            ' This follows the same pattern as the email edit: Nothing from the dialog keeps the
            ' current address, and any other result replaces it and raises TextChanged.
            TextWebSite.Tag = DialogMgnt.DialogText(Nothing, Nothing, TextWebSite.Text, False, LabelWebSite.Text, True, False, False)
            If TextWebSite.Tag IsNot Nothing Then
                TextWebSite.Text = TextWebSite.Tag.ToString
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- editing url operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub ToolWebClearLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWebClearLink.Click
        Try
            logIt("Ask to clear web site link: " & Me.TextWebSite.Text)
            ' This guard matches the disabled clear button, so an empty address never brings up a
            ' confirmation.
            If Len(Me.TextWebSite.Text) > 0 Then
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(17, Nothing, False) & "[BR][BR][TAB]" & Me.TextWebSite.Text, Nothing) Then
                    TextWebSite.Text = vbNullString
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting url operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' All three list buttons are first disabled and then enabled together only when the combo has
    ''' items. This makes the method safe to call after any add, rename or delete.
    ''' </summary>
    Private Sub EnableListLink()
        Try
            ButtonLinkEdit.Enabled = False
            ButtonLinkDelete.Enabled = False
            ButtonLinkOpen.Enabled = False
            If ComboLink.Items.Count > 0 Then
                If ComboLink.SelectedItem Is Nothing Then
                    ' Setting SelectedItem raises SelectedIndexChanged, which calls this method
                    ' again. On that second pass an item is already selected, so the recursion
                    ' stops after one level.
                    ComboLink.SelectedItem = ComboLink.Items(0)
                End If
                ButtonLinkEdit.Enabled = True
                ButtonLinkDelete.Enabled = True
                ButtonLinkOpen.Enabled = True
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- enable link list operation failed: |" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub LinkCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboLink.SelectedIndexChanged
        Try
            ' Nothing happens until linksPro exists, so list selections made before the links are
            ' loaded leave the buttons as they were.
            If linksPro IsNot Nothing Then
                EnableListLink()
                If linksPro.ContainsKey(ComboLink.Text) Then
                    ' Each listed type enables Open. A type not listed here, such as None, keeps
                    ' the state EnableListLink just set.
                    Select Case linksPro(ComboLink.Text).Type
                        Case ExternalLinkMgnt.ExternalType.Command
                            ButtonLinkOpen.Enabled = True
                        Case ExternalLinkMgnt.ExternalType.File,
                            ExternalLinkMgnt.ExternalType.vCard,
                            ExternalLinkMgnt.ExternalType.Onedrive
                            ButtonLinkOpen.Enabled = True
                        Case ExternalLinkMgnt.ExternalType.Folder
                            ButtonLinkOpen.Enabled = True
                        Case ExternalLinkMgnt.ExternalType.Email
                            ButtonLinkOpen.Enabled = True
                        Case ExternalLinkMgnt.ExternalType.Internet
                            ButtonLinkOpen.Enabled = True
                    End Select
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- select external link operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub ButtonLinkNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLinkNew.Click
        Try
            logIt("Ask to add external link.")
            If linksPro IsNot Nothing Then
                ' The dialog returns the new link name. An empty result or a cancel adds nothing,
                ' but the buttons are still refreshed.
                Dim NewName As String = DialogMgnt.DialogText("Label - " & LabelLink.Text, Nothing, Nothing, False, Nothing, True, False, False)
                If Len(NewName) > 0 Then
                    ' A new link starts as a File type and is then configured by its own Display
                    ' dialog.
                    linksPro.Add(NewName, New ExternalLinkMgnt.ClassExternalLink(ExternalLinkMgnt.ExternalType.File, logActivity, False))
                    If linksPro.ContainsKey(NewName) Then
                        ' When Display returns True, the name is appended to the combo and
                        ' selected, using the index that Items.Add returns. Otherwise the entry is
                        ' removed again, so a cancelled creation leaves linksPro as it was.
                        If linksPro(NewName).Display(NewName, True) Then
                            Me.ComboLink.SelectedIndex = ComboLink.Items.Add(NewName)
                        Else
                            linksPro.Remove(NewName)
                        End If
                    End If
                End If
                Me.EnableListLink()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- new external link operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub ButtonLinkEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLinkEdit.Click
        Try
            logIt("Display dialog to edit external link")
            If linksPro IsNot Nothing Then
                ' The dialog is prefilled with the current name. Keeping that name edits the
                ' existing entry, and typing another name renames the link.
                Dim NewName As String = DialogMgnt.DialogText("Label - " & LabelLink.Text, LabelLink.Text, ComboLink.Text, False, Nothing, True, False, False)
                If Len(NewName) > 0 Then
                    ' A new name that already belongs to another link is rejected before anything
                    ' is changed.
                    If NewName <> ComboLink.Text AndAlso linksPro.ContainsKey(NewName) Then
                        ErrorListMgnt.AddError("Link name already in use.|Edit operation failed.", True, False, True, True, LogEventManagement.TypeOfLog.Error)
                        Exit Sub
                    End If
                    ' For a new name, the current link is first copied into a placeholder under
                    ' that name. Display then edits the copy, and the original stays intact until
                    ' the rename is accepted. When the name is unchanged, the existing entry
                    ' itself is passed to Display.
                    If Not linksPro.ContainsKey(NewName) Then
                        linksPro.Add(NewName, New ExternalLinkMgnt.ClassExternalLink(ExternalLinkMgnt.ExternalType.None, logActivity, False))
                        If Not linksPro(Me.ComboLink.Text).CopyTo(linksPro(NewName), True) Then
                            ErrorListMgnt.AddError("Unable to copy current link before editing.|Edit operation failed.", True, False, True, True, LogEventManagement.TypeOfLog.Error)
                            linksPro.Remove(NewName)
                            Exit Sub
                        End If
                    End If
                    ' The key and the combo item are both removed using ComboLink.Text before the
                    ' new name is added. Removing the item changes the selection and the text, so
                    ' this order matters. For example, when "Site" is renamed to "Web" and
                    ' confirmed, "Site" leaves both lists, and "Web" is appended at the end and
                    ' selected.
                    If linksPro(NewName).Display(NewName, True) AndAlso NewName <> ComboLink.Text Then
                        linksPro.Remove(ComboLink.Text)
                        ComboLink.Items.Remove(ComboLink.Text)
                        Me.ComboLink.SelectedIndex = ComboLink.Items.Add(NewName)
                    ElseIf NewName <> ComboLink.Text Then
                        linksPro.Remove(NewName)
                    End If
                End If
                EnableListLink()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- external link edition operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub ButtonLinkOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLinkOpen.Click
        Try
            If linksPro IsNot Nothing AndAlso linksPro.ContainsKey(ComboLink.Text) Then
                ' Data holds the path, address or executable, depending on the link type. The type
                ' then decides how that value is checked or extended before launch.
                Dim Arg As String = linksPro(Me.ComboLink.Text).Data
                Select Case linksPro(Me.ComboLink.Text).Type
                    Case ExternalLinkMgnt.ExternalType.File,
                        ExternalLinkMgnt.ExternalType.vCard
                        ' A missing file or folder ends the click silently, with no message.
                        If Not IO.File.Exists(Arg) Then
                            Exit Sub
                        End If
                    Case ExternalLinkMgnt.ExternalType.Folder
                        If Not IO.Directory.Exists(Arg) Then
                            Exit Sub
                        End If
                    Case ExternalLinkMgnt.ExternalType.Command
                        If Not IO.File.Exists(Arg) Then
                            Exit Sub
                        End If
                        ' Parameters are passed as arguments, apart from the executable path.
                        Diagnostics.Process.Start(Arg, linksPro(Me.ComboLink.Text).Parameters)
                        ' A command is started directly with its parameters. The early exit keeps
                        ' it from also being passed to the default handler below.
                        Exit Sub
                    Case ExternalLinkMgnt.ExternalType.Internet
                        ' For an Internet link, the parameters are appended after a space. With
                        ' empty Parameters, the address simply ends in a trailing space.
                        Arg &= " " & linksPro(Me.ComboLink.Text).Parameters
                    Case ExternalLinkMgnt.ExternalType.Email
                        ' The regex search covers the whole value, not only its start. A negative
                        ' result is taken as meaning that no mailto: prefix is present, and the
                        ' prefix is then added.
                        If StringMgnt.InStrRegex(0, Arg, "mailto:", System.Text.RegularExpressions.RegexOptions.None) < 0 Then
                            Arg = "mailto:" & Arg
                        End If
                        Arg &= " " & linksPro(Me.ComboLink.Text).Parameters
                    ' Onedrive links, and any type with no case here, are passed to the default
                    ' handler unchanged.
                    Case ExternalLinkMgnt.ExternalType.Onedrive
                End Select
                AppMgnt.OpenWithDefaultHandler(Arg)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- external link launching operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub ButtonLinkDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLinkDelete.Click
        Try
            logIt("Ask to delete external link.")
            If linksPro IsNot Nothing Then
                ' The confirmation shows the selected name, using the same message 17 as the email
                ' and web clear actions.
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(17, Nothing, False) & "[BR][BR][TAB]" & Me.ComboLink.Text, Nothing) Then
                    If linksPro.ContainsKey(Me.ComboLink.Text) Then
                        linksPro.Remove(Me.ComboLink.Text)
                    End If
                    ' The combo item is removed even if its key was missing from linksPro, which
                    ' brings the two lists back in line. EnableListLink then selects the first
                    ' remaining item, if there is one.
                    ComboLink.Items.Remove(Me.ComboLink.Text)
                End If
                EnableListLink()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- delete external link operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Clicking the button part of OutlookLinked does nothing in this handler.
    ''' </summary>
    Private Sub OutlookLinked_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutlookLinked.ButtonClick

    End Sub
    Private Sub OutlookLinkedDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutlookLinkedDisplay.Click
        Try
            BusyMgnt.Busy(StatusInfoLabel, "Microsoft Outlook...", False, Nothing)
            ' The Outlook item is located by the EntryID and StoreID pair kept in OutlookValues.
            OutlookLib.DispayOutlookContact(OutlookValues.Item("EntryID"), OutlookValues.Item("StoreID"))
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying Microsoft Outlook Contact operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub
    Private Sub OutlookLinkedSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutlookLinkedSynchronize.Click
        Dim objViewContact As ClassContactView = Nothing
        Dim objViewCompany As ClassCompanyView = Nothing
        Try
            BusyMgnt.Busy(StatusInfoLabel, "MS Outlook Synchronize: " & TextCompany.Text & " - " & TextGroup.Text, False, Nothing)
            objViewCompany = New ClassCompanyView(logActivity)
            ' The company data is read from the current window contents, not from stored data, so
            ' unsaved edits take part in the synchronization.
            If Not objViewCompany.SetFromWindow(Me) Then
                ErrorListMgnt.AddError("Initializing Company object operation failed." & "|" & "Unable to synchronize company content with MS Outlook.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If
            ' The company goes to Outlook as a contact item (as in the export), so it is synchronized
            ' as a contact that keeps the card's Outlook link and dates, then read back into the card.
            objViewContact = New ClassContactView(logActivity)
            If Not objViewContact.SetFromCompany(objViewCompany, True) Then
                ErrorListMgnt.AddError("Unable to set Contact with Company data.", True, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If
            ' These three fields are assigned after SetFromCompany, so the contact carries the
            ' card's own Outlook link and sync date whatever SetFromCompany put there.
            objViewContact.OutlookEntryID = objViewCompany.OutlookEntryID
            objViewContact.OutlookStoreID = objViewCompany.OutlookStoreID
            objViewContact.OutlookDateSync = objViewCompany.OutlookDateSync
            If Not OutlookLib.OutlookSyncContact(objViewContact, logActivity) Then
                ErrorListMgnt.AddError("Error on synchronizing company with MS Outlook." & "|" & objViewCompany.companyName & " - " & objViewCompany.groupName, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If
            ' OrElse makes PushToWindow run only after SetFromContact succeeds, so a failed
            ' conversion leaves the window unchanged.
            If Not objViewCompany.SetFromContact(objViewContact, False) OrElse Not objViewCompany.PushToWindow(Me, True) Then
                ErrorListMgnt.AddError("Unable to set Company dialog window with synchronized MS Outlook data.", True, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If
            logIt("Synchronizing company values with MS Outlook operation succeeded: " & objViewCompany.companyName & " - " & objViewCompany.groupName)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- synchronizing Company with Microsoft Outlook operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            objViewContact = Nothing
            objViewCompany = Nothing
            BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub
    Private Sub OutlookLinkedImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutlookLinkedImport.Click
        Dim objViewContact As ClassContactView = Nothing
        Dim objViewCompany As ClassCompanyView = Nothing
        Try
            ' This uses a different Busy overload from the other Outlook handlers, with no status
            ' label. It is paired with the matching NotBusy(False, False) in the Finally block.
            BusyMgnt.Busy(Nothing, False, False)
            BusyMgnt.Busy(OutlookLinkedImport.Text, False, False)
            ' The selected contact is expected back in objViewContact. A False result, or a
            ' contact that is still Nothing, leaves the window untouched without any message.
            If OutlookLib.DisplayOutlookImportOne(objViewContact, logActivity) AndAlso objViewContact IsNot Nothing Then
                objViewCompany = New ClassCompanyView(logActivity)
                If objViewCompany Is Nothing Then
                    ErrorListMgnt.AddError("Unable to allocate new Company object.", True, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                ' This passes True to SetFromContact, while the synchronize path passes False for
                ' the same conversion.
                If Not objViewCompany.SetFromContact(objViewContact, True) Then
                    ErrorListMgnt.AddError("Unable to set Company with Contact data.", True, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                If Not objViewCompany.PushToWindow(Me, True) Then
                    ' The imported values replace the window fields through PushToWindow. Nothing
                    ' is stored until the dialog itself is saved.
                    ErrorListMgnt.AddError("Unable to set Company dialog window with imported Company from MS Outlook data.", True, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- importing selected Microsoft Outlook Contact operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            objViewContact = Nothing
            objViewCompany = Nothing
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub
    Private Sub OutlookLinkedExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutlookLinkedExport.Click
        Dim objViewCompany As ClassCompanyView = Nothing
        Dim NewEntryID As String
        Try
            BusyMgnt.Busy(StatusInfoLabel, "MS Outlook Export: " & TextCompany.Text & " - " & TextGroup.Text, False, Nothing)
            objViewCompany = New ClassCompanyView(logActivity)
            If objViewCompany Is Nothing Then
                ErrorListMgnt.AddError("Allocating new Company object operation failed." & "|" & "Unable to export company values to MS Outlook.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If
            If Not objViewCompany.SetFromWindow(Me) Then
                ErrorListMgnt.AddError("Initializing Company object operation failed." & "|" & "Unable to export company content to MS Outlook.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If
            ' The Outlook link fields are cleared before the export, so the card's current Outlook
            ' link, if any, is not passed to AddOutlookFromCompany.
            objViewCompany.OutlookEntryID = vbNullString
            objViewCompany.OutlookStoreID = vbNullString
            objViewCompany.OutlookDateSync = vbNullString
            NewEntryID = OutlookLib.AddOutlookFromCompany(objViewCompany, logActivity)
            ' An empty result is the failure signal. A non-empty result is the new item's
            ' identifiers.
            If Len(NewEntryID) <= 0 Then
                ErrorListMgnt.AddError("Error on exporting contact contact to MS Outlook." & "|" &
                                            objViewCompany.companyName & " - " & objViewCompany.groupName, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If
            logIt("Exporting contact values to MS Outlook operation succeeded: " & objViewCompany.companyName & " - " & objViewCompany.groupName)
            ' Only Yes opens the new contact. No and Cancel both skip the display.
            If DialogMgnt.DialogYesNo(LanguageMgnt.GetFormMessage(Me.Name, 5, Nothing, False), Nothing, MsgBoxStyle.YesNoCancel) = vbYes Then
                ' The result holds the entry id and the store id joined by "]|[". For example,
                ' "E]|[S" splits into "E" and "S". A result without the separator makes index 1
                ' throw, and the Catch reports it.
                OutlookLib.DispayOutlookContact(Split(NewEntryID, "]|[")(0), Split(NewEntryID, "]|[")(1))
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- exporting Company to Microsoft Outlook operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            objViewCompany = Nothing
            BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub
    ''' <summary>
    ''' Clicking the button part of ButtonImport does nothing in this handler.
    ''' </summary>
    Private Sub ButtonImport_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImport.ButtonClick
    End Sub

End Class
