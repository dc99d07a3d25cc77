' Event handlers for the company dialog's invoice tab, its tab-switching buttons, the address
' splitter and the error-list button. The invoice add tool and a double-click on an invoice row
' both store a request in askBillExchange and then close the dialog through DialogResult. Add
' returns OK with the value "True", while double-click returns Cancel with "True" and the row id,
' so whatever reads the result can tell the two apart. Row add and remove events keep the count
' label and the export tool in step with the grid.
Imports LibraryGlobal

Partial Public Class CompanyDialog
    Inherits System.Windows.Forms.Form

    Private Sub ToolInvoiceExport_Click(sender As Object, e As EventArgs) Handles ToolInvoiceExport.Click
        Try
            ' The file name is built from the invoice button's caption plus "Export". The third
            ' argument is the user's answer to a localized true/false question, asked before the
            ' export starts.
            GridViewMgnt.ExportGridToCSV(DataGridInvoice, ButtonInvoice.Text & "Export", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell)))
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- exporting bills data operation failed|" & ex.Message)
        End Try

    End Sub

    Private Sub ToolInvoiceAdd_Click(sender As Object, e As EventArgs) Handles ToolInvoiceAdd.Click
        Try
            ' Cleared first, so that an early return or a failed validation leaves no request from
            ' an earlier click.
            Me.askBillExchange = Nothing
            If Me.OK_Button.Enabled = False Or Me.theInvoices Is Nothing Then
                logIt(Me.InfoLabel & "- Unable to add bill from disabled values or unvailable invoice database.")
                Return
            End If
            ' Nothing happens unless the user confirms the localized question.
            If DialogMgnt.DialogYesNo(LanguageMgnt.GetClassLabel("InvoiceDB", 28)) = MsgBoxResult.Yes Then
                ' The busy state is cleared here only on the failed branch. On success the dialog
                ' closes with it still set.
                BusyMgnt.Busy()
                'if check before validate has passed... and if any invoice has been modified or added, asking to proceed to invoice database
                If CheckBeforeValidate() = True Then
                    ' Unlike the double-click path, no id is attached, and the dialog closes with
                    ' OK instead of Cancel.
                    Me.askBillExchange = True.ToString
                    Me.DialogResult = DialogResult.OK
                Else
                    BusyMgnt.NotBusy()
                End If
            Else
                'nothing is to save
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- adding bill from company operation failed|" & ex.Message)
        End Try
    End Sub

    Private Sub DataGridInvoice_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridInvoice.CellContentClick

    End Sub


    Private Sub DataGridInvoice_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridInvoice.CellMouseDoubleClick
        Try
            ' A negative RowIndex means the double-click was on a header, not on a data row.
            If Me.DataGridInvoice.Rows.Count <= 0 Or e.RowIndex < 0 Or e.RowIndex < 0 Then Return
            ' The grid's new-row placeholder and rows without an id have no invoice to point to,
            ' so they are ignored.
            If Me.DataGridInvoice.Rows(e.RowIndex).IsNewRow Or Me.DataGridInvoice.Rows(e.RowIndex).Cells("id").Value Is Nothing Then
                'nothing to do
            Else
                ' The value has the form flag "]|[" id. For example, id 42 gives "True]|[42",
                ' which a reader can split on the "]|[" separator.
                Me.askBillExchange = True.ToString & "]|[" & Me.DataGridInvoice.Rows(e.RowIndex).Cells("id").Value.ToString
                Me.DialogResult = DialogResult.Cancel
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- double-clicking Invoice Cell content operation failed: " & e.RowIndex & "|" & ex.Message, False, False)
        End Try
    End Sub

    Private Sub DataGridInvoice_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridInvoice.ColumnHeaderMouseClick

        Try
            ' The clicked column's sort is saved first. If the sort then pushes the selected row
            ' out of view, the grid scrolls so that row is the first one displayed.
            GridViewMgnt.SaveSortConfDGV(DataGridInvoice, e.ColumnIndex)
            If Me.DataGridInvoice.SelectedRows.Count > 0 AndAlso Me.DataGridInvoice.SelectedRows.Item(0).Displayed = False Then Me.DataGridInvoice.FirstDisplayedScrollingRowIndex = Me.DataGridInvoice.SelectedRows.Item(0).Index
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- clicking header invoice grid operation failed: " & e.RowIndex & "|" & ex.Message, False, False)
        End Try

    End Sub

    Private Sub DataGridInvoice_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridInvoice.DataError
        Try
            ' All grid data errors go to the shared handler, so this grid behaves like the others
            ' that use it.
            GridViewMgnt.DataErrorDGV(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- invoice table operation failed.|" & ex.Message, False, False)
        End Try
    End Sub

    Private Sub DataGridInvoice_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridInvoice.RowsAdded
        Try
            Me.ToolInvoiceCount.Text = Me.DataGridInvoice.RowCount.ToString
            ' With no sorted column there is nothing to re-apply. Otherwise rows added later are
            ' sorted on that column in its current direction.
            If Me.DataGridInvoice.Rows Is Nothing Or Me.DataGridInvoice.SortedColumn Is Nothing Then Return
            ' Only Descending maps to descending. Ascending and any other SortOrder re-sort
            ' ascending, so new rows land in their sorted place.
            Me.DataGridInvoice.Sort(Me.DataGridInvoice.SortedColumn, If(Me.DataGridInvoice.SortOrder = System.Windows.Forms.SortOrder.Descending, System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending))
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- adding Invoice row operation failed.|" & ex.Message, False, False)
        Finally
            ' Being in Finally, this still runs if the re-sort throws. Export stays enabled only
            ' while the grid has at least one row.
            Me.ToolInvoiceExport.Enabled = If(Me.DataGridInvoice.RowCount > 0, True, False)
        End Try
    End Sub

    Private Sub DataGridInvoice_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridInvoice.RowsRemoved
        Try
            ' RowCount is read after the removal, so the label shows the remaining rows.
            Me.ToolInvoiceCount.Text = Me.DataGridInvoice.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- removing Invoice row operation failed.|" & ex.Message, False, False)
        Finally
            Me.ToolInvoiceExport.Enabled = If(Me.DataGridInvoice.RowCount > 0, True, False)
        End Try
    End Sub

    Private Sub DataGridInvoice_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridInvoice.SelectionChanged
    End Sub

    Private Sub ButtonIdentity_Click(sender As Object, e As EventArgs) Handles ButtonIdentity.Click
        Try
            ' Each tab button disables itself and enables the other three, so the one disabled
            ' button marks the visible tab. The three handlers below follow the same pattern.
            Me.TabCompany.SelectedTab = Me.TabIdentity
            Me.ButtonIdentity.Enabled = False
            Me.ButtonDetails.Enabled = True
            Me.ButtonHistory.Enabled = True
            Me.ButtonInvoice.Enabled = True
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- selecting identity tab operation failed.|" & ex.Message, False, False)
        End Try
    End Sub

    Private Sub ButtonDetails_Click(sender As Object, e As EventArgs) Handles ButtonDetails.Click
        Try
            Me.TabCompany.SelectedTab = Me.TabDetail
            Me.ButtonIdentity.Enabled = True
            Me.ButtonDetails.Enabled = False
            Me.ButtonHistory.Enabled = True
            Me.ButtonInvoice.Enabled = True
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- selecting detail tab operation failed.|" & ex.Message, False, False)
        End Try
    End Sub

    Private Sub ButtonHistory_Click(sender As Object, e As EventArgs) Handles ButtonHistory.Click
        Try
            Me.TabCompany.SelectedTab = Me.TabHistory
            Me.ButtonIdentity.Enabled = True
            Me.ButtonDetails.Enabled = True
            Me.ButtonHistory.Enabled = False
            Me.ButtonInvoice.Enabled = True
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- selecting history tab operation failed.|" & ex.Message, False, False)
        End Try
    End Sub

    Private Sub ButtonInvoice_Click(sender As Object, e As EventArgs) Handles ButtonInvoice.Click
        Try
            Me.TabCompany.SelectedTab = Me.TabInvoice
            Me.ButtonIdentity.Enabled = True
            Me.ButtonDetails.Enabled = True
            Me.ButtonHistory.Enabled = True
            Me.ButtonInvoice.Enabled = False
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- selecting invoice tab operation failed.|" & ex.Message, False, False)
        End Try
    End Sub


    Private Sub SplitVertical_Paint(sender As Object, e As PaintEventArgs) Handles AddressContainer.Paint
        Try
            ' Draw a GripImage if the property is set to True.
            Dim theSplitVertical As SplitContainer = sender
            ' The width is forced to 9 on every paint, so the grip is always drawn on a band of
            ' the same size.
            If Not theSplitVertical.SplitterWidth = 9 Then theSplitVertical.SplitterWidth = 9
            ' The "Splitter" preference in the "Global" section defaults to True, so the grip is
            ' drawn unless it has been turned off.
            If PreferencesMgnt.GetPreferences("Splitter", True, "Global") = True Then
                ' The resource image is disposed at the end of each paint.
                Using miniSplitVertical As Image = My.Resources.SplitVertical
                'default centering mode: middle
                Dim locDefault As Point = theSplitVertical.SplitterRectangle.Location
                ' Only Y is shifted, so the image keeps the splitter's left edge and is centred
                ' vertically. For example, a splitter 300 high with an image 40 high moves Y down
                ' by (300 - 40) / 2 = 130.
                locDefault.Y += (theSplitVertical.SplitterRectangle.Height - miniSplitVertical.Height) / 2
                Dim newRectangle As New Rectangle() With {.Location = locDefault, .Size = miniSplitVertical.Size}
                ' The whole source image is drawn at its own pixel size into the computed
                ' rectangle.
                e.Graphics.DrawImage(miniSplitVertical, newRectangle, 0, 0, miniSplitVertical.Width, miniSplitVertical.Height, GraphicsUnit.Pixel)
                End Using
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- painting vertical splitter content operation failed.|" & ex.Message, False, False)
        End Try
    End Sub

    Private Sub SplitVertical_Resize(sender As Object, e As EventArgs) Handles AddressContainer.Resize

    End Sub

    Private Sub AddressContainer_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles AddressContainer.SplitterMoved

    End Sub


    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click
        Try
            ' Nothing happens when no error list exists. After the list is shown, the button's
            ' enabled state follows the list's stateErrorList.
            If Not ErrorListMgnt.theErrorList Is Nothing Then
                ErrorListMgnt.theErrorList.Display()
                Me.StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(Me.InfoLabel & "- displaying status Error operation failed.|" & ex.Message, False, False)
        End Try
    End Sub
End Class
