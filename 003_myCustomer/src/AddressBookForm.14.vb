' Handles the contact grid's toolbar actions: opening an invoice, mailing or mass e-mailing the
' selected contacts, dialling a number or running a phone campaign, copying addresses or numbers
' to the clipboard, several kinds of search, and printing. GetSelectedPhone and GetSelectedEmail
' turn the selected rows into one semicolon-joined string, which the mail, mailto and clipboard
' handlers reuse. Several handlers raise StopTimer or call Busy while they work and undo it in a
' Finally block, so the flag is reset even when they fail or exit early. Every method catches its
' own exceptions and reports them through ErrorListMgnt instead of letting them reach the form.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Windows.Forms.DataVisualization.Charting
Imports LibraryGlobal
Imports LibraryHTTP
Imports LibraryOfficeConverter
Imports LibraryTool
Imports ControlTabLess

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

#Region "Contact record button click launchers"

    Private Sub ToolContactInvoice_Click(sender As Object, e As EventArgs) Handles ToolContactInvoice.Click

        Try
            ' When no row is selected the handler returns silently; otherwise only the first
            ' selected row's id is passed on, with "Contact" as the record kind.
            If DataGridContact.SelectedRows.Count - 1 < 0 Then Exit Sub
            AddInvoice(DataGridContact.SelectedRows(0).Cells("id").Value.ToString, "Contact")
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- launching Invoice windows on Contact operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Function GetSelectedPhone(theGrid As DataGridView) As String

        ' The result stays Nothing when the grid has no Phone column, when no selected row holds a
        ' number, or when an exception is caught.
        GetSelectedPhone = Nothing

        Try

            If ExistInHeaders("Phone", theGrid) Then

                For Each Row As DataGridViewRow In theGrid.SelectedRows
                    ' Selected rows with an empty phone cell add nothing to the result.
                    If Row.Cells("Phone").Value.ToString.Length > 0 Then
                        ' Each new number is placed in front of those already collected, so rows
                        ' holding "111" and then "222" give "222;111".
                        GetSelectedPhone = Row.Cells("Phone").Value.ToString & If(Len(GetSelectedPhone) > 0, ";" & GetSelectedPhone, "")
                    End If
                Next

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- selecting Phone grid operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Function

    Private Function GetSelectedEmail(theGrid As DataGridView) As String

        ' The result stays Nothing when there is no Email column, when no selected row has an
        ' address, or when an exception is caught.
        GetSelectedEmail = Nothing

        Try

            If ExistInHeaders("Email", theGrid) Then

                For Each Row As DataGridViewRow In theGrid.SelectedRows
                    If Row.Cells("Email").Value.ToString.Length > 0 Then
                        ' The same front-insertion as the phone list is used, so addresses "a@x"
                        ' then "b@x" become "b@x;a@x".
                        GetSelectedEmail = Row.Cells("Email").Value.ToString & If(Len(GetSelectedEmail) > 0, ";" & GetSelectedEmail, "")
                    End If
                Next

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- selecting e-mail grid operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Function

    Private Sub SendEmailContact()

        ' StopTimer stays raised while the send-mail dialog is open, and the Finally block lowers
        ' it again even if the dialog throws.
        StopTimer = True
        Try
            ' Only the recipient argument is filled, with the selected addresses; every other
            ' argument is left as Nothing or False.
            DisplaySendMail(Nothing, Nothing, Nothing, Nothing, GetSelectedEmail(DataGridContact), Nothing, Nothing, Nothing, False, False, Nothing)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- sending Contact email operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try

    End Sub

    Private Sub ToolContactEmail_ButtonClick(sender As Object, e As EventArgs) Handles ToolContactEmail.ButtonClick
        Try
            SendEmailContact()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Contact email dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ToolContactEmailEmail_Click(sender As Object, e As EventArgs) Handles ToolContactEmailEmail.Click

        Try

            Dim TheEmail As String = GetSelectedEmail(DataGridContact)
            ' The joined list becomes a mailto target for the system's default mail handler;
            ' nothing is opened when no address was found.
            If Len(TheEmail) > 0 Then AppMgnt.OpenWithDefaultHandler("mailto:" & TheEmail)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Contact email dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ToolContactEmailEmailing_Click(sender As Object, e As EventArgs) Handles ToolContactEmailEmailing.Click

        StopTimer = True
        Try

            Busy(Nothing, False, False)

            ' Nothing happens unless the contact data is loaded and the grid has at least one row.
            If TheAddressBook.theContacts IsNot Nothing And DataGridContact.Rows.Count > 0 Then

                Dim TheEmail As String = Nothing
                Dim EmailingCount As Integer = 0
                Dim TheMailingList As SortedSet(Of Long) = Nothing
                Dim ContactID As Long = 0

                ' Without an Email column no address can be read, so the user is offered the
                ' column-organization dialog. The handler exits whatever the answer, and the
                ' Finally block still runs.
                If Not DataGridContact.Columns.Contains("Email") Then

                    If DialogYesNo(LanguageMgnt.GetFormMessage(TheFormName, 9, Nothing, False), Nothing, MsgBoxStyle.YesNoCancel) = vbYes Then
                        ContactTableOrganization(Nothing)
                    End If

                    Exit Sub
                End If

                For Each Row As DataGridViewRow In DataGridContact.SelectedRows

                    ' Rows whose Email cell is null or empty are skipped before the opt-in check.
                    If Row.Cells("Email").Value IsNot Nothing AndAlso Row.Cells("Email").Value.ToString.Length > 0 Then

                        ContactID = CType(Row.Cells("id").Value, Long)
                        ' Only contacts that accept emailing are added to the list and counted;
                        ' refused ones are only logged with their address.
                        If TheAddressBook.theContacts.isAcceptEmailing(ContactID) Then

                            EmailingCount += 1
                            ' Addresses are placed in front of those already collected, the same
                            ' way GetSelectedEmail builds its list.
                            TheEmail = Row.Cells("Email").Value.ToString & If(Len(TheEmail) > 0, ";" & TheEmail, "")

                            ' The set is created only when the first contact qualifies, so it
                            ' stays Nothing when nobody accepts emailing, and that sends the code
                            ' to the message branch below.
                            If TheMailingList Is Nothing Then TheMailingList = New SortedSet(Of Long)
                            ' A SortedSet keeps each contact ID once, even if a row is met twice.
                            If TheMailingList IsNot Nothing Then TheMailingList.Add(ContactID)

                        Else
                            LogIt("Emailing not authorized: " & Row.Cells("Email").Value.ToString, False)
                        End If
                    End If

                Next

                If Len(TheEmail) > 0 And TheMailingList IsNot Nothing Then
                    TheAddressBook.theContacts.DisplayEmailing(TheEmail, TheMailingList, "Contact", Nothing)
                Else
                    ' On this branch the appended count is 0, because any accepted contact sets
                    ' both the address string and the ID set.
                    DialogMessage(LanguageMgnt.GetFormMessage(TheFormName, 21, Nothing, False) & EmailingCount, Nothing)
                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Contact emailing dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
            ' NotBusy runs here on every exit path, including the early exit when the Email column
            ' is missing.
            NotBusy(False, False)
        End Try

    End Sub

    Private Sub ToolContactEmailCopy_Click(sender As Object, e As EventArgs) Handles ToolContactEmailCopy.Click

        Try
            Clipboard.SetText(GetSelectedEmail(DataGridContact))
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- copying Contact emails operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ToolContactPhone_ButtonClick(sender As Object, e As EventArgs) Handles ToolContactPhone.ButtonClick

        Try

            Busy(Nothing, False, False)

            ' Both a Phone column and at least one selected row are required before any number is
            ' looked for.
            If ExistInHeaders("Phone", DataGridContact) And DataGridContact.SelectedRows.Count > 0 Then

                For Each Row As DataGridViewRow In DataGridContact.SelectedRows

                    ' Only the first selected row that has a number is dialled. Exit Sub still
                    ' runs the Finally block, so NotBusy is called.
                    If Row.Cells("Phone").Value.ToString.Length > 0 Then
                        CallThisNumber(Row.Cells("Phone").Value.ToString, Nothing, True, Nothing)
                        Exit Sub
                    End If

                Next

            End If

            ' This message is reached only when no selected row supplied a number, or when the
            ' column or selection was missing.
            DialogMessage(LanguageMgnt.GetFormMessage(TheFormName, 4, Nothing, False), Nothing)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- launching phone dial tool with selected Contact operation failed.|" &
                                    ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            NotBusy(False, False)
        End Try

    End Sub

    Private Sub ToolContactPhoneCampaign_Click(sender As Object, e As EventArgs) Handles ToolContactPhoneCampaign.Click

        ' The dialog, ID set and DataSet are declared outside the Try block so that the Finally
        ' block can release them.
        Dim TheCampaign As AddressBookCampaign = Nothing
        Dim ThePhones As SortedSet(Of Long) = Nothing
        Dim Data As DataSet = Nothing

        Try

            Busy(Nothing, False, False)

            If TheAddressBook Is Nothing Then Exit Sub
            If TheAddressBook.theContacts Is Nothing Then Exit Sub

            If ExistInHeaders("Phone", DataGridContact) And DataGridContact.SelectedRows.Count > 0 Then

                ThePhones = New SortedSet(Of Long)
                If ThePhones Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to allocate phone list from Contact DB.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If

                For Each Row As DataGridViewRow In DataGridContact.SelectedRows

                    ' The set holds contact IDs, not the numbers themselves, for each selected row
                    ' that has a phone; GetTable then uses these IDs to pick the records.
                    If Row.Cells("Phone").Value.ToString.Length > 0 Then ThePhones.Add(CType(Row.Cells("id").Value, Long))

                Next

                ' When none of the selected rows has a phone there is nothing to call, and this is
                ' only logged, not shown to the user.
                If ThePhones.Count <= 0 Then
                    LogIt("Contact phone list is empty, unable to launch telephone campaign.", False)
                    Exit Sub
                End If

                Data = New DataSet
                If Data Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to allocate DataSet from Contact DB.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If

                ' The ID set is passed to GetTable so the loaded table holds the chosen contacts;
                ' on failure the DataSet is dropped and the error recorded.
                If Not TheAddressBook.theContacts.GetTable(Data, True, True, Nothing, True, False, ThePhones, True, True, False) Then

                    Data = Nothing
                    ErrorListMgnt.AddError("AddressBookDlg- unable to get values from Contact DB.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub

                End If

                ' GetTable can succeed without producing a "Contacts" table, so the table's
                ' presence is checked before its columns are changed.
                If Not Data.Tables.Contains("Contacts") Then

                    ErrorListMgnt.AddError("AddressBookDlg- unable to select value from empty Contact table.|" & Data.Tables.Count, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub

                Else

                    ' These columns are removed from the campaign's copy of the table, where
                    ' present, before the dialog gets it.
                    For Each str As String In {"hash", "Notes", "Nationality", "Categories"}
                        If Data.Tables("Contacts").Columns.Contains(str) Then
                            Data.Tables("Contacts").Columns.Remove(str)
                        End If
                    Next

                    ' These columns stay visible in the campaign but are made read-only, so they
                    ' cannot be edited there.
                    For Each str As String In {"Emailing", "Reminder", "Tags", "Rank", "changed", "created", "Personal"}

                        If Data.Tables("Contacts").Columns.Contains(str) Then
                            Data.Tables("Contacts").Columns(str).ReadOnly = True
                        End If

                    Next

                End If

                '// Allocate new telephone campaign table dialog
                TheCampaign = New AddressBookCampaign(Data, "Contacts", TheAddressBook, LogActivity, False)

                If TheCampaign Is Nothing Or ThePhones Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to launch telephone campaign, allocation failed or records list is empty.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If

                Dim TheURL As String = Nothing

                ' A help URL is built only when the language is French; in any other language the
                ' help button is left as it is.
                If LanguageMgnt.isFrenchLanguage(False) Then
                    TheURL = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL, Nothing) & "/ContactManager/campaign.html"
                End If

                If Len(TheURL) > 0 Then

                    TheCampaign.ButtonHelp.Tag = TheURL
                    TheCampaign.ButtonHelp.Visible = True

                End If

                ' The busy state is cleared before the modal dialog opens, so the form is not left
                ' busy while the campaign runs; the Finally block calls NotBusy again afterwards.
                NotBusy(False, False)

                TheCampaign.ShowDialog()

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- launching telephone campaign with selected Contact operation failed.|" &
                                    ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally

            ' The campaign dialog is disposed once ShowDialog returns, or after any earlier exit.
            If TheCampaign IsNot Nothing Then TheCampaign.Dispose()
            TheCampaign = Nothing

            If ThePhones IsNot Nothing Then ThePhones.Clear()
            ThePhones = Nothing
            NotBusy(False, False)
        End Try

    End Sub

    Private Sub ToolContactPhoneCopy_Click(sender As Object, e As EventArgs) Handles ToolContactPhoneCopy.Click

        Try
            Clipboard.SetText(GetSelectedPhone(DataGridContact))
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- copying Contact phones to clipboard operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

#End Region

#Region "Contact search"

    Private Sub ExtendedContactSearch()

        StopTimer = True
        Dim dialog As GridViewDialog = Nothing

        Try

            If TheAddressBook.theContacts IsNot Nothing Then

                LogIt("Ask to extended Contact search.", False)

                ' The search is seeded with the toolbar label text; a Nothing result ends the
                ' search with no message.
                Dim SearchResult As DataSet = TheAddressBook.theContacts.DisplaySearch(ToolContactLabel.Text)
                If SearchResult Is Nothing Then Exit Sub

                dialog = New GridViewDialog(LogActivity, False)
                If dialog Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- allocating new search dialog result operation failed.|", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If

                ' When the contact module cannot lay out the result grid's columns, the default
                ' contact layout is used; otherwise an id column is added so the chosen row can be
                ' traced back to a contact after OK.
                If Not TheAddressBook.theContacts.UpdateColumnsTable(dialog.DataGVlist) Then

                    SetDefaultContactTable(dialog.DataGVlist, False)

                Else
                    '// Add "id" column
                    AddColumn(dialog.DataGVlist, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)

                End If

                ' One buffer with a slot for each result-grid column is reused for every row and
                ' refilled by SetContactTableRowContent.
                Dim TheRow(dialog.DataGVlist.Columns.Count - 1) As String
                Dim TheColor As String = Nothing

                For Each DRow As DataRow In SearchResult.Tables("Contacts").Rows

                    TheColor = Nothing
                    ' Row colours: personal only gives LightGreen, reminder only gives Yellow,
                    ' both give LightBlue, and neither leaves the colour as Nothing.
                    If CType(DRow.Item("Personal"), Boolean) Then TheColor = "LightGreen"
                    If CType(DRow.Item("Reminder"), Boolean) Then TheColor = If(CType(DRow.Item("Personal"), Boolean), "LightBlue", "Yellow")

                    ' Rows whose content cannot be filled are left out of the result grid.
                    If SetContactTableRowContent(DRow, TheRow, dialog.DataGVlist.Columns, SearchResult) Then
                        AddRowColor(dialog.DataGVlist, TheRow, TheColor, False)
                    End If

                Next

                ' An empty result grid shows a "nothing found" style message instead of the
                ' dialog.
                If dialog.DataGVlist.RowCount > 0 Then

                    dialog.OK_Button.Text = LanguageMgnt.GetMessage(36, Nothing)

                    ' The current contact changes only when the user confirms with OK and a row is
                    ' selected.
                    If dialog.ShowDialog = DialogResult.OK Then

                        If dialog.DataGVlist.SelectedRows.Count > 0 Then
                            '// Get user selected Contact ID from result dialog
                            CurrentContact = dialog.DataGVlist.SelectedRows(0).Cells("id").Value.ToString
                            '// Update currently displayed tabs
                            ChangeRowContact(Nothing, False, True)

                        End If

                    End If

                Else
                    DialogMessage(LanguageMgnt.GetMessage(82, Nothing), Nothing)
                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching in Contact DB operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally

            If dialog IsNot Nothing Then dialog.Dispose()
            dialog = Nothing

            StopTimer = False
        End Try

    End Sub

    Private Sub ToolContactSearch_ButtonClick(sender As Object, e As EventArgs) Handles ToolContactSearch.ButtonClick

        StopTimer = True
        Try

            If TheAddressBook.theContacts IsNot Nothing Then

                LogIt("Ask to Contact search.", False)

                ' The number of selected rows is reported only when SearchInTable returns True.
                If SearchInTable(DataGridContact, False, True, Nothing, True) Then
                    DialogMessage(LanguageMgnt.GetMessage(81, Nothing) & DataGridContact.SelectedRows.Count, Nothing)
                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching in Contact values operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try

    End Sub

    Private Sub ToolContactSearchAdvanced_Click(sender As Object, e As EventArgs) Handles ToolContactSearchAdvanced.Click

        StopTimer = True
        Try

            If TheAddressBook.theContacts IsNot Nothing Then

                LogIt("Ask to advanced Contact search.", False)
                DialogSearchDGV(DataGridContact, DialogMgnt.SearchValueStored, Nothing, False, LogActivity)

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching in Contact table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try

    End Sub

    Private Sub ToolContactSearchExtended_Click(sender As Object, e As EventArgs) Handles ToolContactSearchExtended.Click

        Try
            ExtendedContactSearch()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching extended Contact dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ToolContactSearchTags_Click(sender As Object, e As EventArgs) Handles ToolContactSearchTags.Click

        Try

            If TheAddressBook.theContacts IsNot Nothing And DataGridContact.Rows.Count > 0 Then

                LogIt("Ask to Contact tag search.", False)

                ' Being Static, the last tag entered is kept between clicks and offered again as
                ' the default value.
                Static TheValue As String = Nothing

                If DialogTextResult(TheValue, LanguageMgnt.GetMessage(48, Nothing), Nothing, False, LanguageMgnt.GetMessage(39, Nothing), ToolContactLabel.Text) Then

                    Busy(Nothing, False, False)

                    ' This runs before the loop, which only ever sets rows to selected, never back
                    ' to unselected.
                    UnselectedRowsToFalse(DataGridContact, False)

                    For Each Row As DataGridViewRow In DataGridContact.Rows

                        If Row.Cells("Tags").Value IsNot Nothing AndAlso Len(Row.Cells("Tags").Value.ToString) > 0 Then

                            ' Tags are split on ";" when the cell contains one and on spaces
                            ' otherwise, so "vip;client" and "vip client" both give the tokens
                            ' "vip" and "client".
                            Dim theArray() As String = Split(Row.Cells("Tags").Value.ToString, ";")
                            If InStr(Row.Cells("Tags").Value.ToString, ";") <= 0 Then theArray = Split(Row.Cells("Tags").Value.ToString, " ")

                            For Each sValue As String In theArray
                                ' A row matches when any whole token equals the entered value,
                                ' ignoring case: "VIP" matches "vip" but not "vip2".
                                If sValue.ToUpper = TheValue.ToUpper Then Row.Selected = True
                            Next

                        End If

                    Next

                    ' When the first selected row is off-screen, the grid scrolls so that it is
                    ' shown.
                    If DataGridContact.SelectedRows.Count > 0 AndAlso Not DataGridContact.SelectedRows(0).Displayed Then DataGridContact.FirstDisplayedScrollingRowIndex = DataGridContact.SelectedRows(0).Index

                    DialogMessage(LanguageMgnt.GetMessage(81, Nothing) & DataGridContact.SelectedRows.Count, Nothing)

                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching tags Contact dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' NotBusy runs even when the dialog was cancelled or the grid was empty, where Busy
            ' was never called.
            NotBusy(False, False)
        End Try

    End Sub

    Private Sub ToolContactSearchDuplicate_Click(sender As Object, e As EventArgs) Handles ToolContactSearchDuplicate.Click

        Try

            ' The duplicate search needs at least two rows and a hash column to compare.
            If DataGridContact.RowCount > 1 And DataGridContact.Columns.Contains("hash") Then

                Dim rowNum As Integer = -1

                UnselectedRowsToFalse(DataGridContact, False)

                For Each Row As DataGridViewRow In DataGridContact.Rows

                    ' Each row's hash is looked up in the hash column, and the row's own index is
                    ' passed along; a result below 0 means no row was found, and the selection is
                    ' left unchanged.
                    rowNum = SearchRowFromColumn(Row.Cells("hash").Value.ToString, Row.Cells("hash").ColumnIndex, DataGridContact, True, True, True, Row.Index)

                    If rowNum >= 0 Then DataGridContact.Rows(rowNum).Selected = True

                Next

                ' As in the tag search, the view scrolls to the first selected row when it is not
                ' displayed.
                If DataGridContact.SelectedRows.Count > 0 AndAlso Not DataGridContact.SelectedRows(0).Displayed Then DataGridContact.FirstDisplayedScrollingRowIndex = DataGridContact.SelectedRows(0).Index

                DialogMessage(LanguageMgnt.GetMessage(81, Nothing) & DataGridContact.SelectedRows.Count, Nothing)

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching duplicate Contacts operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            NotBusy(False, False)
        End Try

    End Sub

    '// Print Contact table
    Private Sub ToolContactPrint_Click(sender As Object, e As EventArgs) Handles ToolContactPrint.Click

        StopTimer = True
        Try

            LogIt("Ask to print Contact table.", False)
            ' The contact tab page's caption is used as the printout title.
            PrintTheGrid(DataGridContact, TabPageContact.Text, False)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- printing Contact table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try

    End Sub

#End Region

End Class
