' Handlers for part of a product dialog: a grid of custom field names, a notes box, four rank star
' buttons, a web link label, a photo box and a grid of history actions. Every handler wraps its
' work in Try/Catch and sends any exception to ErrorListMgnt.AddError, prefixed with InfoLabel and
' with a "|" between the context text and the exception message. Shared helpers carry the common
' paths: LoadImageFromFile and ClearImage serve the menu items, the buttons and the double click,
' EnableToolBarHistory resets the history buttons after each change, and DisplayRowHistory edits
' the selected history row through ClassHistoryView. The customValueList field is created on first
' use and then kept, so it builds up across clicks.
Imports LibraryGlobal
Imports LibraryGlobal.GridViewMgnt

Partial Public Class ProductDialog
    Inherits System.Windows.Forms.Form

#Region "Custom"

#Region "Custom Generics Functions"

    ''' <summary>
    ''' Ask to copy contact custom items into new object in order to display these items
    ''' as new columns in main client table
    ''' </summary>
    Private Sub ToolCustomDefaultValue_Click(sender As Object, e As EventArgs) Handles ButtonCustomDefaultValue.Click
        Call logIt("Ask to display contact custom items to update columns view of main table")

        Try
            ' The dictionary is only created when it is Nothing and is never emptied here, so
            ' names from earlier clicks stay in it along with their current Boolean values.
            If customValueList Is Nothing Then customValueList = New Dictionary(Of String, Boolean)

            ' Each first cell that has a value gives one key, with False as its starting flag.
            ' ContainsKey skips names already present, so a name typed in two rows, or added by an
            ' earlier click, appears once. The new row at the bottom of the grid normally has no
            ' value and is skipped by the Nothing check.
            For Each row As DataGridViewRow In DataGridCustom.Rows
                If row.Cells(0).Value IsNot Nothing Then
                    If Not customValueList.ContainsKey(row.Cells(0).Value.ToString) Then
                        customValueList.Add(row.Cells(0).Value.ToString, False)
                    End If
                End If
            Next

            ' The dialog gets the same dictionary object, so anything it records in it is still
            ' there on the next click. At this point the dictionary is never Nothing, because the
            ' step above creates it.
            If customValueList IsNot Nothing Then DialogMgnt.DialogCheckList(customValueList, Nothing, Nothing, False, False, True, Nothing, Nothing)

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- setting default contact customs operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Ask to create and save default contact custom fields correpsondig to actory defined contact table column 
    ''' </summary>
    Private Sub ToolCustomDefaultLabel_Click(sender As Object, e As EventArgs) Handles ToolCustomDefaultLabel.Click
        ' Unlike the dictionary above, this Collection has no keys, so duplicate names are kept in
        ' grid order.
        Dim valueTable As Microsoft.VisualBasic.Collection
        Try
            valueTable = New Microsoft.VisualBasic.Collection
            For Each row As DataGridViewRow In DataGridCustom.Rows
                ' The new-row placeholder is skipped explicitly, and rows whose first cell is
                ' empty are skipped as well.
                If Not row.IsNewRow Then
                    If row.Cells(0).Value IsNot Nothing Then valueTable.Add(row.Cells(0).Value.ToString)
                End If
            Next
            ' The collection is stored under the "CustomsTableLine" preference in the "Contact"
            ' section. It is created at the start of the Try, so an empty grid still stores an
            ' empty collection.
            If valueTable IsNot Nothing Then PreferencesMgnt.SetPreferences("CustomsTableLine", valueTable, "Contact")
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- setting default contact customs fields operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCustom_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellContentClick

    End Sub

    ''' <summary>
    ''' Update Toolstrip after row selection changing
    ''' </summary>
    Private Sub DataGridCustom_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellValueChanged
        Try
            ' Editing a cell, entering or leaving a row and deleting a row all call
            ' EnableToolBarCustom, so the custom toolbar follows both the selection and the grid
            ' contents.
            EnableToolBarCustom()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- changing Custon operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Handle DataGridView error
    ''' </summary>
    Private Sub DataGridCustom_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridCustom.DataError
        Try
            ' The grid is taken from sender rather than from DataGridCustom, so the history grid
            ' below uses the same call unchanged.
            LibraryGlobal.GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- custom table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Update Toolstrip after row selection changing
    ''' </summary>
    Private Sub DataGridCustom_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.RowEnter
        Try
            ' Same refresh as for a cell edit, here when the current row changes.
            EnableToolBarCustom()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- entering Custon operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Update Toolstrip after row selection changing
    ''' </summary>
    Private Sub DataGridCustom_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.RowLeave
        Try
            ' Same refresh as for a cell edit, here when the current row is left.
            EnableToolBarCustom()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- leaving Custon operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Update Toolstrip after row selection changing
    ''' </summary>
    Private Sub DataGridCustom_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridCustom.UserDeletedRow
        Try
            ' Same refresh as for a cell edit, here after a row is deleted, so buttons that need
            ' rows can follow the new row count.
            EnableToolBarCustom()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- deleting Custon operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Note Functions"
    ''' <summary>
    ''' Insert current date into notes
    ''' </summary>
    Private Sub ToolNotesDate_Click(sender As Object, e As EventArgs) Handles ToolNotesDate.Click
        Try
            ' The date is inserted into the TextNotes box itself by DialogMgnt.
            DialogMgnt.InsertNotesFromDate(TextNotes)
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- inserting date operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Ajoute le contenu de texte du fichier dans les notes
    ''' </summary>
    Private Sub ToolNotesFile_Click(sender As Object, e As EventArgs) Handles ToolNotesFile.Click
        Try
            ' The file is chosen and read inside DialogMgnt, and its text goes into the same notes
            ' box.
            DialogMgnt.InsertNotesFromFile(TextNotes)
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- inserting file content operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Contact Rank"
    ''' <summary>
    ''' Set Rank
    ''' </summary>
    Private Sub ButtonStar1_Click(sender As Object, e As EventArgs) Handles ButtonStar1.Click
        Try
            logIt("Set to rank 1.")

            ' The rank is held only in the ImageIndex (0 or 1) of the four star buttons. Star 1
            ' toggles itself and clears the other three. For example, from 1,1,1,0 a click gives
            ' 0,0,0,0, and from 0,0,0,0 a click gives 1,0,0,0.
            ButtonStar1.ImageIndex = If(ButtonStar1.ImageIndex = 0, 1, 0)
            ButtonStar2.ImageIndex = 0
            ButtonStar3.ImageIndex = 0
            ButtonStar4.ImageIndex = 0

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- seletecting rank 1 operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Set Rank
    ''' </summary>
    Private Sub ButtonStar2_Click(sender As Object, e As EventArgs) Handles ButtonStar2.Click
        Try
            logIt("Set to rank 2.")

            ' Star 2 toggles first, and the next line reads its new value. If star 2 is now 1,
            ' star 1 is set as well. If it is 0, star 1 keeps its state. Stars 3 and 4 are always
            ' cleared. For example, 0,0,0,0 becomes 1,1,0,0, and 1,1,1,0 becomes 1,0,0,0.
            ButtonStar2.ImageIndex = If(ButtonStar2.ImageIndex = 0, 1, 0)
            ButtonStar1.ImageIndex = If(ButtonStar2.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar3.ImageIndex = 0
            ButtonStar4.ImageIndex = 0

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- seletecting rank 2 operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Set Rank
    ''' </summary>
    Private Sub ButtonStar3_Click(sender As Object, e As EventArgs) Handles ButtonStar3.Click
        Try
            logIt("Set to rank 3.")

            ' Same pattern for star 3: turning it on fills stars 1 and 2, and turning it off
            ' leaves them. Star 4 is cleared either way. For example, 1,1,1,1 becomes 1,1,0,0, and
            ' 1,0,0,0 becomes 1,1,1,0.
            ButtonStar3.ImageIndex = If(ButtonStar3.ImageIndex = 0, 1, 0)
            ButtonStar1.ImageIndex = If(ButtonStar3.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar2.ImageIndex = If(ButtonStar3.ImageIndex = 1, 1, ButtonStar2.ImageIndex)
            ButtonStar4.ImageIndex = 0

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- seletecting rank 3 operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Set Rank
    ''' </summary>
    Private Sub ButtonStar4_Click(sender As Object, e As EventArgs) Handles ButtonStar4.Click
        Try
            logIt("Set to rank 4.")

            ' Turning star 4 on fills all lower stars. Turning it off leaves them, so 1,1,1,1
            ' becomes 1,1,1,0.
            ButtonStar4.ImageIndex = If(ButtonStar4.ImageIndex = 0, 1, 0)
            ButtonStar1.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar2.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar2.ImageIndex)
            ButtonStar3.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar3.ImageIndex)

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- seletecting rank 4 operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Web Site Url"
    ''' <summary>
    ''' Navigate to the web site associated to this company
    ''' </summary>
    Private Sub TextWebSite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles TextWebSite.LinkClicked
        Try
            logIt("Launching of web site display with external default browser.")
            ' The link is marked visited before the launch (xdg-open on Linux), so it stays marked
            ' even when the launch fails. An empty text opens nothing.
            TextWebSite.LinkVisited = True
            AppMgnt.OpenWithDefaultHandler(TextWebSite.Text)
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- clicking url operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' If there is already a label defined on the linklabel, allow to show the clear web button
    ''' </summary>
    Private Sub ToolWebLabel_TextChanged(sender As Object, e As EventArgs) Handles TextWebSite.TextChanged
        Try
            ' Len returns 0 for a Nothing string, so both a cleared and an empty label disable the
            ' clear button. Because this runs on TextChanged, the edit and clear handlers below
            ' update the button indirectly.
            ButtonWebClearLink.Enabled = If(Len(TextWebSite.Text) > 0, True, False)
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- changing url operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Updated the web link hyperlink on double click or dialog box launch
    ''' </summary>
    Private Sub ToolWebEditLink_Click(sender As Object, e As EventArgs) Handles ButtonWebEditLink.Click
        Try
            logIt("Display dialog to update web link field.")
            ' The dialog starts from the current text. Its result is kept in Tag, and the visible
            ' text is only replaced when that result is not Nothing, so a Nothing result leaves
            ' the link unchanged. Tag keeps the last result after the call.
            TextWebSite.Tag = DialogMgnt.DialogText(Nothing, Nothing, TextWebSite.Text, False, TextWebSite.Text, True, False, False)
            If TextWebSite.Tag IsNot Nothing Then TextWebSite.Text = TextWebSite.Tag.ToString
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- editing url operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clear the web link from the textbox control
    ''' </summary>
    Private Sub ToolWebClearLink_Click(sender As Object, e As EventArgs) Handles ButtonWebClearLink.Click
        Try
            logIt("Ask to clear web site link.")
            ' The prompt joins message 17 with the current URL, using the [BR] and [TAB] markers
            ' as DialogTrueFalse formatting. Setting Text to Nothing fires TextChanged, which
            ' disables the clear button.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(17, Nothing, False) & "[BR][BR][TAB]" & TextWebSite.Text, Nothing) Then TextWebSite.Text = Nothing
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- deleting url operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Photo Logo"

    ''' <summary>
    ''' Ask to Load image file
    ''' </summary>
    Private Sub LoadImageFromFile()

        Dim valueLoaded As GraphicsMgnt.ThumbnailOfFile = Nothing

        Try
            ' The loader is built with no file and with logActivity, and it reads the chosen image
            ' straight into PicturePhoto under the "Photo" key.
            valueLoaded = New GraphicsMgnt.ThumbnailOfFile(Nothing, logActivity)

            If valueLoaded Is Nothing Then Exit Sub

            If Not valueLoaded.LoadLogoFromFile(PicturePhoto, "Photo") Then
                logIt("Unable to load image from file.")
            Else
                ' The check runs only after a successful load and uses a strict greater-than on
                ' either side. A 1200x800 image shows message 56 followed by "1200x800", while
                ' 1000x1000 passes silently. The image stays loaded either way; the message is
                ' only a notice.
                If PicturePhoto.Image.Width > 1000 Or PicturePhoto.Image.Height > 1000 Then
                    DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(56, Nothing) & " " & PicturePhoto.Image.Width & "x" & PicturePhoto.Image.Height, Nothing)
                End If
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- adding image operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Finally drops the loader reference whether the load succeeded, failed or threw.
            valueLoaded = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clear Image
    ''' </summary>
    Private Sub ClearImage()
        Try
            ' ImageLocation, Image and Tag are all reset, and only after the user confirms message
            ' 69, so nothing of the old picture, including any value stored in Tag, remains.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.GetMessage(69, Nothing), Nothing) Then
                PicturePhoto.ImageLocation = Nothing
                PicturePhoto.Image = Nothing
                PicturePhoto.Tag = Nothing
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- clearing image operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Show Image from menu item add
    ''' </summary>
    Private Sub MenuImageLoad_Click(sender As Object, e As EventArgs) Handles MenuImageLoad.Click
        Try
            ' LoadImageFromFile and ClearImage catch their own errors, so the Catch in these
            ' wrappers only sees what escapes them. The menu items, the double click and the
            ' buttons all share the same behaviour.
            LoadImageFromFile()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- loading image from menu operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Clear Image from menu item clear
    ''' </summary>
    Private Sub MenuImageClear_Click(sender As Object, e As EventArgs) Handles MenuImageClear.Click
        Try
            ClearImage()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- clearing image from menu operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Load a logo picture from file on double click
    ''' </summary>
    Private Sub PicturePhoto_DoubleClick(sender As Object, e As EventArgs) Handles PicturePhoto.DoubleClick
        Try
            LoadImageFromFile()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- loading image operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub PicturePhoto_Click(sender As Object, e As EventArgs) Handles PicturePhoto.Click

    End Sub

    ''' <summary>
    ''' Load a logo picture from file
    ''' </summary>
    Private Sub ButtonAddImage_Click(sender As Object, e As EventArgs) Handles ButtonAddImage.Click
        Try
            LoadImageFromFile()

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- adding image operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Ask to Clear Picture on Click
    ''' </summary>
    Private Sub ButtonClearImage_Click(sender As Object, e As EventArgs) Handles ButtonClearImage.Click
        Try
            ClearImage()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- clearing image operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "History Activity"

    Private Sub DisplayRowHistory()
        Dim HistoryView As HistoryView.ClassHistoryView

        Try
            ' The view is fed the first selected row as a table, along with the item list of the
            ' ColActionStatus combo column. The same list is passed to SetFromRow, Display and
            ' GetRow, so status values are handled consistently when the row is read, shown and
            ' written back.
            HistoryView = New LibraryGlobal.HistoryView.ClassHistoryView(logActivity, False)
            If HistoryView Is Nothing Then Exit Sub

            If HistoryView.SetFromRow(GridViewMgnt.GetFirstSelectedRowToTable(DataGridHistory), False, GetCollFromDGVcombo(ColActionStatus)) Then
                If HistoryView.Display(GetCollFromDGVcombo(ColActionStatus), Nothing, Nothing, Nothing, Nothing) Then
                    ' Values go back into SelectedRows(0) only when both loading and Display
                    ' return True, so this path relies on a row being selected. The grid then
                    ' scrolls the row into view if editing left it off screen.
                    DataGridHistory.SelectedRows(0).SetValues(HistoryView.GetRow(GetCollFromDGVcombo(ColActionStatus)))
                    If Not DataGridHistory.SelectedRows(0).Displayed Then
                        DataGridHistory.FirstDisplayedScrollingRowIndex = DataGridHistory.SelectedRows(0).Index
                    End If
                End If
            End If

            HistoryView = Nothing

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- displaying selected History operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Remove selected History from table activty activity rank
    ''' </summary>
    Private Function DeleteHistoryRows() As Boolean
        ' The result stays False unless the user confirms and the rows are removed. The value is
        ' not used by ToolActionDelete_Click.
        DeleteHistoryRows = False
        Try
            If DataGridHistory.SelectedRows.Count > 0 Then
                ' The confirmation text adds ToolLabelAction.Text after the selection message, so
                ' the prompt names the history section.
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgclearselected, Nothing, False) & "[BR][BR][TAB]" & ToolLabelAction.Text, Nothing) Then
                    For Each row As DataGridViewRow In DataGridHistory.SelectedRows
                        DataGridHistory.Rows.Remove(row)
                    Next
                    DeleteHistoryRows = True
                End If
            Else
                ' With no selection, the change and delete buttons are switched off directly, and
                ' the Finally below refreshes the whole toolbar anyway.
                ToolActionChange.Enabled = False
                ToolActionDelete.Enabled = False
            End If
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- deleting rows History operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Finally runs on confirm, cancel and error, so the buttons always match the grid
            ' after a delete attempt.
            EnableToolBarHistory()
        End Try
    End Function

    ''' <summary>
    ''' Enable toolbar action buttons depending of selected rows History view
    ''' </summary>
    Private Sub EnableToolBarHistory()
        Dim listControl As Microsoft.VisualBasic.Collection

        Try
            listControl = New Microsoft.VisualBasic.Collection
            If listControl Is Nothing Then Exit Sub

            listControl.Add(ToolActionChange)
            listControl.Add(ToolActionDelete)
            listControl.Add(ToolActionClear)
            listControl.Add(ToolActionExport)

            ' The four history buttons are passed as a group for the helper to set from the grid
            ' state. The selection check below must come after this call, otherwise the helper
            ' could re-enable change and delete with nothing selected.
            EnableToolButtonFromGrid(DataGridHistory, listControl)

            ' Clearing the collection only drops the button references; the buttons keep their
            ' Enabled values.
            listControl.Clear()

            If DataGridHistory.SelectedRows.Count <= 0 Then
                ToolActionChange.Enabled = False
                ToolActionDelete.Enabled = False
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- enabling History buttons operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Add buton clics : add History to activity activity
    ''' </summary>
    Private Sub ToolActionAdd_Click(sender As Object, e As EventArgs) Handles ToolActionAdd.Click
        Dim HistoryView As HistoryView.ClassHistoryView

        Try
            HistoryView = New LibraryGlobal.HistoryView.ClassHistoryView(logActivity, False)
            If HistoryView Is Nothing Then Exit Sub

            ' A row is added only when Display returns True. Its values come from GetRow with the
            ' same status list the dialog was shown with.
            If HistoryView.Display(LibraryGlobal.GridViewMgnt.GetCollFromDGVcombo(ColActionStatus), Nothing, Nothing, Nothing, Nothing) Then
                ' Existing rows are passed through UnselectedRowsToFalse before the new row is
                ' added with AddRow.
                LibraryGlobal.GridViewMgnt.UnselectedRowsToFalse(DataGridHistory, False)
                LibraryGlobal.GridViewMgnt.AddRow(DataGridHistory, HistoryView.GetRow(GetCollFromDGVcombo(ColActionStatus)), True)
            End If

        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- adding History operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Change buton clics : ask to change selected History to activity activity
    ''' </summary>
    Private Sub ToolActionChange_Click(sender As Object, e As EventArgs) Handles ToolActionChange.Click
        Try
            ' Change goes through DisplayRowHistory, so it edits the first selected row in place
            ' rather than adding one.
            DisplayRowHistory()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- changing History operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Remove a row from History view
    ''' </summary>
    Private Sub ToolActionDelete_Click(sender As Object, e As EventArgs) Handles ToolActionDelete.Click
        Try
            DeleteHistoryRows()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- deleting selected History failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clear the History log view
    ''' </summary>
    Private Sub ToolActionClear_Click(sender As Object, e As EventArgs) Handles ToolActionClear.Click
        Try
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure, Nothing, False) & "[BR][BR][TAB]" & ToolLabelAction.Text, Nothing) Then
                ' Rows.Clear is followed by an explicit toolbar refresh, so the buttons match the
                ' now empty grid.
                DataGridHistory.Rows.Clear()
                EnableToolBarHistory()
            End If
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- deleting all History operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Export History view content to CSV file
    ''' </summary>
    Private Sub ToolActionExport_Click(sender As Object, e As EventArgs) Handles ToolActionExport.Click
        Try
            ' The split-cells question is an argument, so its dialog is answered before the export
            ' starts, and the answer becomes the export's split flag. The export name base is
            ' "HistoryExport".
            GridViewMgnt.ExportGridToCSV(DataGridHistory, "HistoryExport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), False)
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- exporting history value operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Import History view content from CSV file
    ''' </summary>
    Private Sub ToolActionImport_Click(sender As Object, e As EventArgs) Handles ToolActionImport.Click
        Try
            ' Rows are read into DataGridHistory using ";" as the field separator under the
            ' "HistoryImport" name. The rows then show up in the same grid that the export writes
            ' from.
            ImportGridFromCSV(DataGridHistory, "HistoryImport", False, ";", False, True, False, True)
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- importing history value operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridHistory.CellContentClick

    End Sub

    ''' <summary>
    ''' manage cell selection
    ''' </summary>
    Private Sub DataGridHistory_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridHistory.CellValueChanged
        Try
            ' Cell edits refresh the history toolbar in the same way that deletes and clears do.
            EnableToolBarHistory()
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- cell history changed operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Handle History view error
    ''' </summary>
    Private Sub DataGridHistory_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridHistory.DataError
        Try
            ' Same shared handler as the custom grid, which again reads the grid from sender.
            LibraryGlobal.GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)
        Catch ex As Exception
            Call ErrorListMgnt.AddError(InfoLabel & "- history table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
#End Region

#End Region


End Class
