' Drives the invoice dialog's recipient and delivery address lists, the custom-values grid, the
' notes box and the product-service toolbar. The address lists are filled by shared helpers
' (SelectCompany, SelectContact, RefreshAddress). After each action, button states are recomputed
' from the item count, the selection and whether the list's Tag is set. When CheckDelivry is
' checked, the delivery list takes a copy of the recipient list and is locked, and clearing the
' recipient list clears it too. Each handler catches its own exceptions and reports them through
' AddError, and longer actions wrap their work in BusyMgnt.Busy and NotBusy so the status label is
' reset afterwards.
Imports LibraryGlobal

Partial Public Class InvoiceDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes only SelectedItems(0), and only after the user confirms. Edit and Delete are then
    ''' disabled because the removed item can no longer be the selection. With nothing selected, the
    ''' button just disables itself.
    ''' </summary>
    Private Sub ButtonRecipientDelete_Click(sender As Object, e As EventArgs) Handles ButtonRecipientDelete.Click

        Try
            If SetRecipient.SelectedItems.Count > 0 Then
                ' The prompt is message 17, a blank line and then the tabbed item text, so the
                ' user sees which entry will be removed.
                If DialogTrueFalse(currentLanguage.GetMessage(17) + vbCrLf + vbCrLf + vbTab + SetRecipient.SelectedItems(0).Text) Then
                    SetRecipient.Items.Remove(SetRecipient.SelectedItems(0))
                    ButtonRecipientDelete.Enabled = False
                    ButtonRecipientEdit.Enabled = False
                End If
            Else
                ButtonRecipientDelete.Enabled = False
            End If

        Catch ex As Exception
            AddError("InvoiceDlg- deleting Recipient selection operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonRecipientClear_Click(sender As Object, e As EventArgs) Handles ButtonRecipientClear.Click
        Try
            ' The prompt runs only when Items is not Nothing. Columns and groups are cleared as
            ' well as items, so the next company or contact selection rebuilds the list from
            ' scratch.
            If SetRecipient.Items IsNot Nothing AndAlso DialogTrueFalse(currentLanguage.GetMessage(9)) Then
                SetRecipient.Items.Clear()
                SetRecipient.Groups.Clear()
                SetRecipient.Columns.Clear()
                ButtonRecipientClear.Enabled = False
                ButtonRecipientDelete.Enabled = False
                ButtonRecipientEdit.Enabled = False

                ' A checked CheckDelivry means the delivery list holds a copy of the recipient
                ' list, so it is emptied too. Its Tag is reset so that the delivery phone and
                ' email handlers exit early instead of using the old record.
                If CheckDelivry.Checked Then
                    SetDelivry.Items.Clear()
                    SetDelivry.Groups.Clear()
                    SetDelivry.Columns.Clear()
                    SetDelivry.Tag = Nothing
                    ButtonDelivryClear.Enabled = False
                    ButtonDelivryDelete.Enabled = False
                    ButtonDelivryEdit.Enabled = False
                End If

            End If
        Catch ex As Exception
            AddError("InvoiceDlg- clearing Recipient selection operation failed.|" & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the first column, and the second if present, at least 100 pixels wide, then saves the
    ''' column sizes under this form's name. The IsLoading guard stops the layout applied during
    ''' loading from being saved as a preference. Example: dragging column 0 down to 60 resets it to
    ''' 100; if that assignment raises the event again, the second pass finds 100 and changes
    ''' nothing.
    ''' </summary>
    Private Sub SetDelivry_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles SetDelivry.ColumnWidthChanged

        Try
            If Not IsLoading Then
                If SetDelivry.Columns(0).Width < 100 Then SetDelivry.Columns(0).Width = 100
                If SetDelivry.Columns.Count > 1 Then
                    If SetDelivry.Columns(1).Width < 100 Then SetDelivry.Columns(1).Width = 100
                End If
                SetPreferencesSize(SetDelivry, Me.Name)
            End If
        Catch ex As Exception
            AddError("InvoiceDlg- recording Delivry address column width operation failed.|" & ex.Message, False)
        End Try
    End Sub

    Private Sub SetDelivry_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SetDelivry.SelectedIndexChanged

        ' Both buttons are disabled first and re-enabled only when an item is selected, so
        ' clearing the selection also disables them.
        Try
            ButtonDelivryDelete.Enabled = False
            ButtonDelivryEdit.Enabled = False

            If SetDelivry.SelectedItems.Count > 0 Then

                ButtonDelivryDelete.Enabled = True
                ButtonDelivryEdit.Enabled = True
            End If
        Catch ex As Exception
            AddError("InvoiceDlg- selecting Delivry operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonDelivryCompany_Click(sender As Object, e As EventArgs) Handles ButtonDelivryCompany.Click
        Try
            ' The Finally block runs NotBusy on every path, including the early Exit Sub below, so
            ' the status label never stays busy.
            BusyMgnt.Busy(StatusInfoLabel, TabRecipientDelivry.Text + "...")

            ' Without a company store the button disables itself. CheckDelivry_CheckedChanged
            ' re-enables it only when theCompanies exists, so it stays off for this dialog.
            If theCompanies Is Nothing Then
                logIt("Unable to access to Company database.", False)
                ButtonDelivryCompany.Enabled = False
                Exit Sub
            End If

            ' Clear first takes SelectCompany's result, but is forced on whenever the list has
            ' items. Phone and Email are enabled only when their helper returns a non-empty
            ' string, and Refresh only when the selection left a Tag.
            ButtonDelivryClear.Enabled = SelectCompany(SetDelivry, Nothing)
            If SetDelivry.Items.Count > 0 Then
                ButtonDelivryClear.Enabled = True
                ButtonDelivryRefresh.Enabled = SetDelivry.Tag IsNot Nothing
                ButtonDelivryPhone.Enabled = Len(GetPhoneAddress(SetDelivry)) > 0
                ButtonDelivryEmail.Enabled = Len(GetEmailAddress(SetDelivry)) > 0

            Else
                ButtonDelivryRefresh.Enabled = False
                ButtonDelivryPhone.Enabled = False
                ButtonDelivryEmail.Enabled = False
            End If
            ' Newly loaded content has no selection, so Delete and Edit start disabled.
            ButtonDelivryDelete.Enabled = False
            ButtonDelivryEdit.Enabled = False

        Catch ex As Exception
            AddError("InvoiceDlg- selected delivry company operation failed.|" & ex.Message)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the company handler but draws on the contact store through SelectContact, with the
    ''' same rules for enabling buttons and the same busy bracket.
    ''' </summary>
    Private Sub ButtonDelivryContact_Click(sender As Object, e As EventArgs) Handles ButtonDelivryContact.Click

        Try
            BusyMgnt.Busy(StatusInfoLabel, TabRecipientDelivry.Text + "...")

            If theCustomers Is Nothing Then
                logIt("Unable to access to Contact database.", False)
                ButtonDelivryContact.Enabled = False
                Exit Sub
            End If

            ButtonDelivryClear.Enabled = SelectContact(SetDelivry, Nothing)
            If SetDelivry.Items.Count > 0 Then
                ButtonDelivryClear.Enabled = True
                ButtonDelivryRefresh.Enabled = SetDelivry.Tag IsNot Nothing
                ButtonDelivryPhone.Enabled = Len(GetPhoneAddress(SetDelivry)) > 0
                ButtonDelivryEmail.Enabled = Len(GetEmailAddress(SetDelivry)) > 0
            Else
                ButtonDelivryRefresh.Enabled = False
                ButtonDelivryPhone.Enabled = False
                ButtonDelivryEmail.Enabled = False
            End If
            ButtonDelivryDelete.Enabled = False
            ButtonDelivryEdit.Enabled = False

        Catch ex As Exception
            AddError("InvoiceDlg- selecting delivry contact operation failed.|" & ex.Message)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try

    End Sub

    Private Sub ButtonDelivryRefresh_Click(sender As Object, e As EventArgs) Handles ButtonDelivryRefresh.Click
        Try
            BusyMgnt.Busy(StatusInfoLabel, TabRecipientDelivry.Text + "...")
            ' The Refresh button stays enabled only while RefreshAddress reports success.
            ButtonDelivryRefresh.Enabled = RefreshAddress(SetDelivry, Nothing)
        Catch ex As Exception
            AddError("InvoiceDlg- refreshing Delivry content operation failed.|" & ex.Message, False)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    Private Sub ButtonDelivryPhone_Click(sender As Object, e As EventArgs) Handles ButtonDelivryPhone.Click
        Try
            ' An empty or missing Tag means no record was picked from a database, so there is
            ' nothing to call. The button disables itself before the busy state starts.
            If SetDelivry.Tag Is Nothing OrElse Len(SetDelivry.Tag.ToString) <= 0 Then
                ButtonDelivryPhone.Enabled = False
                Exit Sub
            End If
            BusyMgnt.Busy(StatusInfoLabel, TabRecipientDelivry.Text + "...")
            ' The button's enabled state follows the result of CallThisNumber.
            ButtonDelivryPhone.Enabled = CallThisNumber(GetPhoneAddress(SetDelivry))
        Catch ex As Exception
            AddError("InvoiceDlg- calling Delivry operation failed.|" & ex.Message, False)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    Private Sub ButtonDelivryEmail_Click(sender As Object, e As EventArgs) Handles ButtonDelivryEmail.Click
        Try
            ' Uses the same Tag guard as the phone handler. Note that the busy text here comes
            ' from LabelDelivry rather than from the tab caption.
            If SetDelivry.Tag Is Nothing OrElse Len(SetDelivry.Tag.ToString) <= 0 Then
                ButtonDelivryEmail.Enabled = False
                Exit Sub
            End If
            BusyMgnt.Busy(StatusInfoLabel, LabelDelivry.Text + "...")
            Dim EmailAddress As String = GetEmailAddress(SetDelivry)

            If Len(EmailAddress) > 0 Then
                ' The address is opened as a mailto URI with the system's default handler. An
                ' empty address disables the button instead.
                AppMgnt.OpenWithDefaultHandler("mailto:" + EmailAddress)
            Else
                ButtonDelivryEmail.Enabled = False
            End If
        Catch ex As Exception
            AddError("InvoiceDlg- using email Delivry operation failed.|" & ex.Message, False)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    Private Sub CheckDelivry_CheckedChanged(sender As Object, e As EventArgs) Handles CheckDelivry.CheckedChanged
        Try
            ' Checking the box copies the recipient entries into the delivery list. Unchecking
            ' copies nothing back, and the copied entries stay in the delivery list.
            If CheckDelivry.Checked Then
                If SetRecipient.Items IsNot Nothing Then
                    CopyToLV(SetRecipient, SetDelivry)
                Else
                    CopyToLV(SetDelivry, SetRecipient)
                End If
            End If
            ' While the box is checked, the delivery list and its toolbars are disabled so the
            ' delivery address mirrors the recipient. Unchecking makes them editable again.
            SetDelivry.Enabled = Not CheckDelivry.Checked
            ToolDelivryContent.Enabled = Not CheckDelivry.Checked
            ToolDelivry.Enabled = Not CheckDelivry.Checked
            If SetDelivry.Items.Count <= 0 Then ButtonDelivryClear.Enabled = False

            ' The company and contact buttons change only when their backing store exists, so a
            ' button disabled for a missing database is not turned back on here.
            If theCompanies IsNot Nothing Then
                ButtonDelivryCompany.Enabled = Not CheckDelivry.Checked
            End If

            If theCustomers IsNot Nothing Then
                ButtonDelivryContact.Enabled = Not CheckDelivry.Checked
            End If

        Catch ex As Exception
            AddError("InvoiceDlg- selecting same recipient and delivry adress operation failed.|" & ex.Message)
        End Try

    End Sub

    Private Sub ButtonDelivryEdit_Click(sender As Object, e As EventArgs) Handles ButtonDelivryEdit.Click

        Try
            ' newValue starts as the current item text and is written back only when
            ' DialogTextResult returns True. SubItems(1) requires a second column; if it is
            ' missing, the exception is caught and logged.
            If SetDelivry.SelectedItems.Count > 0 Then
                Dim newValue As String = SetDelivry.SelectedItems(0).Text
                If DialogTextResult(newValue, SetDelivry.SelectedItems(0).SubItems(1).Text) Then
                    SetDelivry.SelectedItems(0).Text = newValue
                End If

            Else
                ButtonDelivryEdit.Enabled = False
            End If
        Catch ex As Exception
            AddError("InvoiceDlg- editing Delivry selection operation failed.|" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same confirm-and-remove flow as the recipient delete: only the first selected item is
    ''' removed, and Edit and Delete are disabled afterwards.
    ''' </summary>
    Private Sub ButtonDelivryDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelivryDelete.Click
        Try
            If SetDelivry.SelectedItems.Count > 0 Then
                If DialogTrueFalse(currentLanguage.GetMessage(17) + vbCrLf + vbCrLf + vbTab + SetDelivry.SelectedItems(0).Text) Then
                    SetDelivry.Items.Remove(SetDelivry.SelectedItems(0))
                    ButtonDelivryDelete.Enabled = False
                    ButtonDelivryEdit.Enabled = False
                End If
            Else
                ButtonDelivryDelete.Enabled = False
            End If

        Catch ex As Exception
            AddError("InvoiceDlg- deleting Delivry selection operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonDelivryClear_Click(sender As Object, e As EventArgs) Handles ButtonDelivryClear.Click
        Try

            ' Clears items, groups, columns and Tag after confirmation, so the phone and email
            ' handlers then exit at their Tag guard.
            If SetDelivry.Items IsNot Nothing AndAlso DialogTrueFalse(currentLanguage.GetMessage(9)) Then
                SetDelivry.Items.Clear()
                SetDelivry.Groups.Clear()
                SetDelivry.Columns.Clear()
                SetDelivry.Tag = Nothing
                ButtonDelivryClear.Enabled = False
                ButtonDelivryDelete.Enabled = False
                ButtonDelivryEdit.Enabled = False
            End If
        Catch ex As Exception
            AddError("InvoiceDlg- clearing Delivry selection operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolCustomClear_Click(sender As Object, e As EventArgs) Handles ToolCustomClear.Click
        Try
            ' Rows are cleared only when the user confirms, but the toolbar is refreshed either
            ' way.
            If DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgsure)) Then DataGridCustom.Rows.Clear()
            EnableToolBarCustom()
        Catch ex As Exception
            AddError("InvoiceDlg- custom clear list operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolCustomExport_Click(sender As Object, e As EventArgs) Handles ToolCustomExport.Click
        Try
            ' Before exporting, the user is asked whether to split cells, and the answer is passed
            ' as the third argument. The second argument is the name used for the export.
            ExportGridToCSV(DataGridCustom, "CustomExportInvoice", DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgdosplitcell)))
        Catch ex As Exception
            AddError("InvoiceDlg- Custom export operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolCustomImport_Click(sender As Object, e As EventArgs) Handles ToolCustomImport.Click
        Try
            ' Same prompt as export. The answer controls how imported cells are split into the
            ' grid.
            ImportGridFromCSV(DataGridCustom, "CustomImportInvoice", DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgdosplitcell)))
        Catch ex As Exception
            AddError("InvoiceDlg- Custom import operation failed.|" & ex.Message)
        End Try
    End Sub


    Private Sub ToolCustomDefaultValue_Click(sender As Object, e As EventArgs) Handles ToolCustomDefaultValue.Click
        logIt("Ask to display customer custom items to update columns view of main table.", False)
        Try
            ' The dictionary is created on first use. Each non-empty first-column value is added
            ' once, with False. Keys already present keep their current value. Example: rows "A",
            ' "B", "A", where "A" is already True, add only "B" and leave "A" True.
            If customValueList Is Nothing Then
                customValueList = New Dictionary(Of String, Boolean)
            End If
            For Each row As DataGridViewRow In DataGridCustom.Rows
                If row.Cells(0).Value IsNot Nothing AndAlso Not customValueList.ContainsKey(row.Cells(0).Value.ToString) Then
                    customValueList.Add(row.Cells(0).Value.ToString, False)
                End If
            Next
            ' The check list dialog receives the shared dictionary.
            If customValueList IsNot Nothing Then DialogCheckList(customValueList)
        Catch ex As Exception
            AddError("InvoiceDlg- setting default customer customs operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolCustomSetDefault_Click(sender As Object, e As EventArgs) Handles ToolCustomSetDefault.Click
        Try
            BusyMgnt.Busy(StatusInfoLabel, "Preferences...")
            ' Converts the grid into a Collection and stores it under the key "Custom" for this
            ' form. There is no Finally, so each branch calls NotBusy itself, and only full
            ' success shows "Ok!".
            Dim theList As New Collection
            If DGVtoCollection(theList, DataGridCustom) Then
                If Not SetPreferencesCollList("Custom", theList, Me.Name) Then
                    AddError("InvoiceDlg- recording default custom values operation failed.")
                    BusyMgnt.NotBusy(StatusInfoLabel)
                Else
                    BusyMgnt.NotBusy(StatusInfoLabel, "Ok!")
                End If
            Else
                AddError("InvoiceDlg- building list of default custom values operation failed.")
                BusyMgnt.NotBusy(StatusInfoLabel)
            End If
        Catch ex As Exception
            AddError("InvoiceDlg- setting default custom values operation failed.|" & ex.Message)
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub


    Private Sub DataGridCustom_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellContentClick

    End Sub

    ''' <summary>
    ''' Ending a cell edit, adding rows and deleting rows all call EnableToolBarCustom, so the
    ''' custom toolbar always matches the grid's current content.
    ''' </summary>
    Private Sub DataGridCustom_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellEndEdit
        Try
            EnableToolBarCustom()
        Catch ex As Exception
            AddError("InvoiceDlg- editing custom cell operation failed.|" & ex.Message)
        End Try

    End Sub

    Private Sub DataGridCustom_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridCustom.DataError
        Try
            ' Grid data errors go to the shared DataErrorDGV routine instead of the grid's default
            ' error dialog.
            DataErrorDGV(sender, e)
        Catch ex As Exception
            AddError("InvoiceDlg- custom table operation failed.|" & ex.Message, False)
        End Try

    End Sub

    Private Sub DataGridCustom_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridCustom.RowsAdded
        Try
            EnableToolBarCustom()
        Catch ex As Exception
            AddError("InvoiceDlg- adding custom row operation failed.|" & ex.Message)
        End Try

    End Sub

    Private Sub DataGridCustom_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridCustom.UserDeletedRow
        Try
            EnableToolBarCustom()
        Catch ex As Exception
            AddError("InvoiceDlg- deleting custom row operation failed.|" & ex.Message)
        End Try

    End Sub

    Private Sub ToolNotesFile_Click(sender As Object, e As EventArgs) Handles ToolNotesFile.Click
        Try
            ' InsertNotesFromFile fills TextInformation from a file.
            InsertNotesFromFile(TextInformation)
        Catch ex As Exception
            AddError("InvoiceDlg- setting notes operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolNotesSetDefault_Click(sender As Object, e As EventArgs) Handles ToolNotesSetDefault.Click
        Try
            BusyMgnt.Busy(StatusInfoLabel, "Preferences...")
            ' The current notes text becomes the default stored under the key "Notes" for this
            ' form.
            SetPreferences("Notes", TextInformation.Text, Me.Name)
            BusyMgnt.NotBusy(StatusInfoLabel, "Ok!")
        Catch ex As Exception
            AddError("InvoiceDlg- setting default notes operation failed.|" & ex.Message)
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    Private Sub ToolProductServiceSelect_Click(sender As Object, e As EventArgs) Handles ToolProductServiceSelect.Click
        Try
            ' Without a product store the button disables itself and the picker does not open.
            If theProducts Is Nothing Then
                logIt("Unable to access to Product database.", False)
                ToolProductServiceSelect.Enabled = False
                Exit Sub
            End If
            Dim theSelect As String = SelectProduct()
            ' SelectProduct returns a single string whose fields are separated by "]|[", and Split
            ' breaks it into theItem.
            Dim theItem As String() = Split(theSelect, "]|[")
        Catch ex As Exception
            AddError("InvoiceDlg- selecting product-service operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolProductServiceAdd_Click(sender As Object, e As EventArgs) Handles ToolProductServiceAdd.Click
        Try
            ' Add and Change both use DisplayRowProductService, and only the dialog mode differs
            ' (dlgAdd here, dlgEdit below).
            DisplayRowProductService(displayDialogType.dlgAdd)
        Catch ex As Exception
            AddError("InvoiceDlg- adding product-service operation failed.|" & ex.Message)
        End Try

    End Sub


    Private Sub ToolProductServiceChange_Click(sender As Object, e As EventArgs) Handles ToolProductServiceChange.Click

        Try
            DisplayRowProductService(displayDialogType.dlgEdit)
        Catch ex As Exception
            AddError("InvoiceDlg- changing product-service operation failed.|" & ex.Message)
        End Try

    End Sub
End Class
