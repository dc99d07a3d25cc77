Imports System.ComponentModel
Imports LibraryGlobal

Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The third argument is the user's yes/no answer, asked before the export starts. The file
    ''' name is built from the invoice button caption plus "Export".
    ''' </summary>
    Private Sub ToolInvoiceExport_Click(sender As Object, e As EventArgs) Handles ToolInvoiceExport.Click
        Try
            ' Call general function to export bill grid view into CSV file
            Call GridViewMgnt.ExportGridToCSV(DataGridInvoice, ButtonInvoice.Text & "Export", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, vbNullString, False), vbNullString), False)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- exporting bills data operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolInvoiceAdd_Click(sender As Object, e As EventArgs) Handles ToolInvoiceAdd.Click
        ' Local variable
        Dim isValidated As Boolean

        Try
            ' Check access properties
            askBillExchange = vbNullString
            ' askBillExchange is already cleared here, so an early return leaves no earlier
            ' request for the caller.
            If Not OK_Button.Enabled Or theInvoices Is Nothing Then
                logIt("ContactDialog- Unable to add bill from disabled values or unvailable invoice database.", False)
                Return
            End If

            ' Ask whether user wants to add a bill based on current contact data regreded as an insured one
            Select Case DialogMgnt.DialogYesNo(LanguageMgnt.GetClassLabel("InvoiceDB", 28, vbNullString, False), vbNullString, MsgBoxStyle.YesNoCancel)
                ' Only Yes acts; No or Cancel leave the form open with askBillExchange empty.
                Case DialogResult.Yes
                    ' Call Busy manager
                    Call BusyMgnt.Busy(vbNullString, False, False)

                    ' Check overall and update workload from user control otherwise preventUserExit will prevent leaving menu
                    isValidated = CheckBeforeValidate()
                    ' On success the dialog closes and Busy stays on for the caller. On failure
                    ' NotBusy balances the Busy call and the user stays in the form.
                    If isValidated Then
                        ' sending de facto the answer of command line above and return code OK which actually just hide the current form since called one is Modal
                        askBillExchange = True.ToString()
                        ' Set return code OK to main form
                        Me.DialogResult = DialogResult.OK
                    Else
                        ' Ending of process without leaving form: Busy+NotBusy
                        BusyMgnt.NotBusy(False, False)
                    End If
            End Select
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding bill from contact operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridInvoice_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridInvoice.CellContentClick
    End Sub

    ''' <summary>
    ''' e.RowIndex is -1 when a header is double-clicked, which the guard below rejects.
    ''' </summary>
    Private Sub DataGridInvoice_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridInvoice.CellMouseDoubleClick
        Try
            ' Run all intersection of user keys on which CellValueDoubleClick can be activated and row columns
            ' Filter for proper rows containing usefull data to be passed to form access
            If DataGridInvoice.Rows.Count <= 0 Or e.RowIndex < 0 Or e.RowIndex < 0 Then Return
            ' Only a real data row with an id opens an invoice; the grid's new-row placeholder and
            ' rows without an id are ignored. The caller receives "True]|[" followed by the id,
            ' which tells this request apart from the plain "True" sent by adding a bill.
            If Not DataGridInvoice.Rows.Item(e.RowIndex).IsNewRow And DataGridInvoice.Rows.Item(e.RowIndex).Cells("id").Value IsNot Nothing Then
                ' Constituing return parameters for open invoice dialog use
                askBillExchange = True.ToString() & "]|[" & DataGridInvoice.Rows.Item(e.RowIndex).Cells("id").Value.ToString()
                ' Setting parameter to return code OK which is in fact act as cancel of this dialog to pass the row parameters and open the corresponding Invoice dialog
                Me.DialogResult = DialogResult.Cancel
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- double-clicking Invoice Cell content operation failed: " & e.RowIndex & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sorting can scroll the selected row out of view, so after the sort settings are saved it is
    ''' brought back to the top.
    ''' </summary>
    Private Sub DataGridInvoice_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridInvoice.ColumnHeaderMouseClick
        Try
            ' Test sort conf array saved
            Call GridViewMgnt.SaveSortConfDGV(DataGridInvoice, e.ColumnIndex, vbNullString)

            ' memorizing the current selected row 0 which came from previous sorting
            If DataGridInvoice.SelectedRows.Count > 0 AndAlso Not DataGridInvoice.SelectedRows.Item(0).Displayed Then
                ' Setting the selected row to be on top
                DataGridInvoice.FirstDisplayedScrollingRowIndex = DataGridInvoice.SelectedRows.Item(0).Index
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- clicking header invoice grid operation failed: " & e.RowIndex & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Handling DataError stops the grid from showing its own default error dialog.
    ''' </summary>
    Private Sub DataGridInvoice_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridInvoice.DataError
        Try
            Call GridViewMgnt.DataErrorDGV(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- invoice table operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' RowsAdded can report a batch of rows, so the label takes the grid total rather than counting
    ''' events. New rows are re-sorted on the current sort column, in its current direction.
    ''' </summary>
    Private Sub DataGridInvoice_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridInvoice.RowsAdded
        Try
            ' Number of invoice count update and automatically launch sort lasy invoice first
            ToolInvoiceCount.Text = DataGridInvoice.RowCount.ToString()

            ' Only if there is some rows
            If DataGridInvoice.Rows IsNot Nothing And DataGridInvoice.SortedColumn IsNot Nothing Then
                DataGridInvoice.Sort(DataGridInvoice.SortedColumn, If(DataGridInvoice.SortOrder = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending))
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding Invoice row operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' enforce ToolInvoiceExport button state - Can adjust to required conditions
            ToolInvoiceExport.Enabled = CBool(DataGridInvoice.RowCount > 0)
        End Try
    End Sub

    ''' <summary>
    ''' Removing rows does not change the order of the others, so no re-sort is needed here.
    ''' </summary>
    Private Sub DataGridInvoice_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridInvoice.RowsRemoved
        Try
            ' Number of Invoice count
            ToolInvoiceCount.Text = DataGridInvoice.RowCount.ToString()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- removing Invoice row operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' enforce ToolInvoiceExport button state
            ToolInvoiceExport.Enabled = CBool(DataGridInvoice.RowCount > 0)
        End Try
    End Sub

    Private Sub DataGridInvoice_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridInvoice.SelectionChanged
    End Sub

    ''' <summary>
    ''' Enabled is checked again after the log is shown, so the button stays enabled only while the
    ''' log still reports errors.
    ''' </summary>
    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click
        Try
            ' Error List Manager
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ' Display Errorlist
                ErrorListMgnt.theErrorList.Display()

                ' Look for at least one error in the log to display status button
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- displaying status Error operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
End Class
