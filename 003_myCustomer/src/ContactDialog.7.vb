' Manages the contact dialog's colleague grid: clearing it, exporting and importing it as CSV,
' confirming row deletion, showing the row count, and refreshing the toolbar whenever rows or the
' selection change. It also paints a grip image centred on the address splitter when the Splitter
' preference is on. The Outlook handlers display, synchronize, import or export the linked
' contact. Synchronize, import and export move data through a ClassContactView, which
' SetFromWindow fills from the dialog and PushToWindow writes back. Each non-empty handler catches
' its own exceptions and reports them to ErrorListMgnt, so nothing escapes the event.
Imports LibraryGlobal
Imports System.ComponentModel

Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form

    '### COLLEAGUE ###

#Region "Dialog colleagues"

    Private Sub ToolColleagueClear_Click(sender As System.Object, e As System.EventArgs) Handles ToolColleagueClear.Click

      Try

         ' The grid is emptied only when the confirmation returns True. The toolbar is then
         ' refreshed, and the RowsRemoved handler updates the count label.
         If DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgsure) & "[BR][BR][TAB]" & ToolColleagueLabel.Text) Then
            DataGridColleague.Rows.Clear()
            EnableToolBarColleague()
         End If
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- clearing Colleague grid operation failed." & "|" & ex.Message)
      End Try

    End Sub


    Private Sub ToolColleagueExport_Click(sender As System.Object, e As System.EventArgs) Handles ToolColleagueExport.Click

      Try
         ' The file name is built from the header of column 1 plus "Export", so the grid needs at
         ' least two columns. The user is asked the split-cell question before the export starts,
         ' and the answer is passed as the third argument.
         GridViewMgnt.ExportGridToCSV(DataGridColleague, DataGridColleague.Columns(1).HeaderText & "Export", DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgdosplitcell)))
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- exporting Colleague grid operation failed." & "|" & ex.Message)
      End Try

    End Sub


    Private Sub ToolColleagueImport_Click(sender As System.Object, e As System.EventArgs) Handles ToolColleagueImport.Click

      Try
         ' Import uses the same naming scheme with the suffix "Import", and always passes False
         ' where export passes the user's split-cell answer.
         GridViewMgnt.ImportGridFromCSV(DataGridColleague, DataGridColleague.Columns(1).HeaderText & "Import", False)
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- importing Colleague grid operation failed" & "|" & ex.Message, True)
      End Try

    End Sub


    Private Sub DataGridColleague_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridColleague.CellContentClick
    End Sub

    Private Sub DataGridColleague_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridColleague.DataError

      Try
         ' Grid data errors go to the shared handler. The Try keeps a failure in that handler from
         ' propagating out of the grid's event.
         GridViewMgnt.DataErrorDGV(sender, e)
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- colleague table operation failed." & "|" & ex.Message)
      End Try

    End Sub

    Private Sub DataGridColleague_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridColleague.MouseDoubleClick

      Try
         ' A double-click with no selected row does nothing, so DisplayRowColleague always has a
         ' selected row to work with.
         If Me.DataGridColleague.SelectedRows.Count > 0 Then
            DisplayRowColleague()
         End If

      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- colleague double click row operation failed." & "|" & ex.Message)
      End Try

    End Sub

    Private Sub DataGridColleague_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridColleague.RowEnter

      Try
         ' Row enter, row leave, selection change and user deletion all call
         ' EnableToolBarColleague, so the toolbar state follows every change of current row.
         EnableToolBarColleague()
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- entering Colleague row operation failed." & "|" & ex.Message, True)
      End Try

    End Sub

    Private Sub DataGridColleague_RowLeave(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridColleague.RowLeave

      Try
         EnableToolBarColleague()
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- leaving Colleague row operation failed." & "|" & ex.Message, True)
      End Try

    End Sub


    Private Sub DataGridColleague_RowsAdded(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridColleague.RowsAdded

      Try
         ' RowCount counts every row the grid holds, including the new-row placeholder when the
         ' grid allows adding rows. The same assignment runs on removal, so the label stays
         ' current both ways.
         ToolColleagueCount.Text = Me.DataGridColleague.RowCount.ToString
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- adding Colleague row operation failed." & "|" & ex.Message)
      End Try

    End Sub

    Private Sub DataGridColleague_RowsRemoved(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridColleague.RowsRemoved

      Try
         ToolColleagueCount.Text = Me.DataGridColleague.RowCount.ToString
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- removing Colleague row operation failed." & "|" & ex.Message)
      End Try

    End Sub

    Private Sub DataGridColleague_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataGridColleague.SelectionChanged

      Try
         EnableToolBarColleague()
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- changing Colleague selection operation failed." & "|" & ex.Message, True)
      End Try

    End Sub

    Private Sub DataGridColleague_UserDeletedRow(sender As Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridColleague.UserDeletedRow

      Try
         EnableToolBarColleague()
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- deleting Colleague row operation failed." & "|" & ex.Message, True)
      End Try

    End Sub

    Private Sub DataGridColleague_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DataGridColleague.UserDeletingRow

      Try
         ' UserDeletingRow fires once for each row being deleted, so deleting several selected
         ' rows asks once per row. Declining cancels only that row.
         If Not DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgclearselected) & "[BR][BR][TAB]" & ToolColleagueLabel.Text) Then e.Cancel = True
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- deleting Colleague row operation failed." & "|" & ex.Message, True)
      End Try

    End Sub

#End Region


    Private Sub SplitVertical_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles AddressContainer.Paint

      Try
         ' The implicit conversion from Object requires Option Strict Off. This handler is wired
         ' only to AddressContainer, so sender is always that SplitContainer.
         Dim container As SplitContainer = sender
         ' The width is assigned only when it differs from 9, so repeated paints do not keep
         ' setting the property.
         If container.SplitterWidth <> 9 Then container.SplitterWidth = 9
         If PreferencesMgnt.GetPreferences("Splitter") Then
            Using splitterImage As Image = My.Resources.SplitVertical
            Dim locationSplit As Point = container.SplitterRectangle.Location
            ' The image is centred vertically in the splitter bar. For example, a bar 301 pixels
            ' high with a 40-pixel image gives 130.5, which converts to 130 with banker's
            ' rounding. X is left unchanged, so the image starts at the bar's left edge.
            locationSplit.Y += (container.SplitterRectangle.Height - splitterImage.Height) / 2
            Dim rect As New Rectangle
            rect.Location = locationSplit
            rect.Size = splitterImage.Size
            ' The whole source image is drawn into a rectangle of its own size, so it is not
            ' scaled.
            e.Graphics.DrawImage(splitterImage, rect, 0, 0, splitterImage.Width, splitterImage.Height, GraphicsUnit.Pixel)
            End Using
         End If

      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- painting vertical splitter content operation failed." & "|" & ex.Message)
      End Try

    End Sub

    Private Sub SplitVertical_Resize(sender As Object, e As System.EventArgs) Handles AddressContainer.Resize
    End Sub


    Private Sub AddressContainer_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles AddressContainer.SplitterMoved
    End Sub


    Private Sub OutlookLinked_ButtonClick(sender As System.Object, e As System.EventArgs) Handles OutlookLinked.ButtonClick

    End Sub


    Private Sub OutlookLinkedDisplay_Click(sender As System.Object, e As System.EventArgs) Handles OutlookLinkedDisplay.Click

      Try
         BusyMgnt.Busy(Me.StatusInfoLabel, "Microsoft Outlook...")
         ' The link keys are read from OutlookValues in the order EntryID, then StoreID. The
         ' Finally clears the busy state even when the display fails.
         OutlookLib.DispayOutlookContact(Me.OutlookValues.Item("EntryID"), Me.OutlookValues.Item("StoreID"))
      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- displaying Microsoft Outlook Contact operation failed." & "|" & ex.Message, True)
      Finally
         BusyMgnt.NotBusy(Me.StatusInfoLabel)
      End Try

    End Sub

    Private Sub OutlookLinkedSynchronize_Click(sender As System.Object, e As System.EventArgs) Handles OutlookLinkedSynchronize.Click

      ' The variable is declared outside the Try so the Finally can release it on every path,
      ' including the early Exit Sub returns.
      Dim contactview As ClassContactView = Nothing

      Try

         BusyMgnt.Busy(Me.StatusInfoLabel, "MS Outlook Synchronize: " & TextLastname.Text & " " & TextFirstname.Text)

         contactview = New ClassContactView(logActivity)
         ' The dialog's current content, including any unsaved edits, is copied into the view
         ' before syncing. If that copy fails, the sync stops and the Finally still clears the
         ' busy state.
         If Not contactview.SetFromWindow(Me) Then
            ErrorListMgnt.AddError("Initializing Contact object operation failed.|Unable to synchronize contact content with MS Outlook.")
            Exit Sub
         End If

         ' The newer side wins: the card is written to the linked Outlook contact, or the Outlook
         ' contact is read into the card, which is then shown again.
         If Not OutlookLib.OutlookSyncContact(contactview, logActivity) Then
            ErrorListMgnt.AddError("Error on synchronizing contact with MS Outlook." & "|" & contactview.Contact.lastName & " " & contactview.Contact.firstName)
            Exit Sub
         End If

         ' The synchronized result is written back to the dialog so it shows whichever side won
         ' the sync.
         If Not contactview.PushToWindow(Me, True) Then
            ErrorListMgnt.AddError("Unable to set Contact dialog window with synchronized MS Outlook data.")
            Exit Sub
         End If
         logIt("Synchronizing contact values with MS Outlook operation succeeded: " & contactview.Contact.lastName & " " & contactview.Contact.firstName)

      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- synchronizing Contact with Microsoft Outlook operation failed." & "|" & ex.Message, True)
      Finally
         contactview = Nothing
         BusyMgnt.NotBusy(Me.StatusInfoLabel)
      End Try

    End Sub


    Private Sub OutlookLinkedImport_Click(sender As System.Object, e As System.EventArgs) Handles OutlookLinkedImport.Click

      Dim contactview As ClassContactView = Nothing

      Try

         ' This handler uses a different Busy overload from the others and is paired with
         ' NotBusy(False, False) in the Finally. The two calls must stay matched.
         BusyMgnt.Busy(OutlookLinkedImport.Text, False, False)
         ' The chosen Outlook contact replaces the card's content and links the card to it.
         If OutlookLib.DisplayOutlookImportOne(contactview, logActivity) Then
            ' contactview is Nothing before the import call, so PushToWindow depends on that call
            ' having supplied a view when it returns True.
            If Not contactview.PushToWindow(Me, True) Then
               ErrorListMgnt.AddError("Unable to set Contact dialog window with imported Contact from MS Outlook data.")
            End If
         End If

      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- importing selected Microsoft Outlook Contact operation failed." & "|" & ex.Message, True)
      Finally
         contactview = Nothing
         BusyMgnt.NotBusy(False, False)
      End Try

    End Sub

    Private Sub OutlookLinkedExport_Click(sender As System.Object, e As System.EventArgs) Handles OutlookLinkedExport.Click

      Dim contactview As ClassContactView = Nothing, outlookResult As String

      Try

         BusyMgnt.Busy(Me.StatusInfoLabel, "MS Outlook Export: " & TextLastname.Text & " " & TextFirstname.Text)

         contactview = New ClassContactView(logActivity)
         If contactview Is Nothing Then
            ErrorListMgnt.AddError("Allocating new Contact object operation failed.|Unable to export contact values to MS Outlook.")
            Exit Sub
         End If

         If Not contactview.SetFromWindow(Me) Then
            ErrorListMgnt.AddError("Initializing Contact object operation failed.|Unable to export contact content to MS Outlook.")
            Exit Sub
         End If

         ' The link fields copied from the window are cleared, so the export does not carry the
         ' card's existing Outlook link into AddOutlookFromContact.
         contactview.OutlookEntryID = Nothing
         contactview.OutlookStoreID = Nothing
         contactview.OutlookDateSync = Nothing

         outlookResult = OutlookLib.AddOutlookFromContact(contactview, logActivity)

         ' An empty result means the export failed. Otherwise the result holds two parts separated
         ' by "]|[". For example, "abc]|[xyz" splits into "abc" and "xyz", which are passed as
         ' entry id and store id in the same order used when displaying a linked contact.
         If Len(outlookResult) <= 0 Then
            ErrorListMgnt.AddError("Error on exporting contact contact to MS Outlook." & "|" & contactview.Contact.lastName & " " & contactview.Contact.firstName)
         Else
            logIt("Exporting contact values to MS Outlook operation succeeded: " & contactview.Contact.lastName & " " & contactview.Contact.firstName)
            If DialogYesNo(LanguageMgnt.GetFormMessage(Name, 4)) = vbYes Then
               ' If the result has no separator, index 1 is out of range. The exception is caught
               ' below and reported as an export failure, after the export itself has already been
               ' logged as succeeded.
               OutlookLib.DispayOutlookContact(Split(outlookResult, "]|[")(0), Split(outlookResult, "]|[")(1))
            End If
         End If

      Catch ex As Exception
         ErrorListMgnt.AddError("ContactDialog- exporting Contact to Microsoft Outlook operation failed." & "|" & ex.Message, True)
      Finally
         ' The Finally releases the view and clears the busy label on success, on early exit and
         ' on exception.
         contactview = Nothing
         BusyMgnt.NotBusy(Me.StatusInfoLabel)
      End Try

    End Sub

    '### PROPERTIES ###


End Class
