' Keeps the contact dialog's side panels in step with user actions: the link grid's toolbar and
' row counter, a set of named addresses, map launches, a four-star rank, the logo picture and the
' website link. Addresses live in addressList, keyed by the type label shown in
' ToolAddressListType. The street, zip, city, state and country controls show one entry at a time.
' SetAddress copies the controls into the entry for a label, and DisplayAddressContact copies an
' entry back into the controls. The current type must be saved before another is shown, or its
' edits are lost. Most handlers wrap their work in Try and report failures through
' ErrorListMgnt.AddError, so an error is logged and the dialog stays open.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports LibraryGlobal
Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles

#Region "Link Data Grid View"

    ''' <summary>
    ''' Entering a row refreshes the link toolbar through EnableToolBarLink, so the toolbar always
    ''' reflects the row that now has focus.
    ''' </summary>
    Private Sub DataGridLink_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridLink.RowEnter

        Try
            'enable the toolbar from the context envent (ROw not empty)
            EnableToolBarLink()

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- entering row link operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Leaving a row refreshes the toolbar again, so its state is recomputed as the old row is left
    ''' and again as the new one is entered.
    ''' </summary>
    Private Sub DataGridLink_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridLink.RowLeave
        Try
            'enable the toolbar from the context envent (ROw not empty)
            EnableToolBarLink()

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- leaving row link operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The counter is read from DataGridLink.RowCount rather than incremented. RowCount also counts
    ''' the grid's new-row placeholder when the grid lets users add rows.
    ''' </summary>
    Private Sub DataGridLink_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridLink.RowsAdded
        Try
            'set link count
            ToolLinkCount.Text = DataGridLink.RowCount.ToString

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding Link row operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The count is recomputed from RowCount instead of being decreased by e.RowCount, so it stays
    ''' right when several rows go at once.
    ''' </summary>
    Private Sub DataGridLink_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridLink.RowsRemoved
        Try
            'set link count
            ToolLinkCount.Text = DataGridLink.RowCount.ToString

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- removing Link row operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try


    End Sub

    ''' <summary>
    ''' A selection change, such as clicking a row, refreshes the toolbar so its buttons match the
    ''' rows now selected.
    ''' </summary>
    Private Sub DataGridLink_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridLink.SelectionChanged
        Try
            'enable the toolbar from the context envent (selectionchanged, link is enabled and row is clicked)
            EnableToolBarLink()

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing row link operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' After the grid reports a user deletion, the toolbar is refreshed because the current row may
    ''' have changed or the grid may now be empty.
    ''' </summary>
    Private Sub DataGridLink_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridLink.UserDeletedRow
        Try
            'enable the toolbar from the context envent (ROw not empty)
            EnableToolBarLink()

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting row link operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' deleteLinkRows asks and removes the selected rows itself, so the grid's own deletion is
    ''' always cancelled.
    ''' </summary>
    Private Sub DataGridLink_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridLink.UserDeletingRow
        ' Cancel is set before deleteLinkRows runs, so the grid does not remove the row itself
        ' even if deleteLinkRows throws.
        Try
            'ask confirmation for line deletion
            e.Cancel = True
            deleteLinkRows()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- Link user deleting operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

#End Region

#Region "Address Type"


    ''' <summary>
    ''' Copies the five address controls into the addressList entry for AddressLabel, creating the
    ''' entry if needed. It returns True only when the entry is kept. If street, zip and city
    ''' together trim to nothing, the entry is removed and False is returned, even when state or
    ''' country are filled. For example, street "", zip "" and city " " join to " ", which trims to
    ''' "", so the label is dropped. An empty label, a missing list or an exception also give False.
    ''' </summary>
    Private Function SetAddress(AddressLabel As String) As Boolean
        SetAddress = False
        Try
            'replace address fields from list storage
            If addressList IsNot Nothing And Len(AddressLabel) > 0 Then

                ' The entry is created first, so the ContainsKey check on the next line passes for
                ' any label that gets this far.
                If Not addressList.ContainsKey(AddressLabel) Then addressList.Add(AddressLabel, New ClassPersonMgnt.ClassStreetView(logActivity, False))
                If addressList.ContainsKey(AddressLabel) Then
                    addressList(AddressLabel).Street = TextStreet.Text
                    addressList(AddressLabel).Zipcode = TextZipCode.Text
                    addressList(AddressLabel).City = TextCity.Text
                    addressList(AddressLabel).State = ComboState.Text
                    addressList(AddressLabel).Country = ComboCountry.Text

                    'Eliminer l'adresse choisie si champ vides.
                    If Len(Trim(TextStreet.Text & TextZipCode.Text & TextCity.Text)) <= 0 Then
                        addressList.Remove(AddressLabel)
                        logIt("Removing address from empty values checking.", False)

                    Else
                        ' This is the only place the result becomes True: the entry now holds at
                        ' least one non-blank street, zip or city character.
                        SetAddress = True
                    End If

                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- setting address content operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try


    End Function
    ''' <summary>
    ''' Removes only the stored entry. The displayed controls and the combo items are left alone, so
    ''' callers clear or update them separately. An unknown label, an empty label or a missing list
    ''' does nothing.
    ''' </summary>
    Public Sub RemoveAddress(AddressLabel As String)
        Try
            If addressList IsNot Nothing And Len(AddressLabel) > 0 Then
                'remove address from list
                If addressList.ContainsKey(AddressLabel) Then
                    addressList.Remove(AddressLabel)

                End If

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- removing address and fields operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try


    End Sub

    ''' <summary>
    ''' Reads an entry into the five controls, the reverse of SetAddress. An unknown label first
    ''' gets a new ClassStreetView entry, so displaying a label also registers it in addressList.
    ''' </summary>
    Private Sub DisplayAddressContact(AddressLabel As String)
        Try
            'recuperer l'adresse du type de liste mémo.
            'replace address fields from list storage
            If addressList IsNot Nothing And Len(AddressLabel) > 0 Then

                If Not addressList.ContainsKey(AddressLabel) Then addressList.Add(AddressLabel, New ClassPersonMgnt.ClassStreetView(logActivity, False))
                If addressList.ContainsKey(AddressLabel) Then
                    TextStreet.Text = addressList(AddressLabel).Street
                    TextZipCode.Text = addressList(AddressLabel).Zipcode
                    TextCity.Text = addressList(AddressLabel).City
                    ComboState.Text = addressList(AddressLabel).State
                    ComboCountry.Text = addressList(AddressLabel).Country
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- displaying address type operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try


    End Sub
    ''' <summary>
    ''' Clears only the displayed controls. The entry in addressList keeps its values until
    ''' SetAddress writes the blank controls back, and that write then removes it.
    ''' </summary>
    Private Sub EmptyContactField()
        Try
            'Empty displayed field
            TextStreet.Text = vbNullString
            TextZipCode.Text = vbNullString
            TextCity.Text = vbNullString
            ComboState.Text = vbNullString
            ComboCountry.Text = vbNullString

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- clearing address fields operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try

    End Sub

    Private Sub ToolAddressListType_Click(sender As Object, e As EventArgs) Handles ToolAddressListType.Click

    End Sub

    ''' <summary>
    ''' DropDown fires as the list opens, before the user picks. The controls still show the current
    ''' type, so they are saved under its label here. When no type is shown the text is empty and
    ''' nothing is saved.
    ''' </summary>
    Private Sub ToolAddressListType_DropDown(sender As Object, e As EventArgs) Handles ToolAddressListType.DropDown
        Try
            'Dropdown to select address type
            If Len(ToolAddressListType.Text) > 0 Then
                logIt("Ask to select address type from list.", False)
                'Set item from selected Index
                SetAddress(ToolAddressListType.Text)

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting address type operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try

    End Sub

    ''' <summary>
    ''' After the list closes, the controls are emptied before the chosen entry is copied in. If
    ''' DisplayAddressContact fails partway, the controls it did not reach stay blank and do not
    ''' show the previous type's values.
    ''' </summary>
    Private Sub ToolAddressListType_DropDownClosed(sender As Object, e As EventArgs) Handles ToolAddressListType.DropDownClosed
        Try
            If ToolAddressListType.SelectedItem IsNot Nothing Then

                logIt("Ask to update address fields from saved list.", False)

                'Empty displayed field
                EmptyContactField()

                'Display stored content
                DisplayAddressContact(ToolAddressListType.SelectedItem.ToString())

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting address operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Renames the current type. The dialog starts with the current label. A rename happens only
    ''' when the new name is non-empty, differs from the old one and is not already in the combo.
    ''' The shown controls are saved under the new name before the old entry is removed, so the
    ''' address moves with the label. For example, renaming "Home" to "Work" stores the controls
    ''' under "Work", deletes "Home", and replaces the combo item with "Work" at the end, selected.
    ''' </summary>
    Private Sub ToolAddressEdit_Click(sender As Object, e As EventArgs) Handles ToolAddressEdit.Click
        logIt("Ask to edit address label.", False)
        Try
            Dim ObjectName As String
            'Edit type in a combo box
            ObjectName = DialogMgnt.DialogText(ToolAddressLabel.Text, Nothing, ToolAddressListType.Text, False, Nothing, True, False, False)

            If Len(ObjectName) > 0 And ObjectName <> ToolAddressListType.Text Then
                'Modify list from combo
                'check if already exist
                If ToolAddressListType.Items.Contains(ObjectName) Then
                    'do nothing
                Else
                    SetAddress(ObjectName)

                    RemoveAddress(ToolAddressListType.Text)

                    'modify object 
                    ToolAddressListType.Items.Remove(ToolAddressListType.SelectedItem)
                    ' Items.Add returns the index where the item went, so assigning it selects the
                    ' new label. Setting SelectedIndex in code does not raise DropDownClosed, so
                    ' the controls are not cleared by this step.
                    ToolAddressListType.SelectedIndex = ToolAddressListType.Items.Add(ObjectName)

                    'display if ok
                    DisplayAddressContact(ObjectName)
                End If

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- editing address type operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Adds a new type with an empty dialog. Duplicates already in the combo are ignored. Otherwise
    ''' the shown address is saved under the old type, then the new label is selected and its entry
    ''' is shown in the controls.
    ''' </summary>
    Private Sub ToolAddressAdd_Click(sender As Object, e As EventArgs) Handles ToolAddressAdd.Click
        logIt("Ask to add address label.", False)
        Try
            Dim ObjectName As String
            'Add text in a combo box
            ObjectName = DialogMgnt.DialogText(ToolAddressLabel.Text, Nothing, Nothing, False, Nothing, True, False, False)

            If Len(ObjectName) > 0 Then
                'Add list from combo
                'check if already exist
                If ToolAddressListType.Items.Contains(ObjectName) Then
                    'do nothing
                Else
                    'create new in storage list
                    If addressList IsNot Nothing Then
                        ' If the name is already a key in addressList but not in the combo, its
                        ' stored values are kept and appear when it is displayed below.
                        If Not addressList.ContainsKey(ObjectName) Then addressList.Add(ObjectName, New ClassPersonMgnt.ClassStreetView(logActivity, False))
                    End If


                    ' The shown address is kept under its type before the new type is shown.
                    SetAddress(ToolAddressListType.Text)
                    'modify object 
                    ToolAddressListType.SelectedIndex = ToolAddressListType.Items.Add(ObjectName)

                    'display if ok
                    DisplayAddressContact(ObjectName)

                End If

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding address type operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Only a Yes answer clears the controls; No and Cancel keep them. The stored entry is
    ''' untouched here. If the dropdown is opened next, SetAddress sees blank street, zip and city
    ''' and removes the entry for that type.
    ''' </summary>
    Private Sub ToolAddressClear_Click(sender As Object, e As EventArgs) Handles ToolAddressClear.Click
        logIt("Ask to empty all fields.", False)
        Try
            'confirm clearing
            If DialogMgnt.DialogYesNo(LanguageMgnt.GetFormMessage(Me.Name, 1, Nothing, False), Nothing, MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                'Empty displayed field
                EmptyContactField()
            End If


        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- clearing address fields operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected type after confirmation. It clears the controls, drops the stored
    ''' entry, then removes the combo item. Afterwards the first remaining item is selected and
    ''' shown. If none remain, the controls stay blank.
    ''' </summary>
    Private Sub ToolAddressDelete_Click(sender As Object, e As EventArgs) Handles ToolAddressDelete.Click
        logIt("Ask to delete current address.", False)
        Try
            If ToolAddressListType.Items.Count > 0 Then
                'Delete item on a combo box

                'confirm deletion
                If DialogMgnt.DialogYesNo(LanguageMgnt.GetFormMessage(Me.Name, 3, Nothing, False) & vbNewLine & vbTab & ToolAddressListType.SelectedItem.ToString, Nothing, MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then

                    'Empty displayed field
                    EmptyContactField()

                    'erase address book list
                    RemoveAddress(ToolAddressListType.SelectedItem.ToString)


                    ToolAddressListType.Items.Remove(ToolAddressListType.SelectedItem)

                    'Update content on list number if items change
                    If ToolAddressListType.Items.Count > 0 Then

                        ' The first item is always chosen, whatever the position of the deleted
                        ' one, and its entry is copied into the controls that were emptied above.
                        ToolAddressListType.SelectedItem = ToolAddressListType.Items(0)

                        'refill content to first or selected item
                        DisplayAddressContact(ToolAddressListType.SelectedItem.ToString)

                    End If

                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting address and fields operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try

    End Sub
#End Region

#Region "Map Call"


    ''' <summary>
    ''' The split button's main click and the Google item make the same LaunchGoogleMaps call. A
    ''' city is required, while zip, country and street may be empty. The order is city, zip,
    ''' country, street.
    ''' </summary>
    Private Sub ToolAddressMap_ButtonClick(sender As Object, e As EventArgs) Handles ButtonAddressMap.ButtonClick
        logIt("Ask to map...", False)
        Try
            'open classic maps view
            If Len(TextCity.Text) > 0 Then
                ZipCodeMgnt.LaunchGoogleMaps(TextCity.Text, TextZipCode.Text, ComboCountry.Text, TextStreet.Text)

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- launching Google Maps operation failed: " & TextCity.Text & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same launch as the split button's main click. A failure here logs without adding the city
    ''' text to the message.
    ''' </summary>
    Private Sub ToolAddressMapGoogle_Click(sender As Object, e As EventArgs) Handles ButtonAddressMapGoogle.Click
        logIt("Ask to google maps...", False)
        Try
            'open classic maps view
            If Len(TextCity.Text) > 0 Then
                ZipCodeMgnt.LaunchGoogleMaps(TextCity.Text, TextZipCode.Text, ComboCountry.Text, TextStreet.Text)

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- launching Google Maps operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Uses LaunchMapRequest with the same argument order and the same city requirement as the
    ''' Google handlers.
    ''' </summary>
    Private Sub ToolAddressMapRequest_Click(sender As Object, e As EventArgs) Handles ButtonAddressMapRequest.Click
        logIt("Ask to map request...", False)
        Try
            'open classic maps view
            If Len(TextCity.Text) > 0 Then
                ZipCodeMgnt.LaunchMapRequest(TextCity.Text, TextZipCode.Text, ComboCountry.Text, TextStreet.Text)

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- launching MapRequest operation failed: " & TextCity.Text & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
#End Region

#Region "Ranking buttons"
    ''' <summary>
    ''' In the rank buttons, ImageIndex 1 marks a selected star and 0 an unselected one. Clicking
    ''' star n toggles it. Any index other than 0 counts as selected, so it turns off. When star n
    ''' turns on, every lower star turns on. Higher stars always turn off. Here star 1 has no lower
    ''' stars, so clicking a lit star 1 leaves rank 0.
    ''' </summary>
    Private Sub ButtonStar1_Click(sender As Object, e As EventArgs) Handles ButtonStar1.Click
        Try
            logIt("Set to rank 1.", False)

            ButtonStar1.ImageIndex = If(ButtonStar1.ImageIndex <> 0, 0, 1)
            ButtonStar2.ImageIndex = 0
            ButtonStar3.ImageIndex = 0
            ButtonStar4.ImageIndex = 0

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- seletecting rank 1 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lower star 1 is forced on only when star 2 turns on. When star 2 turns off, star 1 keeps its
    ''' value, so ranks 1 and 2 both drop to rank 1.
    ''' </summary>
    Private Sub ButtonStar2_Click(sender As Object, e As EventArgs) Handles ButtonStar2.Click
        Try
            logIt("Set to rank 2.", False)

            ButtonStar2.ImageIndex = If(ButtonStar2.ImageIndex <> 0, 0, 1)
            ButtonStar1.ImageIndex = If(ButtonStar2.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar3.ImageIndex = 0
            ButtonStar4.ImageIndex = 0

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- seletecting rank 2 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonStar3_Click(sender As Object, e As EventArgs) Handles ButtonStar3.Click
        Try
            logIt("Set to rank 3.", False)

            ' For example, with stars 1 to 3 on, clicking star 3 turns it off, keeps stars 1 and 2
            ' and clears star 4, giving rank 2. With only star 1 on, clicking star 3 lights 1, 2
            ' and 3.
            ButtonStar3.ImageIndex = If(ButtonStar3.ImageIndex <> 0, 0, 1)
            ButtonStar1.ImageIndex = If(ButtonStar3.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar2.ImageIndex = If(ButtonStar3.ImageIndex = 1, 1, ButtonStar2.ImageIndex)
            ButtonStar4.ImageIndex = 0

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- seletecting rank 3 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonStar4_Click(sender As Object, e As EventArgs) Handles ButtonStar4.Click
        Try
            logIt("Set to rank 4.", False)

            ' Star 4 has no higher star to clear, so only the lower three are adjusted.
            ButtonStar4.ImageIndex = If(ButtonStar4.ImageIndex <> 0, 0, 1)
            ButtonStar1.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar2.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar2.ImageIndex)
            ButtonStar3.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar3.ImageIndex)

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- seletecting rank 4 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Logo"

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' GraphicsMgnt.LoadThumbnailFromFile fills PictureLogo and reports success. A loaded image
    ''' wider or taller than 300 pixels is kept but triggers a message with its size. For example, a
    ''' 640 by 200 image shows "640x200" after message 56. A False result is only logged.
    ''' </summary>
    Private Sub LoadLogoFromFile()
#Enable Warning IDE1006 ' Naming Styles
        Try
            If GraphicsMgnt.LoadThumbnailFromFile(PictureLogo, logActivity, Nothing) Then

                'display size on warning
                If PictureLogo.Image.Width > 300 Or PictureLogo.Image.Height > 300 Then
                    DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(56, Nothing) & " " & PictureLogo.Image.Width & "x" & PictureLogo.Image.Height, Nothing)
                End If

            Else
                logIt("Unable to load image from file.", False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding image operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The menu item and the picture's double click both go through LoadLogoFromFile, so both get
    ''' the same size warning.
    ''' </summary>
    Private Sub MenuLogoLoad_Click(sender As Object, e As EventArgs) Handles MenuLogoLoad.Click
        Try
            LoadLogoFromFile()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- loading logo from click operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try


    End Sub

    ''' <summary>
    ''' After confirmation, ImageLocation, Image and Tag are all reset, so none of the old logo's
    ''' data is left on the control.
    ''' </summary>
    Private Sub MenuLogoClear_Click(sender As Object, e As EventArgs) Handles MenuLogoClear.Click
        Try
            logIt("Ask to clear current logo.", False)
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.GetMessage(69, Nothing), Nothing) Then
                PictureLogo.ImageLocation = Nothing
                PictureLogo.Image = Nothing
                PictureLogo.Tag = Nothing
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- clearing logo operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Double-clicking the picture is a shortcut to the same file load as the menu item.
    ''' </summary>
    Private Sub PictureLogo_DoubleClick(sender As Object, e As EventArgs) Handles PictureLogo.DoubleClick
        Try
            LoadLogoFromFile()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- loading logo operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub PictureLogo_Click(sender As Object, e As EventArgs) Handles PictureLogo.Click

    End Sub
#End Region

#Region "Link Text Box"

    Private Sub TextWebSite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles TextWebSite.LinkClicked
        Try
            logIt("Launching of web site display with external default browser.", False)

            'open browser
            TextWebSite.LinkVisited = True
            ' The text is handed to the shell, which opens it with the default handler for its
            ' form. An empty text opens nothing. LinkVisited is
            ' set first, so the link shows as visited even when the launch fails.
            AppMgnt.OpenWithDefaultHandler(TextWebSite.Text)

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- clicking url operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every text change, including those made by the edit and clear handlers. Clearing the
    ''' link therefore disables its own clear button.
    ''' </summary>
    Private Sub ToolWebLabel_TextChanged(sender As Object, e As EventArgs) Handles TextWebSite.TextChanged
        Try
            'enable erase option
            ButtonWebClearLink.Enabled = Len(TextWebSite.Text) > 0
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing url operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub

    ''' <summary>
    ''' The dialog starts with the current link, and its result passes through Tag. Only a Nothing
    ''' result leaves the text unchanged. An empty string is copied over and clears the link. Tag is
    ''' overwritten on each edit.
    ''' </summary>
    Private Sub ToolWebEditLink_Click(sender As Object, e As EventArgs) Handles ButtonWebEditLink.Click
        Try
            'display dialog to update
            logIt("Display dialog to update web link field.", False)
            TextWebSite.Tag = DialogMgnt.DialogText(Nothing, Nothing, TextWebSite.Text, False, TextWebSite.Text, True, False, False)

            'update value
            If TextWebSite.Tag IsNot Nothing Then
                TextWebSite.Text = TextWebSite.Tag.ToString
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- editing url operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation shows message 17 followed by the link, with [BR] and [TAB] markers passed
    ''' to DialogTrueFalse. Emptying the text raises TextChanged, which disables the clear button.
    ''' </summary>
    Private Sub ToolWebClearLink_Click(sender As Object, e As EventArgs) Handles ButtonWebClearLink.Click
        Try
            logIt("Ask to clear web site link.", False)

            'confirm clearing
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(17, Nothing, False) & "[BR][BR][TAB]" & TextWebSite.Text, Nothing) Then
                TextWebSite.Text = vbNullString
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting url operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region


End Class
