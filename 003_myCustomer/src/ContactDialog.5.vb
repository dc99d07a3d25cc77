' Provides the address, notes, email and phone behavior of the contact dialog. When the zip code
' or city box loses focus, the other fields are looked up in theZipData, and the user is asked to
' pick when several entries match; choosing a country reloads the state list. The email and phone
' grids follow one pattern: any change to rows, selection or values recomputes which toolbar
' buttons are enabled, and the clear, export, import and launch buttons act on the grid. The
' launch buttons use the first cell of the selected row. Every handler catches its own exceptions
' and reports them through AddError, so no error reaches the form's caller.
Imports LibraryGlobal
Imports ZipCodeMgnt
Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form

#Region "Address management"
    ''' <summary>
    ''' Fills city, state and country from the typed zip code. One match is applied directly, and
    ''' several matches are offered in a choice dialog.
    ''' </summary>
    Private Sub TextZipCode_LostFocus(sender As Object, e As EventArgs) Handles TextZipCode.LostFocus
        ' A Static local keeps its value between calls. It blocks re-entry while a lookup is
        ' running, because the choice dialog and the writes to the text boxes can move focus and
        ' raise LostFocus again.
        Static RunSub As Boolean = False
        Dim theClaZipCode As ClassZipCode = Nothing
        Dim theColZipCode As Collection = Nothing
        ' Records whether this call set the guard, so Finally clears only a guard it owns. A
        ' re-entrant call that exits at the guard check must not release the outer call's guard.
        Dim theSetRunSub As Boolean = False

        Try
            If RunSub Then Exit Sub
            logIt("Zip code field lost focus: " & TextZipCode.Text, False)

            ' The lookup needs loaded zip data and a non-empty zip box. `And` evaluates both
            ' operands, which is harmless here because the second one only reads the text box.
            If theZipData IsNot Nothing And Len(TextZipCode.Text) > 0 Then

                RunSub = True
                theSetRunSub = True

                ' The query matches on the zip code field and returns all fields. The result is a
                ' 1-based Collection of ClassZipCode, or Nothing when there is no match.
                theColZipCode = theZipData.GetIt(TextZipCode.Text, ZipType.ZipCode, ZipType.All, False)

                ' Exit Sub inside Try still runs Finally, which releases the guard.
                If theColZipCode Is Nothing Then Exit Sub
                Select Case theColZipCode.Count
                    Case 1
                        theClaZipCode = theColZipCode.Item(1)

                        ' City, state and country are written only when the city box is blank. A
                        ' city the user already typed is kept, and the state and country stay as
                        ' they are too.
                        If Len(Trim(TextCity.Text)) <= 0 Then
                            TextCity.Text = theClaZipCode.aCity
                            ComboState.Text = theClaZipCode.aRegion
                            ComboCountry.Text = theClaZipCode.aCountry
                        End If

                    ' The labels are added in the same order as theColZipCode, so the position
                    ' returned by the dialog indexes the matches directly.
                    Case Is > 1
                        Dim theColText As Collection = New Collection
                        Dim theCurrentString As String = Nothing

                        For Each theClaZipCode In theColZipCode
                            ' The separator is "/" only when both region and country are present.
                            ' Example: region "R1" and country "C1" give "Town : R1/C1", an empty
                            ' region with country "C1" gives "Town : C1", and both empty give
                            ' "Town".
                            theCurrentString = Nothing
                            If Len(theClaZipCode.aRegion) > 0 And Len(theClaZipCode.aCountry) > 0 Then
                                theCurrentString = "/"
                            End If

                            If Len(Trim(theClaZipCode.aRegion & theClaZipCode.aCountry)) <= 0 Then
                                theCurrentString = Nothing
                            Else
                                theCurrentString = " : " & theClaZipCode.aRegion & theCurrentString & theClaZipCode.aCountry
                            End If

                            theColText.Add(theClaZipCode.aCity & theCurrentString)
                        Next
                        ' DialogChoice returns a position in theColText. A value of 0 or less is
                        ' treated as no selection, and nothing changes.
                        Dim theChoice As Int32 = DialogChoice(LanguageMgnt.GetFormMessage(Me.Name, 2, Nothing, False), theColText, Nothing, Nothing, 1)

                        If theChoice > 0 Then
                            theClaZipCode = theColZipCode.Item(theChoice)
                            ' Unlike the single-match case, this branch also rewrites the zip box
                            ' with the chosen entry's zip code. That write raises the shared
                            ' TextChanged handler.
                            If Len(Trim(TextCity.Text)) <= 0 Then
                                TextCity.Text = theClaZipCode.aCity
                                TextZipCode.Text = theClaZipCode.aZipCode
                                ComboState.Text = theClaZipCode.aRegion
                                ComboCountry.Text = theClaZipCode.aCountry
                            End If
                        End If
                        theColText = Nothing

                End Select
                ' The guard is also cleared in Finally, which covers the early exit and any
                ' exception.
                RunSub = False

            End If

        Catch ex As Exception
            ' The failing zip text is included in the logged message.
            AddError("ContactDialog- searching city operation failed: " & TextZipCode.Text & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        Finally
            theClaZipCode = Nothing
            theColZipCode = Nothing
            If theSetRunSub Then RunSub = False
        End Try
    End Sub

    ''' <summary>
    ''' Fills the zip code, state and country from the typed city, and is the mirror of the zip
    ''' handler. This one upper-cases the city when the zip data asks for it, and does nothing
    ''' further when a zip code is already present.
    ''' </summary>
    Private Sub TextCity_LostFocus(sender As Object, e As EventArgs) Handles TextCity.LostFocus
        Static RunSub As Boolean = False
        Dim theColZipCode As Collection = Nothing
        Dim theClaZipCode As ClassZipCode = Nothing
        Dim theSetRunSub As Boolean = False

        Try
            If RunSub Then Exit Sub
            logIt("City field lost focus: " & TextCity.Text, False)

            If theZipData IsNot Nothing And Len(TextCity.Text) > 0 Then

                ' The upper-casing runs before the zip check, so it applies even when no lookup
                ' follows.
                If theZipData.AutoUpCaseCity Then
                    TextCity.Text = UCase(TextCity.Text)
                End If

                ' This exits before the guard is set, so theSetRunSub stays False and Finally
                ' leaves the guard alone. An existing zip code is never replaced by this handler.
                If Len(TextZipCode.Text) > 0 Then Exit Sub

                RunSub = True
                theSetRunSub = True

                ' The query matches on the city field and returns all fields.
                theColZipCode = theZipData.GetIt(TextCity.Text, ZipType.City, ZipType.All, False)

                If theColZipCode IsNot Nothing Then
                    Select Case theColZipCode.Count
                        Case 1
                            theClaZipCode = theColZipCode.Item(1)

                            ' The zip box was already confirmed empty above, so this check always
                            ' passes unless the box changed in between.
                            If Len(Trim(TextZipCode.Text)) <= 0 Then
                                TextZipCode.Text = theClaZipCode.aZipCode
                                ComboState.Text = theClaZipCode.aRegion
                                ComboCountry.Text = theClaZipCode.aCountry
                            End If

                        Case Is > 1
                            Dim theColText As Collection = New Collection
                            Dim theCurrentString As String = Nothing


                            For Each theClaZipCode In theColZipCode
                                theCurrentString = Nothing
                                If Len(theClaZipCode.aRegion) > 0 And Len(theClaZipCode.aCountry) > 0 Then
                                    theCurrentString = "/"
                                End If

                                If Len(Trim(theClaZipCode.aRegion & theClaZipCode.aCountry)) <= 0 Then
                                    theCurrentString = Nothing
                                Else
                                    theCurrentString = " : " & theClaZipCode.aRegion & theCurrentString & theClaZipCode.aCountry
                                End If

                                ' Each label starts with the zip code rather than the city, so the
                                ' user picks among zip codes for the same city name.
                                theColText.Add(theClaZipCode.aZipCode & theCurrentString)
                            Next
                            Dim theChoice As Int32 = DialogChoice(LanguageMgnt.GetClassLabel("Contact", 32, Nothing, False), theColText, Nothing, Nothing, 1)

                            ' A valid choice overwrites the zip code, state and country with no
                            ' emptiness check.
                            If theChoice > 0 Then
                                theClaZipCode = theColZipCode.Item(theChoice)
                                TextZipCode.Text = theClaZipCode.aZipCode
                                ComboState.Text = theClaZipCode.aRegion
                                ComboCountry.Text = theClaZipCode.aCountry
                            End If
                            theColText = Nothing

                    End Select
                End If
                ' Cleared early on the normal path; Finally clears it again on exceptions.
                RunSub = False
            End If

        Catch ex As Exception
            AddError("ContactDialog- searching zipcode operation failed: " & TextCity.Text & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        Finally
            theColZipCode = Nothing
            theClaZipCode = Nothing
            If theSetRunSub Then RunSub = False
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the street, zip and city boxes. CheckAddressBefore becomes True only when
    ''' ToolAddressListType has no text. Example: an empty address-type label gives True, and a
    ''' label of "Home" gives False.
    ''' </summary>
    Private Sub TextStreet_TextChanged(sender As Object, e As EventArgs) Handles TextStreet.TextChanged, TextZipCode.TextChanged, TextCity.TextChanged
        Try
            CheckAddressBefore = IIf(Len(ToolAddressListType.Text) > 0, False, True)

        Catch ex As Exception
            AddError("ContactDialog- changing text operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Refills the state drop-down with the regions stored for a country. When zip data is missing
    ''' or the country is empty, nothing is cleared and the current list stays.
    ''' </summary>
    Public Sub LoadStateFromCountry(theCountry As String)

        Dim theColState As Collection = Nothing

        Try
            If theZipData IsNot Nothing And Len(theCountry) > 0 Then
                ComboState.Items.Clear()
                ' The query matches on the country field and returns only the region field. Each
                ' element is read as a String.
                theColState = theZipData.GetIt(theCountry, ZipType.Country, ZipType.Region, False)
                If theColState Is Nothing = False Then
                    For Each TheState As String In theColState
                        ' Empty regions are skipped, and Contains stops duplicates. Example: three
                        ' zip entries in region "R1" add a single "R1" item.
                        If Len(TheState) > 0 Then
                            If ComboState.Items.Contains(TheState) = False Then
                                ComboState.Items.Add(TheState)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            AddError("ContactDialog- loading state from country operation failed: " & theCountry & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        Finally
            theColState = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the zip code browser and copies the entry it returns into all four address controls,
    ''' overwriting what was typed. Busy is paired with NotBusy in Finally, so the busy state ends
    ''' even when Display throws.
    ''' </summary>
    Private Sub ButtonDisplayZipcod_Click(sender As Object, e As EventArgs) Handles ButtonDisplayZipcod.Click
        Dim theClaZipCode As ClassZipCode = Nothing
        Try
            Busy(Nothing, False, False)
            logIt("Ask to display zipcod Window.", False)
            If theZipData IsNot Nothing Then
                ' A fresh ClassZipCode built with the activity logger is passed to Display, and
                ' its fields are read back afterwards.
                theClaZipCode = New ClassZipCode(logActivity)
                theZipData.Display(True, theClaZipCode)
                If theClaZipCode IsNot Nothing Then
                    TextZipCode.Text = theClaZipCode.aZipCode
                    TextCity.Text = theClaZipCode.aCity
                    ComboState.Text = theClaZipCode.aRegion
                    ComboCountry.Text = theClaZipCode.aCountry
                End If
            End If
        Catch ex As Exception
            AddError("ContactDialog- displaying zipcode operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        Finally
            theClaZipCode = Nothing
            NotBusy(False, False)
        End Try
    End Sub


    ''' <summary>
    ''' Each country selection rebuilds the state list from ComboCountry.Text through
    ''' LoadStateFromCountry.
    ''' </summary>
    Private Sub ComboCountry_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCountry.SelectedIndexChanged
        Try
            LoadStateFromCountry(ComboCountry.Text)

        Catch ex As Exception
            AddError("ContactDialog- selecting country operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub


    ''' <summary>
    ''' Selecting a state triggers no lookup.
    ''' </summary>
    Private Sub ComboState_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboState.SelectedIndexChanged
    End Sub

#End Region

    ''' <summary>
    ''' Inserting the date into the notes is delegated to DialogMgnt, which receives the notes text
    ''' box.
    ''' </summary>
    Private Sub ToolNotesDate_Click(sender As Object, e As EventArgs) Handles ToolNotesDate.Click
        Try
            DialogMgnt.InsertNotesFromDate(TextNotes)

        Catch ex As Exception
            AddError("ContactDialog- inserting date operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' The chosen file's content is inserted into the notes box by DialogMgnt.
    ''' </summary>
    Private Sub ToolNotesFile_Click(sender As Object, e As EventArgs) Handles ToolNotesFile.Click
        Try
            DialogMgnt.InsertNotesFromFile(TextNotes)
        Catch ex As Exception
            AddError("ContactDialog- inserting file content operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Collects the email Clear, Export and Email buttons and hands them, with the grid, to
    ''' GridViewMgnt.EnableToolButtonFromGrid. The Import button is not in the set, so its state is
    ''' left untouched. Every grid event that can change rows or selection calls this.
    ''' </summary>
    Private Sub EnableToolBarEmail()
        Try
            Dim theCol As New Collection
            If theCol IsNot Nothing Then
                theCol.Add(ToolEmailClear)
                theCol.Add(ToolEmailExport)
                theCol.Add(ToolEmailEmail)

                GridViewMgnt.EnableToolButtonFromGrid(DataGridEmail, theCol)
                ' The Collection only carries the buttons for this one call, and it is emptied
                ' afterwards.
                theCol.Clear()
            End If
            theCol = Nothing
        Catch ex As Exception
            AddError("ContactDialog- enabling email buttons operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Removes every email row after a yes/no confirmation. The toolbar is refreshed afterwards
    ''' because Rows.Clear leaves nothing for the buttons to act on.
    ''' </summary>
    Private Sub ToolEmailClear_Click(sender As Object, e As EventArgs) Handles ToolEmailClear.Click
        Try
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure, Nothing, False), Nothing) Then
                DataGridEmail.Rows.Clear()
                EnableToolBarEmail()
            End If
        Catch ex As Exception
            AddError("ContactDialog- clearing email operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    Private Sub ToolEmailExport_Click(sender As Object, e As EventArgs) Handles ToolEmailExport.Click
        Try
            ' The file name base is the first column's header text followed by "Export". The
            ' user's answer to the split-cell question is evaluated as an argument, so it is asked
            ' before the export starts.
            GridViewMgnt.ExportGridToCSV(DataGridEmail, DataGridEmail.Columns(0).HeaderText & "Export", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), False)
        Catch ex As Exception
            AddError("ContactDialog- exporting email grid operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    Private Sub ToolEmailImport_Click(sender As Object, e As EventArgs) Handles ToolEmailImport.Click
        Try
            ' Imports use ";" as the separator. The file name base is the first column's header
            ' followed by "Import", and the split-cell answer is asked before the import starts.
            GridViewMgnt.ImportGridFromCSV(DataGridEmail, DataGridEmail.Columns(0).HeaderText & "Import", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), ";", False, True, True, False)

        Catch ex As Exception
            AddError("ContactDialog- importing email grid operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Opens the default mail handler for the address in the first cell of the selected row,
    ''' prefixed with "mailto:".
    ''' </summary>
    Private Sub ToolEmailEmail_Click(sender As Object, e As EventArgs) Handles ToolEmailEmail.Click
        Dim EmailText As String = Nothing
        Try
            ' When only cells are selected, the row owning the first selected cell is selected, so
            ' SelectedRows(0) exists. With nothing selected at all, the handler stops.
            If DataGridEmail.SelectedRows.Count <= 0 Then
                If DataGridEmail.SelectedCells.Count <= 0 Then Exit Sub
                DataGridEmail.SelectedCells(0).OwningRow.Selected = True
            End If
            ' A cell with no value stops the launch.
            If DataGridEmail.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub

            EmailText = DataGridEmail.SelectedRows(0).Cells(0).Value.ToString
            AppMgnt.OpenWithDefaultHandler("mailto:" & EmailText)

        Catch ex As Exception
            AddError("ContactDialog- launching email tool from selected email operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Clicking a cell's content does nothing extra.
    ''' </summary>
    Private Sub DataGridEmail_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridEmail.CellContentClick

    End Sub

    ''' <summary>
    ''' Editing a value can turn an empty grid into a non-empty one, so the button states are
    ''' recomputed.
    ''' </summary>
    Private Sub DataGridEmail_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridEmail.CellValueChanged

        Try
            EnableToolBarEmail()
        Catch ex As Exception
            AddError("ContactDialog- changing email value operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Grid data errors are passed to GridViewMgnt.DataErrorDGV with the grid that raised them. The
    ''' second AddError argument here is False, unlike in the other handlers.
    ''' </summary>
    Private Sub DataGridEmail_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridEmail.DataError
        Try
            GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)

        Catch ex As Exception
            AddError("ContactDialog- email table operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Entering a row changes the current row, so the button states are recomputed.
    ''' </summary>
    Private Sub DataGridEmail_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridEmail.RowEnter
        Try
            EnableToolBarEmail()
        Catch ex As Exception
            AddError("ContactDialog- entering email row operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Leaving a row also triggers a recompute, keeping the buttons in step during navigation.
    ''' </summary>
    Private Sub DataGridEmail_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridEmail.RowLeave
        Try
            EnableToolBarEmail()
        Catch ex As Exception
            AddError("ContactDialog- leaving email row operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Selection drives the Email button's target, so the buttons follow every selection change.
    ''' </summary>
    Private Sub DataGridEmail_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridEmail.SelectionChanged
        Try
            EnableToolBarEmail()
        Catch ex As Exception
            AddError("ContactDialog- changing email selection operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a deletion was confirmed and carried out, so the toolbar reflects the smaller
    ''' grid.
    ''' </summary>
    Private Sub DataGridEmail_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridEmail.UserDeletedRow
        Try
            EnableToolBarEmail()
        Catch ex As Exception
            AddError("ContactDialog- deleting email row operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation before each user deletion. Answering no sets e.Cancel, which keeps the
    ''' row.
    ''' </summary>
    Private Sub DataGridEmail_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridEmail.UserDeletingRow
        Try
            If Not DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgclearselected, Nothing, False), Nothing) Then
                e.Cancel = True
            End If
        Catch ex As Exception
            AddError("ContactDialog- deleting email operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Same as the email toolbar refresh, but for the phone Clear, Export and Call buttons. The
    ''' phone Import button is not in the set.
    ''' </summary>
    Private Sub EnableToolBarPhone()
        Try
            Dim theCol As New Collection
            If theCol IsNot Nothing Then
                theCol.Add(ToolPhoneClear)
                theCol.Add(ToolPhoneExport)

                theCol.Add(ToolPhoneCall)

                GridViewMgnt.EnableToolButtonFromGrid(DataGridPhone, theCol)
                theCol.Clear()
            End If
            theCol = Nothing
        Catch ex As Exception
            AddError("ContactDialog- enabling phone value operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Removes every phone row after confirmation, then refreshes the toolbar.
    ''' </summary>
    Private Sub ToolPhoneClear_Click(sender As Object, e As EventArgs) Handles ToolPhoneClear.Click
        Try
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure, Nothing, False), Nothing) Then
                DataGridPhone.Rows.Clear()
                EnableToolBarPhone()
            End If
        Catch ex As Exception
            AddError("ContactDialog- clear phone value operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' The export name is the first column's header followed by "Export", and the split-cell
    ''' question is asked first.
    ''' </summary>
    Private Sub ToolPhoneExport_Click(sender As Object, e As EventArgs) Handles ToolPhoneExport.Click
        Try
            GridViewMgnt.ExportGridToCSV(DataGridPhone, DataGridPhone.Columns(0).HeaderText & "Export", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), False)
        Catch ex As Exception
            AddError("ContactDialog- exporting phone value operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Imports phone rows with ";" as the separator and the same options as the email import.
    ''' </summary>
    Private Sub ToolPhoneImport_Click(sender As Object, e As EventArgs) Handles ToolPhoneImport.Click
        Try
            GridViewMgnt.ImportGridFromCSV(DataGridPhone, DataGridPhone.Columns(0).HeaderText & "Import", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), ";", False, True, True, False)
        Catch ex As Exception
            AddError("ContactDialog- importing phone value operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Dials the number in the first cell of the selected row, selecting the owning row of the
    ''' first selected cell when no whole row is selected.
    ''' </summary>
    Private Sub ToolPhoneCall_Click(sender As Object, e As EventArgs) Handles ToolPhoneCall.Click
        Try
            If DataGridPhone.SelectedRows.Count <= 0 Then
                If DataGridPhone.SelectedCells.Count <= 0 Then Exit Sub
                DataGridPhone.SelectedCells(0).OwningRow.Selected = True
            End If
            If DataGridPhone.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub
            ' Unlike the email launch, this also stops on an empty string, so a blank cell starts
            ' no call.
            If Len(DataGridPhone.SelectedRows(0).Cells(0).Value.ToString) <= 0 Then Exit Sub

            ' The number is read again from the cell as a string and passed to
            ' AppMgnt.CallThisNumber.
            AppMgnt.CallThisNumber(DataGridPhone.SelectedRows(0).Cells(0).Value.ToString, Nothing, True, Nothing)

        Catch ex As Exception
            AddError("ContactDialog- launching phone dial tool operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Clicking a phone cell's content does nothing extra.
    ''' </summary>
    Private Sub DataGridPhone_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridPhone.CellContentClick

    End Sub

    ''' <summary>
    ''' A value edit can change whether the grid holds data, so the phone buttons are recomputed.
    ''' </summary>
    Private Sub DataGridPhone_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridPhone.CellValueChanged
        Try
            EnableToolBarPhone()
        Catch ex As Exception
            AddError("ContactDialog- changing phone value operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Phone grid data errors are handled the same way as email grid errors.
    ''' </summary>
    Private Sub DataGridPhone_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridPhone.DataError
        Try
            GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)

        Catch ex As Exception
            AddError("ContactDialog- phone table operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Entering a phone row triggers a recompute of the phone buttons.
    ''' </summary>
    Private Sub DataGridPhone_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridPhone.RowEnter
        Try
            EnableToolBarPhone()
        Catch ex As Exception
            AddError("ContactDialog- entering phone row operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Leaving a phone row also triggers a recompute of the buttons.
    ''' </summary>
    Private Sub DataGridPhone_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridPhone.RowLeave
        Try
            EnableToolBarPhone()
        Catch ex As Exception
            AddError("ContactDialog- leaving phone row operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Every phone selection change recomputes the buttons, so Call follows the selected row.
    ''' </summary>
    Private Sub DataGridPhone_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridPhone.SelectionChanged
        Try
            EnableToolBarPhone()
        Catch ex As Exception
            AddError("ContactDialog- changing phone selection operation failed" & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.[Error])
        End Try
    End Sub

End Class
