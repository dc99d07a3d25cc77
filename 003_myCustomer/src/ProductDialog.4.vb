Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports LibraryGlobal
Imports LibraryGlobal.ManageCultures
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.ImageMgnt
Imports LibraryGlobal.FileMgnt
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.GridViewMgnt

Partial Public Class ProductDialog
    Inherits System.Windows.Forms.Form

#Region "History"

    ''' <summary>
    ''' A double-click with no selected row does nothing. With a selection, the row work is left to
    ''' DisplayRowHistory.
    ''' </summary>
    Private Sub DataGridHistory_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridHistory.MouseDoubleClick

        Try
            If DataGridHistory.SelectedRows.Count > 0 Then DisplayRowHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- history double click row operation failed|" & ex.Message)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Entering a row refreshes the history toolbar so that its buttons follow the row that now has
    ''' focus.
    ''' </summary>
    Private Sub DataGridHistory_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridHistory.RowEnter

        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- entering History operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Leaving a row also refreshes the toolbar, because focus and selection may change before the
    ''' next row is entered.
    ''' </summary>
    Private Sub DataGridHistory_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridHistory.RowLeave

        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- leaving  History operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Selection changes made by mouse, keyboard or code all pass through here, which keeps button
    ''' state in step with the current selection.
    ''' </summary>
    Private Sub DataGridHistory_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridHistory.SelectionChanged

        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing History operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' After a row is removed the toolbar is recomputed, since the grid may now be empty or have no
    ''' selection.
    ''' </summary>
    Private Sub DataGridHistory_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridHistory.UserDeletedRow

        Try
            EnableToolBarHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting History operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' The grid's own delete key is routed into DeleteHistoryRows. Cancel is set only after that
    ''' call returns, so the grid never carries out its own removal of the row.
    ''' </summary>
    Private Sub DataGridHistory_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridHistory.UserDeletingRow

        Try
            DeleteHistoryRows()
            e.Cancel = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting grid History operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

#End Region

#Region "Link"

    ''' <summary>
    ''' Loads the first selected link row into a ClassExternalLink and opens its editor. AndAlso
    ''' short-circuits, so the editor opens only if SetFromRow succeeds. The grid is updated only if
    ''' Display also returns True. The edited values are then written back into SelectedRows(0).
    ''' </summary>
    Private Sub DisplayRowLink()

        Dim theExternalLink As ClassExternalLink = Nothing
        Try
            theExternalLink = New ClassExternalLink(logActivity, False)
            If theExternalLink IsNot Nothing AndAlso theExternalLink.SetFromRow(GridViewMgnt.GetFirstSelectedRowToTable(DataGridLink), True) AndAlso
                theExternalLink.Display(Text, True) Then
                DataGridLink.SelectedRows(0).SetValues(theExternalLink.GetRow)
                ' The view scrolls only when the edited row is off screen. A row that is already
                ' visible leaves the scroll position alone.
                If Not DataGridLink.SelectedRows(0).Displayed Then DataGridLink.FirstDisplayedScrollingRowIndex = DataGridLink.SelectedRows(0).Index
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying selected Link operation failed|" & ex.Message, True)
        Finally
            theExternalLink = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when rows were selected and the user confirmed. No selection, a declined
    ''' dialog or an exception all return False. The confirmation text is built from the localized
    ''' message, the toolbar label and the content of the selected rows, joined with [TAB] and [BR]
    ''' markers for DialogTrueFalse to lay out.
    ''' </summary>
    Private Function deleteLinkRows() As Boolean

        deleteLinkRows = False

        Try
            If DataGridLink.SelectedRows.Count > 0 Then

                If DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgclearselected, Nothing, False) &
                                   "[TAB]" & ToolLabelLink.Text &
                                   "[BR][TAB]" & GetSelectedRowsContent(DataGridLink, False, True, " ", False, -1) &
                                   "[BR][TAB]...", Nothing) Then

                    ' Every selected row is removed in one pass after a single confirmation, so a
                    ' multi-row selection is deleted as one action.
                    For Each aRow As DataGridViewRow In DataGridLink.SelectedRows
                        DataGridLink.Rows.Remove(aRow)
                    Next
                    deleteLinkRows = True

                End If

            Else
                ' With nothing selected, Change and Delete are switched off at once. The Finally
                ' block then calls EnableToolBarLink, which reaches the same result.
                ToolLinkChange.Enabled = False
                ToolLinkDelete.Enabled = False
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- delete Link operation failed|" & ex.Message, True)
        Finally
            EnableToolBarLink()
        End Try

    End Function

    ''' <summary>
    ''' Passes the grid and four buttons (Change, Delete, Clear, Export) to
    ''' EnableToolButtonFromGrid, which decides their state from the grid. Change and Delete are
    ''' then forced off whenever no row is selected, because both act on a selected row. Add and
    ''' Import are not in the collection, so this method never changes them.
    ''' </summary>
    Public Sub EnableToolBarLink()

        Try
            Dim theToolButtonChangeEnable As New Collection
            If theToolButtonChangeEnable IsNot Nothing Then
                theToolButtonChangeEnable.Add(ToolLinkChange)
                theToolButtonChangeEnable.Add(ToolLinkDelete)
                theToolButtonChangeEnable.Add(ToolLinkClear)
                theToolButtonChangeEnable.Add(ToolLinkExport)
                EnableToolButtonFromGrid(DataGridLink, theToolButtonChangeEnable)
                theToolButtonChangeEnable.Clear()
                If DataGridLink.SelectedRows.Count <= 0 Then
                    ToolLinkChange.Enabled = False
                    ToolLinkDelete.Enabled = False
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- enable Link buttons operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Existing selections are handled by UnselectedRowsToFalse first. Then a new link of type
    ''' Internal_Picture is edited in the dialog. This uses a different constructor from
    ''' DisplayRowLink, which loads an existing row.
    ''' </summary>
    Private Sub ToolLinkAdd_Click(sender As Object, e As EventArgs) Handles ToolLinkAdd.Click

        Try
            Dim theExternalLink As ClassExternalLink
            UnselectedRowsToFalse(DataGridLink, False)
            theExternalLink = New ClassExternalLink(ExternalType.Internal_Picture, False, False)
            If theExternalLink IsNot Nothing Then
                If theExternalLink.Display(Text, True) Then
                    Dim myLink As String() = theExternalLink.GetRow
                    If myLink IsNot Nothing Then
                        ' AddRow returns the index of the new row. Only a non-negative index is
                        ' selected. For example, a return of 3 selects Rows(3), while a return of
                        ' -1 leaves the selection unchanged.
                        Dim idx As Integer = AddRow(DataGridLink, myLink, False)
                        Select Case idx
                            Case Is >= 0
                                DataGridLink.Rows(idx).Selected = True
                        End Select
                        ' The toolbar is refreshed only when the dialog was confirmed and returned
                        ' a row. Cancelling changes nothing.
                        EnableToolBarLink()
                    End If
                End If
                theExternalLink = Nothing
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding Link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub ToolLinkChange_Click(sender As Object, e As EventArgs) Handles ToolLinkChange.Click

        Try
            ' Does the same as a double-click on the grid. It needs at least one selected row.
            If DataGridLink.SelectedRows.Count > 0 Then DisplayRowLink()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing Link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub ToolLinkDelete_Click(sender As Object, e As EventArgs) Handles ToolLinkDelete.Click

        Try
            ' The Boolean result is not needed here, because deleteLinkRows refreshes the toolbar
            ' itself.
            deleteLinkRows()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting Link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub ToolLinkClear_Click(sender As Object, e As EventArgs) Handles ToolLinkClear.Click

        Try
            ' Removes every link row after one generic "are you sure" prompt, whatever is
            ' selected.
            If DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgsure, Nothing, False) & "[BR][BR][TAB]" & ToolLabelLink.Text, Nothing) Then
                DataGridLink.Rows.Clear()
                EnableToolBarLink()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- clear Link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub ToolLinkExport_Click(sender As Object, e As EventArgs) Handles ToolLinkExport.Click

        Try
            ' The split-cell question is asked while the arguments are evaluated, so the user
            ' answers it before the export begins. The answer is passed as the third argument.
            ExportGridToCSV(DataGridLink, "LinkExport", DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), False)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- exporting data operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub ToolLinkImport_Click(sender As Object, e As EventArgs) Handles ToolLinkImport.Click

        Try
            ' Imports into the link grid with ";" given as the separator argument.
            ImportGridFromCSV(DataGridLink, "LinkImport", False, ";", False, True, False, True)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- importing data operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub DataGridLink_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridLink.CellContentClick

        Try
            ' TypeName gives the runtime class name of the clicked cell. Only DataGridViewLinkCell
            ' instances react, so clicks on text or other cells are ignored.
            Dim content As String = TypeName(DataGridLink.Rows(e.RowIndex).Cells(e.ColumnIndex))
            If content = "DataGridViewLinkCell" Then
                ' An empty cell value is skipped. Otherwise the value's string form is handed to
                ' the system's default handler for that target.
                If DataGridLink.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing Then LibraryGlobal.AppMgnt.OpenWithDefaultHandler(DataGridLink.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- clicking Link cell content operation failed|" & ex.Message, True)
        End Try

    End Sub

    Private Sub DataGridLink_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridLink.CellValueChanged

        Try
            ' Editing a cell can change what EnableToolButtonFromGrid sees, so the buttons are
            ' recomputed after each value change.
            EnableToolBarLink()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing cell value link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub DataGridLink_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridLink.DataError

        Try
            ' Because this event has a handler, DataGridView does not show its own default error
            ' dialog. Conversion and validation errors go to DataErrorDGV instead.
            DataErrorDGV(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- links table operation failed.|" & ex.Message)
        End Try

    End Sub

    Private Sub DataGridLink_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridLink.MouseDoubleClick

        Try
            ' A double-click opens the same editor as the Change button, again only when a row is
            ' selected.
            If DataGridLink.SelectedRows.Count > 0 Then DisplayRowLink()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- link double click row operation failed|" & ex.Message)
        Finally
        End Try

    End Sub

    Private Sub DataGridLink_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridLink.RowEnter

        Try
            ' Moving into a row refreshes the link toolbar for the new current row.
            EnableToolBarLink()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- entering row link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub DataGridLink_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridLink.RowLeave

        Try
            ' Leaving a row refreshes the toolbar as well, so the buttons never reflect a row that
            ' has lost focus.
            EnableToolBarLink()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- leaving row link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub DataGridLink_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridLink.SelectionChanged

        Try
            ' Selection changes keep Change and Delete in step with whether any row is selected.
            EnableToolBarLink()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing row link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub DataGridLink_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridLink.UserDeletedRow

        Try
            ' After a row is deleted the grid may be empty, so Clear, Export, Change and Delete
            ' are re-evaluated.
            EnableToolBarLink()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting row link operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

    Private Sub DataGridLink_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridLink.UserDeletingRow

        Try
            ' The delete key goes through deleteLinkRows, which asks for confirmation and removes
            ' the selected rows itself. Setting Cancel stops the grid from also removing the row,
            ' so a declined confirmation leaves the grid unchanged.
            deleteLinkRows()
            e.Cancel = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- Link user deleting operation failed|" & ex.Message, True)
        Finally
        End Try

    End Sub

#End Region

#Region "Splitter Identity"

    Private Sub SplitVertical_Paint(sender As Object, e As PaintEventArgs) Handles IdentityContainer.Paint

        Try
            ' This handler is wired only to IdentityContainer, so sender is always that
            ' SplitContainer.
            Dim theSplitContainer As SplitContainer = sender
            ' The splitter width is pinned to 9 on every paint, which returns it to that width if
            ' anything else changes it.
            If theSplitContainer.SplitterWidth <> 9 Then theSplitContainer.SplitterWidth = 9
            ' The grip image is drawn only when the global "Splitter" preference is on. Otherwise
            ' the splitter is painted plain.
            If PreferencesMgnt.GetPreferences("Splitter", True, "Global") Then
                Using theImage As Image = My.Resources.SplitVertical
                Dim thePoint As Point = theSplitContainer.SplitterRectangle.Location
                ' Centres the image vertically within the splitter bar; the X coordinate stays at
                ' the bar's left edge. The division yields a Double that is rounded into the
                ' Integer Y. For example, a bar height of 401 and an image height of 30 give
                ' 185.5, which rounds to 186, added to the bar's top.
                thePoint.Y = thePoint.Y + (theSplitContainer.SplitterRectangle.Height - theImage.Height) / 2
                Dim theDestinyRectangle As Rectangle = New Rectangle With {
                    .Location = thePoint,
                    .Size = theImage.Size
                }
                ' The whole source image is drawn at its native pixel size into the destination
                ' rectangle, so it is not scaled. Using disposes the image after each paint.
                e.Graphics.DrawImage(theImage, theDestinyRectangle, 0, 0, theImage.Width, theImage.Height, GraphicsUnit.Pixel)
                End Using
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- painting vertical splitter content operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub SplitVertical_Resize(sender As Object, e As EventArgs) Handles IdentityContainer.Resize
    End Sub

    Private Sub IdentityContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles IdentityContainer.SplitterMoved

    End Sub

#End Region

#Region "Errors Info management"

    ''' <summary> Output all the errors detected or messages and reset the list </summary>
    Private Sub StatusInfoErrorButton_Click(sender As System.Object, e As System.EventArgs) Handles StatusInfoErrorButton.Click

        ' The button's Enabled state is read from stateErrorList after Display returns, so it
        ' reflects the list as it stands once shown. When no list exists, the button is left as it
        ' is.
        Try
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ErrorListMgnt.theErrorList.Display()
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying status Error operation failed.|" & ex.Message)
        End Try

    End Sub

#End Region


End Class
