' Manages the colleague, custom-field and invoice grids of the company dialog. Adding a colleague
' lets the user pick a contact through theCustomers, maps the returned fields onto
' DataGridColleague columns by name, and appends one row. Remove, clear, export, import, phone and
' display then act on that grid and its selection. Selection, row and value events of both grids
' re-run EnableToolBarColleague or EnableToolBarCustom so the buttons follow the grid state, and
' row add or remove events refresh the count labels. Changing the invoice type reloads
' DataGridInvoice from theInvoices, filtered by currentId and an address category, and non-empty
' handlers report exceptions through ErrorListMgnt.AddError.
Imports LibraryGlobal

Partial Public Class CompanyDialog
    Inherits System.Windows.Forms.Form

#Region "Colleagues grid management"
    ''' <summary>
    ''' Builds one colleague row from a contact the user selects. Each grid cell is filled only when
    ''' the column exists both in the returned Contacts table and in DataGridColleague, so either
    ''' side may lack a column without breaking the add.
    ''' </summary>
    Private Sub ToolColleagueAdd_Click(sender As Object, e As EventArgs) Handles ToolColleagueAdd.Click
        Dim theContact As DataSet = Nothing
        Try
            If theCustomers Is Nothing Then
                ' Without the customer object no contact can be selected, so the handler only logs
                ' and leaves. The Finally block still runs on this early exit.
                logIt("Unable to access to Company database.")
                Exit Sub
            End If

            'To add colleagues, they must be selected from Contact table and added to the grid
            BusyMgnt.Busy(StatusInfoLabel, ToolColleagueLabel.Text & "...", False, Nothing)

            'Desapply selected lines and fields on all rows
            GridViewMgnt.UnselectedRowsToFalse(DataGridColleague, False)

            'Get contact list filtered on Colleague: return ID;Company;Lastname;Firstname;Email
            Dim resultArray() As String = theCustomers.SelectContactFromTable(theContact, False, ToolColleagueLabel.Text)

            ' Only the first returned field is checked before the row is built. The code then
            ' indexes resultArray by table ordinals, so a shorter array would raise and be caught
            ' below.
            BusyMgnt.Busy(Nothing, False, False)
            ' Nothing comes back when the book has no contact. Len returns 0 for Nothing as well as
            ' for an empty string, so no row is added unless the first returned field has text.
            If resultArray IsNot Nothing AndAlso Len(resultArray(0)) > 0 Then
                'ID;Company;Lastname;Firstname;Email
                'Integrate values in columns of grid
                Dim index As Integer = 0
                ' The cell values are placed by grid column index, so their order in the array
                ' does not depend on the order of the contact fields.
                Dim column As Integer = 0
                ' The array has one slot per grid column. Slots that no mapping fills stay
                ' Nothing, which leaves those cells empty in the new row.
                Dim value(DataGridColleague.Columns.Count - 1) As String

                'Add id from contact in colleague
                If theContact.Tables("Contacts").Columns.Contains("id") Then
                    ' The position in resultArray is taken from the column ordinal in the Contacts
                    ' table. The returned fields are therefore read as if they follow that table's
                    ' column order.
                    index = theContact.Tables("Contacts").Columns("id").Ordinal
                    If DataGridColleague.Columns.Contains("id") Then
                        column = DataGridColleague.Columns.Item("id").Index
                        ' The grid keeps the contact id, which ties the colleague row to its
                        ' Contacts record.
                        value(column) = resultArray(index).ToString
                    End If
                End If

                'Add changed from contact in colleague
                If theContact.Tables("Contacts").Columns.Contains("changed") Then
                    index = theContact.Tables("Contacts").Columns("changed").Ordinal
                    If DataGridColleague.Columns.Contains("changed") Then
                        column = DataGridColleague.Columns.Item("changed").Index
                        ' A value is written only if it parses as a date, and it is shown in the
                        ' current culture's short date form. A non-date value leaves the cell
                        ' empty rather than failing the add.
                        If IsDate(resultArray(index).ToString) Then value(column) = CDate(resultArray(index).ToString).ToShortDateString
                    End If
                End If

                'Add Lastname from contact in colleague
                If theContact.Tables("Contacts").Columns.Contains("Lastname") Then
                    index = theContact.Tables("Contacts").Columns("Lastname").Ordinal
                    If DataGridColleague.Columns.Contains("Lastname") Then
                        column = DataGridColleague.Columns.Item("Lastname").Index
                        ' This step must run before the Firstname step, because that step appends
                        ' to the same Lastname cell.
                        value(column) = resultArray(index).ToString
                    End If
                End If
                'Add Firstname from contact in colleague in Lastname
                If theContact.Tables("Contacts").Columns.Contains("Firstname") Then
                    ' The first name has no column of its own and is appended to the Lastname
                    ' cell. For example, "Martin" and "Anne" give "Martin Anne".
                    index = theContact.Tables("Contacts").Columns("Firstname").Ordinal
                    If DataGridColleague.Columns.Contains("Lastname") Then
                        column = DataGridColleague.Columns.Item("Lastname").Index
                        ' If Lastname was never set, the Nothing slot concatenates as an empty
                        ' string. This gives " Anne", and the Trim below reduces it to "Anne".
                        value(column) &= " " & resultArray(index).ToString
                        value(column) = Trim(value(column))
                    End If
                End If

                'Add Phone from contact in colleague
                If theContact.Tables("Contacts").Columns.Contains("Phone") Then
                    index = theContact.Tables("Contacts").Columns("Phone").Ordinal
                    If DataGridColleague.Columns.Contains("Phone") Then
                        column = DataGridColleague.Columns.Item("Phone").Index
                        value(column) = resultArray(index).ToString
                    End If
                End If

                'Add JobTitle from contact in colleague
                If theContact.Tables("Contacts").Columns.Contains("JobTitle") Then
                    index = theContact.Tables("Contacts").Columns("JobTitle").Ordinal
                    If DataGridColleague.Columns.Contains("JobTitle") Then
                        column = DataGridColleague.Columns.Item("JobTitle").Index
                        value(column) = resultArray(index).ToString
                    End If
                End If

                'Add Email from contact in colleague
                If theContact.Tables("Contacts").Columns.Contains("Email") Then
                    index = theContact.Tables("Contacts").Columns("Email").Ordinal
                    If DataGridColleague.Columns.Contains("Email") Then
                        column = DataGridColleague.Columns.Item("Email").Index
                        value(column) = resultArray(index).ToString
                    End If
                End If

                ' AddRow reports failure with a negative index. The failure is only logged, and no
                ' exception is raised.
                Dim indexRow As Integer = GridViewMgnt.AddRow(DataGridColleague, value, True)
                If indexRow < 0 Then logIt("Unable to add new colleague line.")

            End If 'If Len(ResultArray(0))>0

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding selected colleague operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' The dataset reference is dropped and the busy state ends on every path, including
            ' the early exit and the catch.
            theContact = Nothing
            BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected colleague rows after the user confirms. The confirmation text lists the
    ''' content of those rows.
    ''' </summary>
    Private Sub ToolColleagueRemove_Click(sender As Object, e As EventArgs) Handles ToolColleagueRemove.Click
        logIt("Ask to delete selected Colleague.")
        Try
            If DataGridColleague.SelectedRows.Count > 0 Then

                ' The rows' cell contents are gathered into one text, joined by spaces, to show
                ' the user exactly what will be deleted.
                Dim questionDelete As String = GridViewMgnt.GetSelectedRowsContent(DataGridColleague, True, False, " ", True, -1)

                ' The message text comes from the language table, so its wording follows the
                ' current language.
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.GetClassLabel("Contact", 33, Nothing, False) & vbNewLine & questionDelete, Application.ProductName) Then
                    For Each item As DataGridViewRow In DataGridColleague.SelectedRows
                        ' Each removal raises RowsRemoved, which updates ToolColleagueCount.
                        DataGridColleague.Rows.Remove(item)
                    Next
                Else
                    logIt("Colleague deletion is cancelled.")
                End If

            Else
                ' With nothing selected, the button is disabled instead of showing an empty
                ' confirmation. It stays off until EnableToolBarColleague runs again on a
                ' selection or row event.
                ToolColleagueRemove.Enabled = False
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- removing selected colleague(s) operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolColleagueDisplay_Click(sender As Object, e As EventArgs) Handles ToolColleagueDisplay.Click
        Try
            If DataGridColleague.SelectedRows.Count > 0 Then
                ' The selected-row check is repeated here because the button can still be clicked
                ' while its state lags behind the grid selection.
                DisplayRowColleague()
            Else
                ToolColleagueDisplay.Enabled = False
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying selected colleague operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Dials the value in the third cell of the selected colleague row. The button stays disabled
    ''' whenever no usable number is found.
    ''' </summary>
    Private Sub ToolColleaguePhone_Click(sender As Object, e As EventArgs) Handles ToolColleaguePhone.Click
        Try
            ' Disabling first means that every early exit below leaves the button off.
            ToolColleaguePhone.Enabled = False

            If DataGridColleague.SelectedRows.Count <= 0 Then
                If DataGridColleague.SelectedCells.Count <= 0 Then
                    Exit Sub
                Else
                    ' A cell selection is promoted to a full-row selection so that SelectedRows(0)
                    ' exists below. This raises SelectionChanged, which re-runs
                    ' EnableToolBarColleague.
                    DataGridColleague.SelectedCells(0).OwningRow.Selected = True
                End If
            End If

            'Get selected name and company names
            If Not DataGridColleague.SelectedRows(0).Cells.Item(2).Value Is Nothing Then
                ' A missing or empty number ends the call attempt without an error.
                If Len(DataGridColleague.SelectedRows(0).Cells.Item(2).Value.ToString) <= 0 Then Exit Sub
            Else
                Exit Sub
            End If
            ' The button is turned back on only once a non-empty value is confirmed.
            ToolColleaguePhone.Enabled = True
            AppMgnt.CallThisNumber(DataGridColleague.SelectedRows(0).Cells.Item(2).Value.ToString, Nothing, True, Nothing)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- phoning to selected colleague operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolColleagueClear_Click(sender As Object, e As EventArgs) Handles ToolColleagueClear.Click
        Try
            ' The user is asked to confirm before the whole list is cleared. A refusal leaves the
            ' grid untouched.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure, Nothing, False) & "[BR][BR][TAB]" & ToolColleagueLabel.Text, Nothing) Then
                DataGridColleague.Rows.Clear()
                ' Clearing raises no selection or row-enter event that would reset the buttons, so
                ' the toolbar is refreshed here.
                EnableToolBarColleague()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- clearing Colleague grid operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolColleagueExport_Click(sender As Object, e As EventArgs) Handles ToolColleagueExport.Click
        Try
            ' The split-cell question is asked first, and its answer is passed to the export. The
            ' user answers it before the export itself starts.
            GridViewMgnt.ExportGridToCSV(DataGridColleague, "RelationExport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), False)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- exporting Colleague grid operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolColleagueImport_Click(sender As Object, e As EventArgs) Handles ToolColleagueImport.Click
        Try
            ' Unlike the custom import, no split-cell question is asked. Fixed flags and a ";"
            ' separator are used.
            GridViewMgnt.ImportGridFromCSV(DataGridColleague, "RelationImport", False, ";", False, True, False, True)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- importing Colleague grid operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridColleague_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridColleague.CellContentClick

    End Sub

    Private Sub DataGridColleague_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridColleague.DataError
        Try
            ' Handling DataError here keeps the grid's built-in error dialog from appearing. The
            ' shared routine decides how the bad value is reported.
            GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- colleague table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridColleague_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridColleague.MouseDoubleClick
        Try
            ' A double-click opens the same view as the Display button, but only when a row is
            ' selected.
            If DataGridColleague.SelectedRows.Count > 0 Then DisplayRowColleague()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- colleague double click row operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridColleague_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridColleague.RowEnter
        Try
            EnableToolBarColleague()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- entering Colleague row operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridColleague_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridColleague.RowLeave
        Try
            EnableToolBarColleague()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- leaving Colleague row operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridColleague_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridColleague.RowsAdded
        Try
            ' The count is refreshed on both add and remove, so it tracks RowCount whatever
            ' changed the rows.
            ToolColleagueCount.Text = DataGridColleague.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding Colleague row operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridColleague_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridColleague.RowsRemoved
        Try
            ToolColleagueCount.Text = DataGridColleague.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- removing Colleague row operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridColleague_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridColleague.SelectionChanged
        Try
            EnableToolBarColleague()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing Colleague selection operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub DataGridColleague_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridColleague.UserDeletedRow
        Try
            EnableToolBarColleague()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting Colleague row operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion with the keyboard is confirmed here. Cancelling the event keeps the row, and a
    ''' confirmed delete goes on to UserDeletedRow.
    ''' </summary>
    Private Sub DataGridColleague_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridColleague.UserDeletingRow
        Try
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgclearselected, Nothing, False) & "[BR][BR][TAB]" & ToolColleagueLabel.Text, Nothing) = False Then e.Cancel = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting Colleague row operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    'Enable button as soon as one or more lines are selected
    Private Sub EnableToolBarCustom()
        Try
            ' The buttons whose state depends on DataGridCustom are gathered and passed together
            ' to EnableToolButtonFromGrid.
            Dim buttonList As New Collection

            If Not buttonList Is Nothing Then
                buttonList.Add(ButtonCustomClear)
                buttonList.Add(ButtonCustomExport)
                GridViewMgnt.EnableToolButtonFromGrid(DataGridCustom, buttonList)
                ' The list is emptied and released after each call, because a new list is built
                ' every time.
                buttonList.Clear()
            End If
            buttonList = Nothing

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- enabling Custom buttons operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonCustomClear_Click(sender As Object, e As EventArgs) Handles ButtonCustomClear.Click
        Try
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure, Nothing, False) & "[BR][BR][TAB]" & LabelCustom.Text, Nothing) Then
                ' The full clear is confirmed like the colleague clear and is followed by a
                ' toolbar refresh.
                DataGridCustom.Rows.Clear()
                EnableToolBarCustom()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- Custom clear list operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonCustomExport_Click(sender As Object, e As EventArgs) Handles ButtonCustomExport.Click
        Try
            ' The export mirrors the colleague export, with its own file name and the same
            ' split-cell question.
            GridViewMgnt.ExportGridToCSV(DataGridCustom, "CustomExport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), False)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- Custom export operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonCustomImport_Click(sender As Object, e As EventArgs) Handles ButtonCustomImport.Click
        Try
            ' The split-cell answer is passed in the third position, where the colleague import
            ' passes a fixed False.
            GridViewMgnt.ImportGridFromCSV(DataGridCustom, "CustomImport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), ";", False, True, True, False)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- Custom import operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    'Set default value
    Private Sub ButtonCustomDefaultValue_Click(sender As Object, e As EventArgs) Handles ButtonCustomDefaultValue.Click
        ' This logging runs before the Try block, so it happens even if the dialog later fails.
        logIt("Ask to display contact custom items to update columns view of main table")
        Try
            ' The dictionary is a field created on first use. Flags set in earlier dialogs are
            ' therefore kept across clicks.
            If customValueList Is Nothing Then customValueList = New Dictionary(Of String, Boolean)
            For Each item As DataGridViewRow In DataGridCustom.Rows
                If item.Cells(0).Value IsNot Nothing Then
                    ' Only names not already present are added, each unchecked. Repeated clicks
                    ' therefore never duplicate an entry or reset an existing flag.
                    If customValueList.ContainsKey(item.Cells(0).Value.ToString) = False Then customValueList.Add(item.Cells(0).Value.ToString, False)
                End If
            Next
            ' The check-list dialog receives the shared dictionary, so the user's ticks are
            ' recorded in customValueList.
            If customValueList IsNot Nothing Then DialogMgnt.DialogCheckList(customValueList, Nothing, Nothing, False, False, True, Nothing, Nothing)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting default contact customs operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the first-column labels of the custom grid as the "CustomsTableLine" preference of
    ''' "Company".
    ''' </summary>
    Private Sub ToolCustomDefaultLabel_Click(sender As Object, e As EventArgs) Handles ToolCustomDefaultLabel.Click
        Try
            'Get table labels to add to default list
            Dim preferencesRecorded As New Collection
            For Each element As DataGridViewRow In DataGridCustom.Rows
                ' The new-row placeholder is skipped, and so are rows with no label. Duplicate
                ' labels are all kept, because Collection allows them.
                If Not element.IsNewRow Then
                    If element.Cells(0).Value IsNot Nothing Then
                        preferencesRecorded.Add(element.Cells(0).Value.ToString)
                    End If
                End If
            Next

            ' The collection is always created above, so the preference is written even when it is
            ' empty. An empty list overwrites any earlier one.
            If preferencesRecorded IsNot Nothing Then PreferencesMgnt.SetPreferences("CustomsTableLine", preferencesRecorded, "Company")
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting default company customs fields operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    'Cell change
    Private Sub DataGridCustom_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellContentClick
    End Sub

    Private Sub DataGridCustom_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellValueChanged
        Try
            ' Editing a value re-evaluates the Clear and Export buttons.
            EnableToolBarCustom()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing Custon operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCustom_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridCustom.DataError
        Try
            ' The custom grid uses the same DataError routine as the colleague grid.
            GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- custom table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCustom_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.RowEnter
        Try
            EnableToolBarCustom()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- entering Custon operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCustom_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.RowLeave
        Try
            EnableToolBarCustom()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- leaving Custon operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCustom_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridCustom.RowsAdded
        Try
            ' One is subtracted from RowCount, which leaves the grid's new-entry row out of the
            ' count when the grid shows one. For example, three data rows plus that row display 3.
            ToolCustomCount.Text = (DataGridCustom.RowCount - 1)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding Custom row operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCustom_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridCustom.RowsRemoved
        Try
            ' The same count rule applies after a removal.
            ToolCustomCount.Text = (DataGridCustom.RowCount - 1)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- removing Custom row operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCustom_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridCustom.UserDeletedRow
        Try
            ' This runs after the user confirms the deletion, so the buttons reflect the remaining
            ' rows.
            EnableToolBarCustom()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting Custon operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Invoices of customer"
    ''' <summary>
    ''' The click handler has no body. Type changes are handled by SelectedIndexChanged.
    ''' </summary>
    Private Sub ToolInvoiceTypeList_Click(sender As Object, e As EventArgs) Handles ToolInvoiceTypeList.Click

    End Sub

    'Bill type combobox selection change on selected index
    Private Sub ToolInvoiceTypeList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolInvoiceTypeList.SelectedIndexChanged
        ' Reloads DataGridInvoice with this company's invoices for the chosen address role.
        Try

            'Default current type of filter of contact
            Dim _categoryLabel As String = "Address"
            ' The grid is cleared first, so invoices of the previous type do not stay visible if
            ' the reload fails or returns nothing.
            DataGridInvoice.Rows.Clear()

            If ToolInvoiceTypeList.SelectedItem IsNot Nothing Then
                BusyMgnt.Busy(ToolInvoiceTypeList.SelectedItem.ToString, False, False)

                ' The selected text is compared with labels from the language table. Selecting the
                ' translated "LabelShipper" text, for example, gives "Shipper".
                Select Case ToolInvoiceTypeList.SelectedItem.ToString
                    Case LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelShipper", Nothing, False)
                        _categoryLabel = "Shipper"
                    Case LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelRecipient", Nothing, False)
                        _categoryLabel = "Recipient"
                    Case LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelDelivry", Nothing, False)
                        _categoryLabel = "Delivry"
                End Select
            Else
                BusyMgnt.Busy(Nothing, False, False)
            End If 'If ToolInvoiceTypeList.SelectedItem IsNot Nothing Then

            Dim theInvoice As New DataSet

            'Get list of filtered invoices by address
            If theInvoices.GetTable(theInvoice, True, False, Nothing, True, Nothing, False, currentId.ToString, _categoryLabel) Then
                AddressBookMgnt.SetInvoiceGridView(DataGridInvoice, Nothing, theInvoice, True, Nothing, False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- validating bill type operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' The busy state ends whether or not the load succeeded.
            BusyMgnt.NotBusy(False, True)
        End Try
    End Sub
#End Region

End Class
