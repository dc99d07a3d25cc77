' Part of the company dialog that exports the company shown on the form to a vCard file and runs
' the History tab's grid, with two helpers for the Colleague grid. The export reads the form's
' text boxes, combo lists, the addressList dictionary and the phone and custom grids, then hands a
' filled vCard object to the library's standard writer. History actions from the toolbar,
' double-click and keyboard go through DisplayRowHistory and DeleteHistoryRows, which edit
' DataGridHistory in place. Nearly every grid event ends in EnableToolBarHistory, so button states
' follow the current selection. Each handler catches its own exceptions and reports them through
' ErrorListMgnt, prefixed with the form's InfoLabel, so no failure reaches the form.
#Region "Imports"

Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO

Imports LibraryGlobal
Imports VCard = Thought.vCards

#End Region ' Imports

Partial Public Class CompanyDialog
    Inherits System.Windows.Forms.Form

#Region "Attributes"

#End Region ' Attributes

#Region "Events Handles"

    ''' <summary>
    ''' Builds one vCard from the form's current contents and writes it to a file the user picks.
    ''' The suggested name is group and company joined by a space, trimmed, plus ".vcf": an empty
    ''' group and company "Acme" give " Acme", trimmed to "Acme.vcf".
    ''' </summary>
    Private Sub ButtonExportVCard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonExportVCard.Click
        Try

            Dim myfileName As String = DialogMgnt.DialogFileSave(LanguageMgnt.GetMessage(67, Nothing),
                                                    ".vcf",
                                                    Trim(TextGroup.Text & " " & TextCompany.Text) & ".vcf",
                                                    Nothing, Nothing, True)
            ' An empty name means the save dialog was cancelled, so nothing is built or written
            ' and only the Finally block runs.
            If Len(myfileName) > 0 Then

                BusyMgnt.Busy(Nothing, False, False)

                Dim elem As DataGridViewRow

            ' Create a vCard object
            Dim myvCard = New VCard.vCard()
            ' A Return inside the Try still runs the Finally block, so the busy state is cleared
            ' on this path too.
            If myvCard Is Nothing Then Return

                ' *** Identification ***
                myvCard.RevisionDate = CDate(LabelDateChange.Text)
                ' The personal check box maps to the private access class; when it is unchecked
                ' the property keeps the library's default.
                If CheckPersonal.Checked Then myvCard.AccessClassification = VCard.vCardAccessClassification.Private


                ' Every item in the category combo list becomes a category, not just the selected
                ' one. Empty items and repeats are skipped, so each category appears once.
                For posItem As Integer = 0 To ComboCategory.Items.Count - 1
                Dim elt As String = ComboCategory.Items(posItem).ToString
                If Len(elt) > 0 Then
                    If Not myvCard.Categories.Contains(elt) Then myvCard.Categories.Add(elt)
                End If
            Next

            ' Group is stored as Office and company as Organization; an empty field leaves the
            ' property unset.
            If Len(TextGroup.Text) > 0 Then myvCard.Office = TextGroup.Text
            If Len(TextCompany.Text) > 0 Then myvCard.Organization = TextCompany.Text

            ' *** Contact ***
            For posItem As Integer = 0 To ComboAddressType.Items.Count - 1

                ' Address types are visited in combo-list order, and only a type with an entry in
                ' addressList produces an address, so the file's addresses follow the combo order.
                Dim elt As String = ComboAddressType.Items(posItem).ToString
                If addressList.ContainsKey(elt) Then

                    Dim vcardAddress = New VCard.vCardDeliveryAddress()
                    If vcardAddress Is Nothing = False Then

                        ' The type name is matched case-insensitively against the localized street
                        ' labels of the current language. When two labels have the same text, the
                        ' first matching Case wins; text that matches none becomes Default.
                        Select Case elt.ToUpper
                            Case LanguageMgnt.GetClassLabel("Street", 6, Nothing, False).ToUpper()
                                vcardAddress.AddressType = VCard.vCardDeliveryAddressTypes.Postal
                            Case LanguageMgnt.GetClassLabel("Street", 7, Nothing, False).ToUpper()
                                vcardAddress.AddressType = VCard.vCardDeliveryAddressTypes.Home
                            Case LanguageMgnt.GetClassLabel("Street", 10, Nothing, False).ToUpper()
                                vcardAddress.AddressType = VCard.vCardDeliveryAddressTypes.International
                            Case LanguageMgnt.GetClassLabel("Street", 9, Nothing, False).ToUpper()
                                vcardAddress.AddressType = VCard.vCardDeliveryAddressTypes.Parcel
                            Case LanguageMgnt.GetClassLabel("Street", 8, Nothing, False).ToUpper()
                                vcardAddress.AddressType = VCard.vCardDeliveryAddressTypes.Work
                            Case Else
                                vcardAddress.AddressType = VCard.vCardDeliveryAddressTypes.Default
                        End Select

                        ' The stored fields are copied one to one, except that Zipcode goes to
                        ' PostalCode and State goes to Region.
                        vcardAddress.Street = addressList(elt).Street
                        vcardAddress.PostalCode = addressList(elt).Zipcode
                        vcardAddress.City = addressList(elt).City
                        vcardAddress.Region = addressList(elt).State
                        vcardAddress.Country = addressList(elt).Country

                        myvCard.DeliveryAddresses.Add(vcardAddress)
                    End If
                End If
            Next
            ' The whole notes box becomes a single note entry.
            If Len(TextNotes.Text) > 0 Then myvCard.Notes.Add(TextNotes.Text)
            ' The logo's Tag holds the image bytes as base64, and both Tag and Image must be set.
            ' Text that is not valid base64 makes FromBase64String throw, which abandons the whole
            ' export in the Catch.
            If PictureLogo.Tag IsNot Nothing And PictureLogo.Image IsNot Nothing Then myvCard.Photos.Add(New VCard.vCardPhoto(Convert.FromBase64String(PictureLogo.Tag.ToString)))
            ' A single email address is written, typed as Internet.
            If Len(TextEmail.Text) > 0 Then myvCard.EmailAddresses.Add(New VCard.vCardEmailAddress(TextEmail.Text, VCard.vCardEmailAddressType.Internet))

            ' *** Communication ***
            For Each elem In DataGridPhone.Rows
                ' Add a phone number
                If elem.Cells(0).Value IsNot Nothing Then
                    ' Rows whose number cell is null or empty, such as a blank row, produce no
                    ' phone.
                    If Len(elem.Cells(0).Value.ToString) > 0 Then

                        Dim Phone = New VCard.vCardPhone()
                        If Phone Is Nothing = False Then

                            Phone.FullNumber = elem.Cells(0).Value.ToString

                            ' The type cell's text is upper-cased and matched against the
                            ' localized phone labels. Both the label with index 10 and any text
                            ' that matches none give Default, so an unrecognised type still
                            ' exports the number.
                            Select Case elem.Cells(1).Value.ToString.ToUpper
                                Case LanguageMgnt.GetClassLabel("Phone", 16, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.BBS
                                Case LanguageMgnt.GetClassLabel("Phone", 14, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Car
                                Case LanguageMgnt.GetClassLabel("Phone", 2, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Cellular
                                Case LanguageMgnt.GetClassLabel("Phone", 6, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.WorkFax
                                Case LanguageMgnt.GetClassLabel("Phone", 1, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Home
                                Case LanguageMgnt.GetClassLabel("Phone", 15, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.ISDN
                                Case LanguageMgnt.GetClassLabel("Phone", 13, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.MessagingService
 
                                Case LanguageMgnt.GetClassLabel("Phone", 7, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Modem
                                Case LanguageMgnt.GetClassLabel("Phone", 9, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Pager
                                Case LanguageMgnt.GetClassLabel("Phone", 12, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Video
                                Case LanguageMgnt.GetClassLabel("Phone", 3, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Work
                                Case LanguageMgnt.GetClassLabel("Phone", 5, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Preferred
                                Case LanguageMgnt.GetClassLabel("Phone", 10, Nothing, False).ToUpper()
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Default
                                Case Else
                                    Phone.PhoneType = VCard.vCardPhoneTypes.Default
                            End Select
                            ' The phone is added only after its type is set, so every exported
                            ' number carries a type.
                            myvCard.Phones.Add(Phone)
                        End If
                    End If
                End If
            Next

            ' *** Extended ***
            For Each elem In DataGridCustom.Rows

                If elem.Cells(0).Value IsNot Nothing Then
                    If Len(elem.Cells(0).Value.ToString) > 0 Then

                        ' Custom rows are name/value pairs matched case-insensitively. Longitude,
                        ' Latitude and Mailer are fixed English names, Department uses a localized
                        ' label, and any other name is ignored.
                        Select Case elem.Cells(0).Value.ToString.ToUpper
                            Case "Longitude".ToUpper()
                                ' IsNumeric and CSng both follow the current culture. With a comma
                                ' decimal separator, "2,35" becomes 2.35. A non-numeric value
                                ' leaves the coordinate unset instead of failing.
                                If (IsNumeric(elem.Cells(1).Value)) Then
                                    myvCard.Longitude = CSng(elem.Cells(1).Value.ToString)
                                End If
                            Case "Latitude".ToUpper()
                                If (IsNumeric(elem.Cells(1).Value)) Then
                                    myvCard.Latitude = CSng(elem.Cells(1).Value.ToString)
                                End If
                            Case "Mailer".ToUpper()
                                If elem.Cells(1).Value IsNot Nothing Then myvCard.Mailer = elem.Cells(1).Value.ToString
                            Case LanguageMgnt.GetClassLabel("Company", 49, Nothing, False).ToUpper()
                                If elem.Cells(1).Value IsNot Nothing Then myvCard.Department = elem.Cells(1).Value.ToString
                        End Select

                    End If
                End If
            Next

            ' The single website box becomes one website entry.
            If Len(TextWebSite.Text) > 0 Then myvCard.Websites.Add(New VCard.vCardWebsite(TextWebSite.Text))

                ' Generate a vCard file
                Dim myWriter As VCard.vCardWriter = New VCard.vCardStandardWriter()
                ' With options set to None, the writer runs without any of its optional
                ' behaviours, then writes the card to the chosen path.
                myWriter.Options = VCard.vCardStandardWriterOptions.None
                myWriter.Write(myvCard, myfileName)
            End If

        Catch ex As Exception
            ' Any exception while building or writing abandons the export at that point and is
            ' reported, prefixed with InfoLabel.
            ErrorListMgnt.AddError(InfoLabel & "- exporting vcard company operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Runs on every path, including a cancelled dialog and the early Return, so the busy
            ' indicator is always released.
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ' Display History row
    Private Sub DisplayRowHistory()
        Try

            ' Loads the first selected history row into a ClassHistoryView. The status combo
            ' column's values are passed each time so the view and the grid share the same status
            ' choices.
            Dim myhistoryView = New HistoryView.ClassHistoryView(logActivity, False)
            If myhistoryView IsNot Nothing Then

                ' The edited values are written back only when loading the row and the user's
                ' dialog both return True; otherwise the grid is left untouched.
                If myhistoryView.SetFromRow(GridViewMgnt.GetFirstSelectedRowToTable(DataGridHistory), False, GridViewMgnt.GetCollFromDGVcombo(ColActionStatus)) = True Then
                    If myhistoryView.Display(GridViewMgnt.GetCollFromDGVcombo(ColActionStatus), Nothing, Nothing, Nothing, Nothing) = True Then
                        ' SetValues fills the selected row's cells in column order from the array
                        ' GetRow returns, so that array must match the grid's column layout.
                        DataGridHistory.SelectedRows.Item(0).SetValues(CType(myhistoryView.GetRow(GridViewMgnt.GetCollFromDGVcombo(ColActionStatus)), Object()))

                        ' Scrolls the edited row into view when it is outside the visible area.
                        If Not DataGridHistory.SelectedRows.Item(0).Displayed Then
                            DataGridHistory.FirstDisplayedScrollingRowIndex = DataGridHistory.SelectedRows.Item(0).Index
                        End If
                    End If
                End If
                myhistoryView = Nothing
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying selected History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ' Delete History rows
    Private Function DeleteHistoryRows() As Boolean
        ' The function returns True only when the user confirmed and the selected rows were
        ' removed.
        DeleteHistoryRows = False
        Try
            ' With no selection the user is not prompted; Change and Delete are simply turned off.
            If DataGridHistory.SelectedRows.Count > 0 Then
                ' The confirmation text is the localized message followed by the toolbar label.
                ' The [BR] and [TAB] markers are passed as written to DialogMgnt.
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgclearselected, Nothing, False) & _
                                          "[BR][BR][TAB]" & ToolLabelAction.Text, Nothing) Then

                    ' Only the selected rows are removed. The RowsRemoved handler refreshes the
                    ' row count for each removal.
                    For Each OneRow As DataGridViewRow In DataGridHistory.SelectedRows
                        DataGridHistory.Rows.Remove(OneRow)
                    Next
                    DeleteHistoryRows = True
                End If
            Else
                ToolActionChange.Enabled = False
                ToolActionDelete.Enabled = False
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting rows History operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' The toolbar is recalculated whether or not rows were removed, and also after an
            ' exception.
            EnableToolBarHistory()
        End Try
    End Function

    ' Enable History menu bar following the number of rows selected
    Private Sub EnableToolBarHistory()
        Try
            ' The history buttons are gathered so the shared grid helper can set their enabled
            ' state from DataGridHistory.
            Dim toolList = New Microsoft.VisualBasic.Collection
            If toolList IsNot Nothing Then
                toolList.Add(ToolActionChange)
                toolList.Add(ToolActionDelete)
                toolList.Add(ToolActionClear)
                toolList.Add(ToolActionExport)
                GridViewMgnt.EnableToolButtonFromGrid(DataGridHistory, toolList)
                ' Only the temporary list is emptied; the buttons themselves are not affected.
                toolList.Clear()

                ' Runs after the helper so that, with nothing selected, Change and Delete end
                ' disabled whatever the helper decided.
                If DataGridHistory.SelectedRows.Count <= 0 Then
                    ToolActionChange.Enabled = False
                    ToolActionDelete.Enabled = False
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- enabling History buttons operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ' Add one History
    Private Sub ToolActionAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolActionAdd.Click
        Try

            ' Opens an empty history view; no row is loaded first, so confirming creates a new
            ' entry.
            Dim myhistoryView = New HistoryView.ClassHistoryView(logActivity, False)

            If myhistoryView IsNot Nothing Then
                ' A row is added only when the user confirms the dialog. GetRow receives the same
                ' status values used by DisplayRowHistory.
                If myhistoryView.Display(GridViewMgnt.GetCollFromDGVcombo(ColActionStatus), Nothing, Nothing, Nothing, Nothing) = True Then
                    GridViewMgnt.UnselectedRowsToFalse(DataGridHistory, False)
                    GridViewMgnt.AddRow(DataGridHistory, myhistoryView.GetRow(GridViewMgnt.GetCollFromDGVcombo(ColActionStatus)), True)
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ' Change History
    Private Sub ToolActionChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolActionChange.Click
        Try
            ' Uses the same edit path as a double-click. Errors inside DisplayRowHistory are
            ' already reported there.
            DisplayRowHistory()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ' Delete History
    Private Sub ToolActionDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolActionDelete.Click
        Try
            ' The Boolean result is not needed here, because DeleteHistoryRows refreshes the
            ' toolbar itself.
            DeleteHistoryRows()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting selected History failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ' Delete all History
    Private Sub ToolActionClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolActionClear.Click
        Try
            ' Asks once before emptying the whole grid. Rows.Clear raises RowsRemoved, which
            ' updates the count, and the toolbar is recalculated afterwards.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure, Nothing, False) & _
                                      "[BR][BR][TAB]" & ToolLabelAction.Text, Nothing) Then
                DataGridHistory.Rows.Clear()
                EnableToolBarHistory()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting all History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ' Export History
    Private Sub ToolActionExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolActionExport.Click
        Try

            ' The yes/no answer to the split-cell question is evaluated before the export starts
            ' and is passed as its flag. "HistoryExport" is the name handed to the CSV helper.
            GridViewMgnt.ExportGridToCSV(DataGridHistory, "HistoryExport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), False)

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- exporting history value operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ' Import History
    Private Sub ToolActionImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolActionImport.Click
        Try

            ' Imports rows into the history grid from a semicolon-separated file through the
            ' shared CSV helper.
            GridViewMgnt.ImportGridFromCSV(DataGridHistory, "HistoryImport", False, ";", False, True, False, True)

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- importing history value operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The handler is wired to the event but has no body, so content clicks do nothing here.
    ''' </summary>
    Private Sub DataGridHistory_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridHistory.CellContentClick
    End Sub

    Private Sub DataGridHistory_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridHistory.CellValueChanged
        Try
            ' Editing a cell can change which actions apply, so the toolbar is recalculated.
            EnableToolBarHistory()

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- cell history changed operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub DataGridHistory_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DataGridHistory.DataError
        Try
            ' Grid data errors are handed to the shared helper together with the event arguments.
            ' This handler's own failures are reported with a different first flag from most
            ' others in this form.
            Call GridViewMgnt.DataErrorDGV(DirectCast(sender, DataGridView), e)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- history table operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DataGridHistory.MouseDoubleClick
        Try

            ' Opens the editor only when a row is selected, so double-clicking an empty area does
            ' nothing.
            If DataGridHistory.SelectedRows.Count > 0 Then
                DisplayRowHistory()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- history double click row operation failed" & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridHistory.RowEnter
        Try
            ' Recalculates the toolbar when the current row changes.
            EnableToolBarHistory()

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- entering History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_RowLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridHistory.RowLeave
        Try
            ' Leaving a row also recalculates the toolbar, keeping button states in step with each
            ' move.
            EnableToolBarHistory()

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- leaving  History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_RowsAdded(ByVal sender As Object, ByVal e As DataGridViewRowsAddedEventArgs) Handles DataGridHistory.RowsAdded
        Try
            ' RowCount includes the grid's new-row line when user row adding is enabled.
            ToolHistoryCount.Text = DataGridHistory.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding History row operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_RowsRemoved(ByVal sender As Object, ByVal e As DataGridViewRowsRemovedEventArgs) Handles DataGridHistory.RowsRemoved
        Try
            ' Keeps the count label in step after single deletes and after a full clear.
            ToolHistoryCount.Text = DataGridHistory.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- removing History row operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridHistory.SelectionChanged
        Try
            ' Selection changes are the main trigger that keeps Change and Delete in line with the
            ' selected rows.
            EnableToolBarHistory()

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- changing History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_UserDeletedRow(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs) Handles DataGridHistory.UserDeletedRow
        Try
            ' Recalculates the toolbar after a row deletion by the user.
            EnableToolBarHistory()

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridHistory_UserDeletingRow(ByVal sender As Object, ByVal e As DataGridViewRowCancelEventArgs) Handles DataGridHistory.UserDeletingRow
        Try
            ' DeleteHistoryRows asks for confirmation and removes the selected rows itself, so
            ' the grid's own delete is always cancelled.
            DeleteHistoryRows()
            e.Cancel = True

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- deleting grid History operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region ' Events Handles

#Region "Private Functions"

    ' id row in Colleague needed

    Private Sub DisplayRowColleague()
        Try
            logIt("Ask to display colleague.")
            ' A colleague is opened only when a row is selected and the grid has an "id" column.
            If DataGridColleague.SelectedRows.Count > 0 And DataGridColleague.Columns.Contains("id") Then

                ' The id cell's text is converted with CLng. An empty or non-numeric id throws and
                ' is reported by the Catch below.
                Dim myIdContact = CLng(DataGridColleague.SelectedRows(0).Cells(DataGridColleague.Columns("id").Index).Value.ToString)
                ' Shows the contact as a modal dialog using the form's address book.
                theCustomers.Display(myIdContact, VbGUImgnt.displayDialogType.modal, myAddressBook, True, Nothing, True, Nothing)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying selected colleague operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ' Enable Colleague menu bar following the number of rows selected
    Private Sub EnableToolBarColleague()
        Try
            ' Follows the same pattern as the history toolbar, but with no extra override
            ' afterwards, so the helper alone decides these buttons' states.
            Dim toolList = New Microsoft.VisualBasic.Collection
            If toolList IsNot Nothing Then
                toolList.Add(ToolColleagueRemove)
                toolList.Add(ToolColleagueDisplay)
                toolList.Add(ToolColleaguePhone)
                toolList.Add(ToolColleagueClear)
                toolList.Add(ToolColleagueExport)
                GridViewMgnt.EnableToolButtonFromGrid(DataGridColleague, toolList)
                toolList.Clear()
            End If
            toolList = Nothing

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- enabling Colleague row operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region ' Private Functions

End Class
