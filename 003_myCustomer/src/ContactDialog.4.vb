' Keeps the Custom, History and Link grids of the contact dialog in step with their toolbars. The
' History and Link grids each get an editor path (a view object loads the first selected row,
' shows a dialog and writes the confirmed result back into SelectedRows(0)), a confirmed delete
' path, a confirmed clear and CSV export and import through GridViewMgnt. Change and Delete
' buttons depend on selection, so almost every grid event ends in an EnableToolBar call that
' recomputes them. Most handlers catch any exception and report it through ErrorListMgnt.AddError
' instead of letting it reach the form.
Imports LibraryGlobal

Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entering or leaving a Custom row can change what the toolbar may act on, so the Custom
    ''' buttons are recomputed on both events and again after a user deletion.
    ''' </summary>
    Private Sub DataGridCustom_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridCustom.RowEnter
        Try
            EnableToolBarCustom()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- entering Custon operation failed|" + ex.Message)
        End Try
    End Sub


    Private Sub DataGridCustom_RowLeave(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridCustom.RowLeave
        Try
            EnableToolBarCustom()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- leaving Custon operation failed|" + ex.Message)
        End Try
    End Sub


    Private Sub DataGridCustom_RowsAdded(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridCustom.RowsAdded
        Try
            ' Shows one fewer than RowCount, so a grid with 3 rows reads 2; the History counter
            ' further down shows RowCount unchanged. The same formula is repeated on removal so
            ' both events leave the label consistent.
            ToolCustomCount.Text = CInt(DataGridCustom.RowCount - 1)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding Custom row operation failed.|" + ex.Message, False)
        End Try
    End Sub

    Private Sub DataGridCustom_RowsRemoved(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridCustom.RowsRemoved
        Try
            ToolCustomCount.Text = CInt(DataGridCustom.RowCount - 1)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- removing Custom row operation failed.|" + ex.Message, False)
        End Try
    End Sub

    Private Sub DataGridCustom_UserDeletedRow(sender As System.Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridCustom.UserDeletedRow
        Try
            EnableToolBarCustom()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting Custon operation failed|" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the selected History row in place: the status combo column's item list is handed to
    ''' SetFromRow, Display and GetRow so the dialog offers the same status values as the grid. The
    ''' row is written back only when SetFromRow and Display both return True, so cancelling the
    ''' dialog leaves the row untouched. Callers check for a selection first or reach it through the
    ''' Change button, which is disabled when nothing is selected; without a row, SelectedRows(0)
    ''' would throw and the error would be logged.
    ''' </summary>
    Private Sub DisplayRowHistory()
        Try
            Dim currHistory As New HistoryView.ClassHistoryView(logActivity)
            If currHistory IsNot Nothing Then
                If currHistory.SetFromRow(GridViewMgnt.GetFirstSelectedRowToTable(DataGridHistory), False, GridViewMgnt.GetCollFromDGVcombo(ColActionStatus)) Then
                    If currHistory.Display(GridViewMgnt.GetCollFromDGVcombo(ColActionStatus)) Then
                        DataGridHistory.SelectedRows(0).SetValues(currHistory.GetRow(GridViewMgnt.GetCollFromDGVcombo(ColActionStatus)))
                        ' After the edit the row is scrolled into view, because the dialog may
                        ' have been opened on a row that is only partly or not visible.
                        If Not DataGridHistory.SelectedRows(0).Displayed Then
                            DataGridHistory.FirstDisplayedScrollingRowIndex = DataGridHistory.SelectedRows(0).Index
                        End If
                    End If
                End If
                currHistory = Nothing
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- displaying selected History operation failed|" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the user confirmed and the selected rows were removed; a declined
    ''' prompt, an empty selection or an exception all give False. The confirmation text appends the
    ''' History toolbar label to the localized clear-selected message.
    ''' </summary>
    Private Function DeleteHistoryRows() As Boolean
        Dim deleted As Boolean = False
        Try
            If DataGridHistory.SelectedRows.Count > 0 Then
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgclearselected) + "[BR][BR][TAB]" + ToolLabelAction.Text) Then
                    For Each row As DataGridViewRow In DataGridHistory.SelectedRows
                        DataGridHistory.Rows.Remove(row)
                    Next row
                    deleted = True
                End If
            Else
                ToolActionChange.Enabled = False
                ToolActionDelete.Enabled = False
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting rows History operation failed.|" + ex.Message)
        Finally
            EnableToolBarHistory()
        End Try
        Return deleted
    End Function

    ''' <summary>
    ''' Lets GridViewMgnt set the four grid-dependent History buttons from the grid, then forces
    ''' Change and Delete off when no row is selected. The override has to follow the helper call or
    ''' the helper could re-enable them. Add and Import are not in the collection, so their state is
    ''' never changed here.
    ''' </summary>
    Private Sub EnableToolBarHistory()
        Try
            Dim ControlsToEnable As Collection = New Collection
            If ControlsToEnable IsNot Nothing Then
                ControlsToEnable.Add(ToolActionChange)
                ControlsToEnable.Add(ToolActionDelete)
                ControlsToEnable.Add(ToolActionClear)
                ControlsToEnable.Add(ToolActionExport)
                GridViewMgnt.EnableToolButtonFromGrid(DataGridHistory, ControlsToEnable)
                ControlsToEnable.Clear()
                If DataGridHistory.SelectedRows.Count <= 0 Then
                    ToolActionChange.Enabled = False
                    ToolActionDelete.Enabled = False
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- enabling History buttons operation failed.|" + ex.Message)
        End Try
    End Sub

#Region "ToolHistory"
    Private Sub ToolActionAdd_Click(sender As System.Object, e As System.EventArgs) Handles ToolActionAdd.Click
        Try
            ' The new entry is built from scratch with the status combo items, and
            ' GridViewMgnt.UnselectedRowsToFalse runs only after Display returns True, so a
            ' cancelled add leaves the grid and its selection as they were.
            Dim currHistory As New HistoryView.ClassHistoryView(logActivity)
            If currHistory IsNot Nothing Then
                If currHistory.Display(GridViewMgnt.GetCollFromDGVcombo(ColActionStatus)) Then
                    GridViewMgnt.UnselectedRowsToFalse(DataGridHistory)
                    GridViewMgnt.AddRow(DataGridHistory, currHistory.GetRow(GridViewMgnt.GetCollFromDGVcombo(ColActionStatus)), True)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding History operation failed|" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Relies on the Change button being enabled only with a selection, since DisplayRowHistory
    ''' needs SelectedRows(0).
    ''' </summary>
    Private Sub ToolActionChange_Click(sender As System.Object, e As System.EventArgs) Handles ToolActionChange.Click
        Try
            DisplayRowHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing History operation failed|" + ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The Boolean result of DeleteHistoryRows is not needed here because it refreshes the toolbar
    ''' itself.
    ''' </summary>
    Private Sub ToolActionDelete_Click(sender As System.Object, e As System.EventArgs) Handles ToolActionDelete.Click
        Try
            DeleteHistoryRows()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting selected History failed|" + ex.Message)
        End Try
    End Sub

    Private Sub ToolActionClear_Click(sender As System.Object, e As System.EventArgs) Handles ToolActionClear.Click
        Try
            ' Clearing removes every History row, not just the selection, so it asks with the
            ' stronger "sure" message and refreshes the buttons only after a confirmed clear.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure) + "[BR][BR][TAB]" + ToolLabelAction.Text) Then
                DataGridHistory.Rows.Clear()
                EnableToolBarHistory()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting all History operation failed|" + ex.Message)
        End Try
    End Sub

    Private Sub ToolActionExport_Click(sender As System.Object, e As System.EventArgs) Handles ToolActionExport.Click
        Try
            ' The split-cell question is asked while the arguments are evaluated, so the user
            ' answers it before the export starts and the answer becomes the third argument; the
            ' second argument is the History button caption plus "Export".
            GridViewMgnt.ExportGridToCSV(DataGridHistory, ButtonHistory.Text + "Export", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell)))
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- exporting history value operation failed.|" + ex.Message)
        End Try
    End Sub

    Private Sub ToolActionImport_Click(sender As System.Object, e As System.EventArgs) Handles ToolActionImport.Click
        Try
            ' Import takes the History button caption plus "Import", False and a semicolon as its
            ' arguments, and leaves all reading of the data to GridViewMgnt.
            GridViewMgnt.ImportGridFromCSV(DataGridHistory, ButtonHistory.Text + "Import", False, ";")
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- importing history value operation failed.|" + ex.Message)
        End Try
    End Sub
#End Region

#Region "DataGridHistory"
    Private Sub DataGridHistory_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridHistory.CellContentClick

    End Sub

    ''' <summary>
    ''' A value edit can change what EnableToolButtonFromGrid decides, so the buttons are recomputed
    ''' on every cell change.
    ''' </summary>
    Private Sub DataGridHistory_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridHistory.CellValueChanged
        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- cell history changed operation failed.|" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Data errors raised by the grid's own binding or formatting are handed to
    ''' GridViewMgnt.DataErrorDGV together with the event arguments, so how the error is shown or
    ''' suppressed is decided there.
    ''' </summary>
    Private Sub DataGridHistory_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridHistory.DataError
        Try
            GridViewMgnt.DataErrorDGV(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- history table operation failed.|" + ex.Message, False)
        End Try
    End Sub

    Private Sub DataGridHistory_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridHistory.MouseDoubleClick
        Try
            ' Double-clicking empty grid space can leave no row selected; the guard keeps
            ' DisplayRowHistory from reaching SelectedRows(0) without one.
            If DataGridHistory.SelectedRows.Count > 0 Then
                DisplayRowHistory()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- history double click row operation failed|" + ex.Message, False)
        End Try
    End Sub


    Private Sub DataGridHistory_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridHistory.RowEnter
        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- entering History operation failed|" + ex.Message)
        End Try
    End Sub


    Private Sub DataGridHistory_RowLeave(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridHistory.RowLeave
        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- leaving  History operation failed|" + ex.Message)
        End Try
    End Sub

    Private Sub DataGridHistory_RowsAdded(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridHistory.RowsAdded
        Try
            ' Unlike the Custom counter, the History count is shown as RowCount with nothing
            ' subtracted.
            ToolHistoryCount.Text = DataGridHistory.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding History row operation failed.|" + ex.Message, False)
        End Try
    End Sub

    Private Sub DataGridHistory_RowsRemoved(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridHistory.RowsRemoved
        Try
            ToolHistoryCount.Text = DataGridHistory.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- removing History row operation failed.|" + ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Selection changes without a row change (for example Ctrl-click) still alter whether Change
    ''' and Delete apply, so they are handled here as well as on RowEnter and RowLeave.
    ''' </summary>
    Private Sub DataGridHistory_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataGridHistory.SelectionChanged
        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing History operation failed|" + ex.Message)
        End Try
    End Sub

    Private Sub DataGridHistory_UserDeletedRow(sender As System.Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridHistory.UserDeletedRow
        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting History operation failed|" + ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Deleting with the keyboard goes through the same confirmation as the toolbar. If the user
    ''' declines or nothing is selected, the rows stay. The grid's own deletion is always cancelled.
    ''' </summary>
    Private Sub DataGridHistory_UserDeletingRow(sender As System.Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DataGridHistory.UserDeletingRow
        Try
            ' Cancel is set before DeleteHistoryRows runs, so the grid does not remove the row on
            ' its own even if the confirmation or removal throws.
            e.Cancel = True
            DeleteHistoryRows()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting grid History operation failed|" + ex.Message)
        End Try
    End Sub

#End Region

#Region "Tool Link"
    ''' <summary>
    ''' Same edit-in-place flow as DisplayRowHistory, but the dialog receives the form caption and
    ''' no status list, and currLink is released in Finally whether or not the edit succeeded.
    ''' </summary>
    Private Sub DisplayRowLink()
        Dim currLink As ExternalLinkMgnt.ClassExternalLink
        currLink = Nothing

        Try
            currLink = New ExternalLinkMgnt.ClassExternalLink(logActivity)
            If currLink IsNot Nothing Then
                If currLink.SetFromRow(GridViewMgnt.GetFirstSelectedRowToTable(DataGridLink), True) Then
                    If currLink.Display(Me.Text, True) Then
                        DataGridLink.SelectedRows(0).SetValues(currLink.GetRow)
                        If Not DataGridLink.SelectedRows(0).Displayed Then
                            DataGridLink.FirstDisplayedScrollingRowIndex = DataGridLink.SelectedRows(0).Index
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- displaying selected Link operation failed|" + ex.Message)
        Finally
            currLink = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation lists the content of the selected rows from
    ''' GridViewMgnt.GetSelectedRowsContent after the Link label, so the user sees what will go.
    ''' Unlike DeleteHistoryRows there is no Finally: the toolbar is refreshed only after a
    ''' confirmed removal, and an empty selection disables Change and Delete directly.
    ''' </summary>
    Private Function deleteLinkRows() As Boolean
        Dim deleted As Boolean = False
        Try
            If DataGridLink.SelectedRows.Count > 0 Then
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgclearselected) + "[TAB]" + ToolLabelLink.Text + "[BR][TAB]" + GridViewMgnt.GetSelectedRowsContent(DataGridLink) + "[BR][TAB]...") Then
                    For Each row As DataGridViewRow In DataGridLink.SelectedRows
                        DataGridLink.Rows.Remove(row)
                    Next row
                    EnableToolBarLink()
                    deleted = True
                End If
            Else
                ToolLinkChange.Enabled = False
                ToolLinkDelete.Enabled = False
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- delete Link operation failed|" + ex.Message)
        End Try
        Return deleted
    End Function

    ''' <summary>
    ''' Public, so code outside this form can refresh the Link buttons too. It uses the same pattern
    ''' as EnableToolBarHistory: the helper sets the four buttons, then Change and Delete are forced
    ''' off when nothing is selected.
    ''' </summary>
    Public Sub EnableToolBarLink()
        Try
            Dim ControlsToEnable As Collection = New Collection
            If ControlsToEnable IsNot Nothing Then
                ControlsToEnable.Add(ToolLinkChange)
                ControlsToEnable.Add(ToolLinkDelete)
                ControlsToEnable.Add(ToolLinkClear)
                ControlsToEnable.Add(ToolLinkExport)
                GridViewMgnt.EnableToolButtonFromGrid(DataGridLink, ControlsToEnable)
                ControlsToEnable.Clear()
                If DataGridLink.SelectedRows.Count <= 0 Then
                    ToolLinkChange.Enabled = False
                    ToolLinkDelete.Enabled = False
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- enable Link buttons operation failed|" + ex.Message)
        End Try
    End Sub

    Private Sub ToolLinkAdd_Click(sender As System.Object, e As System.EventArgs) Handles ToolLinkAdd.Click
        Try
            ' The existing selection is reset before the dialog opens, so it is reset even when
            ' the user cancels. The link object is built from ExternalLinkMgnt.ExternalType.Link
            ' rather than from logActivity.
            GridViewMgnt.UnselectedRowsToFalse(DataGridLink)
            Dim currLink As New ExternalLinkMgnt.ClassExternalLink(ExternalLinkMgnt.ExternalType.Link)
            If currLink IsNot Nothing Then
                If currLink.Display(Me.Text, True) Then
                    Dim currentRow As String() = currLink.GetRow
                    If currentRow IsNot Nothing Then
                        ' AddRow returns the new row's index. If it returns 4, row 4 is selected;
                        ' a negative result skips the selection but the toolbar is still
                        ' refreshed.
                        Dim rowIndex As Integer = GridViewMgnt.AddRow(DataGridLink, currentRow, False)
                        Select Case rowIndex
                            Case Is >= 0
                                DataGridLink.Rows(rowIndex).Selected = True
                        End Select
                        EnableToolBarLink()
                    End If
                End If
                currLink = Nothing
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding Link operation failed|" + ex.Message)
        End Try
    End Sub

    Private Sub ToolLinkChange_Click(sender As System.Object, e As System.EventArgs) Handles ToolLinkChange.Click
        Try
            ' Checks the selection itself instead of relying only on the button state, because
            ' DisplayRowLink needs SelectedRows(0).
            If DataGridLink.SelectedRows.Count > 0 Then
                DisplayRowLink()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing Link operation failed|" + ex.Message)
        End Try
    End Sub


    Private Sub ToolLinkDelete_Click(sender As System.Object, e As System.EventArgs) Handles ToolLinkDelete.Click
        Try
            deleteLinkRows()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting Link operation failed|" + ex.Message)
        End Try
    End Sub

    Private Sub ToolLinkClear_Click(sender As System.Object, e As System.EventArgs) Handles ToolLinkClear.Click
        Try
            ' Clears every Link row after the "sure" prompt and refreshes the buttons only when
            ' the user confirmed.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure) + "[BR][BR][TAB]" + ToolLabelLink.Text) Then
                DataGridLink.Rows.Clear()
                EnableToolBarLink()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- clear Link operation failed|" + ex.Message)
        End Try
    End Sub

    Private Sub ToolLinkExport_Click(sender As System.Object, e As System.EventArgs) Handles ToolLinkExport.Click
        Try
            ' As with History export, the split-cell answer is collected before
            ' GridViewMgnt.ExportGridToCSV is called.
            GridViewMgnt.ExportGridToCSV(DataGridLink, ButtonLink.Text + "Export", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell)))
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- exporting link data operation failed|" + ex.Message)
        End Try
    End Sub


    Private Sub ToolLinkImport_Click(sender As System.Object, e As System.EventArgs) Handles ToolLinkImport.Click
        Try
            GridViewMgnt.ImportGridFromCSV(DataGridLink, ButtonLink.Text + "Import", False, ";")
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- importing link data operation failed|" + ex.Message)
        End Try
    End Sub

#End Region

#Region "DataGridLink"
    ''' <summary>
    ''' Only cells whose runtime type name is exactly DataGridViewLinkCell react, so clicks on text
    ''' cells do nothing. The Nothing check has to come before IsWebLink, which calls Trim on the
    ''' value.
    ''' </summary>
    Private Sub DataGridLink_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridLink.CellContentClick
        Try
            If TypeName(DataGridLink.Rows(e.RowIndex).Cells(e.ColumnIndex)) = "DataGridViewLinkCell" Then
                If DataGridLink.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing Then
                    Dim linkUri As Uri = Nothing
                    ' Only values that IsWebLink accepts are opened. A relative entry such as
                    ' docs/a.txt fails the absolute parse, and a file: URI parses but its scheme
                    ' is not listed, so both are ignored.
                    If IsWebLink(DataGridLink.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString(), linkUri) Then
                        AppMgnt.OpenWithDefaultHandler(linkUri.AbsoluteUri)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- clicking Link cell content operation failed|" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Trims the text, requires an absolute URI and accepts only the http, https, mailto and ftp
    ''' schemes; Uri stores the scheme in lower case, so "HTTP" also passes. On False, linkUri may
    ''' be Nothing or a parsed URI with another scheme, so callers must use it only after a True
    ''' result. value must not be Nothing.
    ''' </summary>
    Private Function IsWebLink(value As String, ByRef linkUri As Uri) As Boolean
        If Not Uri.TryCreate(value.Trim(), UriKind.Absolute, linkUri) Then
            Return False
        End If
        Return linkUri.Scheme = Uri.UriSchemeHttp OrElse linkUri.Scheme = Uri.UriSchemeHttps OrElse
            linkUri.Scheme = Uri.UriSchemeMailto OrElse linkUri.Scheme = Uri.UriSchemeFtp
    End Function

    ''' <summary>
    ''' Link values edited in the grid are recomputed into the toolbar just as History edits are.
    ''' </summary>
    Private Sub DataGridLink_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridLink.CellValueChanged
        Try
            EnableToolBarLink()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing cell value link operation failed|" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Link binding and format errors go to the same GridViewMgnt.DataErrorDGV handler as the
    ''' History grid's.
    ''' </summary>
    Private Sub DataGridLink_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridLink.DataError
        Try
            GridViewMgnt.DataErrorDGV(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- links table operation failed.|" + ex.Message, False)
        End Try
    End Sub

    Private Sub DataGridLink_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridLink.MouseDoubleClick
        Try
            ' Same guard as on the History grid: a double-click with no selected row does not open
            ' the editor.
            If DataGridLink.SelectedRows.Count > 0 Then
                DisplayRowLink()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- link double click row operation failed|" + ex.Message, False)
        End Try
    End Sub
#End Region

End Class
