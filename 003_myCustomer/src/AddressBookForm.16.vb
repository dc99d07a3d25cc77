' Handles the company tab toolbar of the address book form: emailing, copying addresses and
' phones, dialing, phone campaigns, the searches, printing, web display and CSV or XML export.
' Each handler reads DataGridCompany, mostly its selected rows and their "id", "Email", "Phone",
' "Tags" or "hash" cells, and passes ids or text to TheAddressBook.theCompanies or to the shared
' helper modules. Several handlers raise the shared StopTimer flag while they run and lower it in
' Finally, and each handler that calls BusyMgnt.Busy also calls NotBusy in its Finally. Exceptions
' are not rethrown; each Catch records the message through ErrorListMgnt.AddError.
Imports LibraryGlobal

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one semicolon-separated address list from the selected company rows whose company
    ''' accepts emailing, collects their ids, and hands both to DisplayEmailing; companies that
    ''' refuse emailing are only written to the log.
    ''' </summary>
    Private Sub ToolCompanyEmailEmailing_Click(sender As Object, e As EventArgs) Handles ToolCompanyEmailEmailing.Click
        StopTimer = True
        Try
            BusyMgnt.Busy(Nothing, False, False)
            If TheAddressBook.theCompanies IsNot Nothing Then
                Dim Emails As String = Nothing
                Dim Count As Integer = 0
                Dim idList As SortedSet(Of Long) = Nothing
                Dim idCompany As Long = 0
                ' Without an Email column no address can be read, so the user is offered a
                ' reorganisation of the company table and the handler leaves through Exit Try,
                ' which still runs Finally to lower StopTimer and the busy state.
                If Not DataGridCompany.Columns.Contains("Email") Then
                    If DialogMgnt.DialogYesNo(LanguageMgnt.GetFormMessage(TheFormName, 9, Nothing, False), Nothing, MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then CompanyTableOrganization(Nothing)
                    Exit Try
                End If
                For Each row As DataGridViewRow In DataGridCompany.SelectedRows
                    ' Rows with an empty address are skipped silently and are not counted.
                    If row.Cells("Email").Value.ToString.Length > 0 Then
                        idCompany = CLng(row.Cells("id").Value.ToString)
                        If TheAddressBook.theCompanies.isAcceptEmailing(idCompany) Then
                            Count += 1
                            ' Each new address is put in front of the list, so rows enumerated as
                            ' a@x then b@y give "b@y;a@x"; the first address gets no separator
                            ' because Len of Nothing is 0.
                            Emails = row.Cells("Email").Value.ToString & If(Len(Emails) > 0, ";" & Emails, "")
                            ' The id set is only created on the first accepted row, so it stays
                            ' Nothing when no address qualifies, which the test below relies on.
                            If idList Is Nothing Then idList = New SortedSet(Of Long)
                            If idList IsNot Nothing Then idList.Add(idCompany)
                        Else
                            LogIt("Emailing not authorized: " & row.Cells("Email").Value.ToString, False)
                        End If
                    End If
                Next
                If Len(Emails) > 0 And idList IsNot Nothing Then
                    TheAddressBook.theCompanies.DisplayEmailing(Emails, idList, "Company", Nothing)
                Else
                    ' This branch is reached only when no row was accepted, so the count appended
                    ' to the message is then 0.
                    DialogMgnt.DialogMessage(LanguageMgnt.GetFormMessage(TheFormName, 21, Nothing, False) & CStr(Count), Nothing)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Company emailing dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the addresses returned by GetSelectedEmail for the company grid on the clipboard;
    ''' Clipboard.SetText throws on an empty string, and that exception is logged here.
    ''' </summary>
    Private Sub ToolCompanyEmailCopy_Click(sender As Object, e As EventArgs) Handles ToolCompanyEmailCopy.Click
        Try
            Clipboard.SetText(GetSelectedEmail(DataGridCompany))
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- copying Company emails operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Dials only the first selected row, in SelectedRows order, that has a phone number.
    ''' </summary>
    Private Sub ToolCompanyPhone_ButtonClick(sender As Object, e As EventArgs) Handles ToolCompanyPhone.ButtonClick
        Try
            BusyMgnt.Busy(Nothing, False, False)
            If GridViewMgnt.ExistInHeaders("Phone", DataGridCompany) And DataGridCompany.SelectedRows.Count > 0 Then
                For Each row As DataGridViewRow In DataGridCompany.SelectedRows
                    If row.Cells("Phone").Value.ToString.Length > 0 Then
                        AppMgnt.CallThisNumber(row.Cells("Phone").Value.ToString, Nothing, True, Nothing)
                        ' Exit Sub inside the Try still runs Finally, so the busy state is cleared
                        ' after dialing.
                        Exit Sub
                    End If
                Next
            End If
            ' Reached when the Phone header is missing, nothing is selected, or every selected row
            ' has an empty phone.
            DialogMgnt.DialogMessage(LanguageMgnt.GetFormMessage(TheFormName, 4, Nothing, False), Nothing)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- launching phone dial tool with selected Company operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the selected companies that have a phone into a fresh DataSet, trims and locks some
    ''' columns, and opens the campaign dialog modally on the "Companies" table.
    ''' </summary>
    Private Sub ToolCompanyPhoneCampaign_Click(sender As Object, e As EventArgs) Handles ToolCompanyPhoneCampaign.Click
        Dim Form As AddressBookCampaign = Nothing
        Dim idList As SortedSet(Of Long) = Nothing
        Dim NewSet As DataSet = Nothing
        Try
            BusyMgnt.Busy(Nothing, False, False)
            If GridViewMgnt.ExistInHeaders("Phone", DataGridCompany) And DataGridCompany.SelectedRows.Count > 0 Then
                idList = New SortedSet(Of Long)
                If idList Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to allocate phone list from Company DB.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                For Each row As DataGridViewRow In DataGridCompany.SelectedRows
                    ' Rows with an empty phone are left out, so the campaign holds only companies
                    ' that can be called.
                    If row.Cells("Phone").Value.ToString.Length > 0 Then idList.Add(CLng(row.Cells("id").Value))
                Next
                ' With no callable row the campaign is not started and only a log line is written,
                ' with no message to the user.
                If idList.Count <= 0 Then
                    LogIt("Company phone list is empty, unable to launch telephone campaign.", False)
                    Exit Sub
                End If
                NewSet = New DataSet
                If NewSet Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to allocate DataSet from Company DB.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                ' GetTable is given the collected idList; a False result drops the DataSet and
                ' abandons the campaign.
                If Not TheAddressBook.theCompanies.GetTable(NewSet, True, True, Nothing, True, False, idList, True, True, False) Then
                    NewSet = Nothing
                    ErrorListMgnt.AddError("AddressBookDlg- unable to get values from Company DB.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                ' The campaign dialog is bound to the "Companies" table by name, so its absence
                ' stops here and logs how many tables came back.
                If Not NewSet.Tables.Contains("Companies") Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to select value from empty Company table.|" _
                                           & CStr(NewSet.Tables.Count), False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                ' These columns are removed before the dialog sees the table; a name that is not
                ' present is skipped.
                For Each ColumnName As String In {"hash", "Notes", "Rank", "Nationality", "Categories"}
                    If NewSet.Tables("Companies").Columns.Contains(ColumnName) Then NewSet.Tables("Companies").Columns.Remove(ColumnName)
                Next
                ' These columns stay in the table but cannot be edited in the campaign.
                For Each ColumnName As String In {"Emailing", "Reminder", "Tags", "Personal"}
                    If NewSet.Tables("Companies").Columns.Contains(ColumnName) Then NewSet.Tables("Companies").Columns(ColumnName).ReadOnly = True
                Next
                Form = New AddressBookCampaign(NewSet, "Companies", TheAddressBook, LogActivity, False)
                If Form Is Nothing Or idList Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to launch Company telephone campaign, allocation failed or records list is empty.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                Dim CampaignHelpUrl As String = Nothing
                ' A help address is built only when LanguageMgnt.isFrenchLanguage reports true;
                ' otherwise CampaignHelpUrl stays Nothing, Len gives 0 and the help button keeps
                ' the dialog's own setting.
                If LanguageMgnt.isFrenchLanguage(False) Then CampaignHelpUrl = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL, Nothing) & "/ContactManager/campaign.html"
                If Len(CampaignHelpUrl) > 0 Then
                    Form.ButtonHelp.Tag = CampaignHelpUrl
                    Form.ButtonHelp.Visible = True
                End If
                ' The busy state is released before ShowDialog because that call blocks until the
                ' campaign dialog closes.
                BusyMgnt.NotBusy(False, False)
                Form.ShowDialog()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- launching telephone campaign with selected Company operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Finally disposes the dialog and empties the id set on every path, including each
            ' early Exit Sub.
            If Form IsNot Nothing Then Form.Dispose()
            Form = Nothing
            If idList IsNot Nothing Then idList.Clear()
            idList = Nothing
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the numbers returned by GetSelectedPhone for the company grid on the clipboard; an
    ''' exception from either call is logged.
    ''' </summary>
    Private Sub ToolCompanyPhoneCopy_Click(sender As Object, e As EventArgs) Handles ToolCompanyPhoneCopy.Click
        Try
            Clipboard.SetText(GetSelectedPhone(DataGridCompany))
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- copying Company phones to clipboard operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs DisplaySearch with the company label text, lists the matching records in a
    ''' GridViewDialog, and when the user confirms a selection makes it the current company through
    ''' ChangeRowCompany.
    ''' </summary>
    Private Sub ExtendedCompanySearch()
        StopTimer = True
        Dim CompanyChosen As GridViewDialog = Nothing
        Try
            If TheAddressBook.theCompanies IsNot Nothing Then
                LogIt("Ask to extended Company search.", False)
                Dim NewSet As DataSet = TheAddressBook.theCompanies.DisplaySearch(ToolCompanyLabel.Text)
                ' A Nothing result ends the search here; Finally still lowers StopTimer.
                If NewSet Is Nothing Then Exit Sub
                Dim row() As String = Nothing
                CompanyChosen = New GridViewDialog(LogActivity, False)
                If CompanyChosen Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- allocating new search dialog result operation failed.|", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                ' The dialog's columns follow the stored company layout, or the default layout
                ' when UpdateColumnsTable returns False; an "id" column is then added so the
                ' chosen row can be read back after confirmation.
                If Not TheAddressBook.theCompanies.UpdateColumnsTable(CompanyChosen.DataGVlist) Then SetDefaultCompanyTable(CompanyChosen.DataGVlist, False)
                GridViewMgnt.AddColumn(CompanyChosen.DataGVlist, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)
                ' One string buffer with a slot per dialog column, refilled by
                ' SetCompanyTableRowContent for each data row.
                ReDim row(CompanyChosen.DataGVlist.Columns.Count - 1)
                Dim Color As String = Nothing
                For Each dRow As DataRow In NewSet.Tables("Companies").Rows
                    Color = Nothing
                    ' Personal alone gives LightGreen, Reminder alone Yellow, both LightBlue and
                    ' neither no colour; with both flags True the LightGreen set first is
                    ' overwritten by LightBlue.
                    If CBool(dRow.Item("Personal")) Then Color = "LightGreen"
                    If CBool(dRow.Item("Reminder")) Then Color = If(CBool(dRow.Item("Personal")), "LightBlue", "Yellow")
                    ' A record whose content cannot be built into the buffer is left out of the
                    ' dialog.
                    If SetCompanyTableRowContent(dRow, row, CompanyChosen.DataGVlist.Columns, NewSet) Then
                        GridViewMgnt.AddRowColor(CompanyChosen.DataGVlist, row, Color, False)
                    End If
                Next
                If CompanyChosen.DataGVlist.RowCount > 0 Then
                    CompanyChosen.OK_Button.Text = LanguageMgnt.GetMessage(36, Nothing)
                    If CompanyChosen.ShowDialog = Windows.Forms.DialogResult.OK Then
                        If CompanyChosen.DataGVlist.SelectedRows.Count > 0 Then
                            ' Only the first selected row counts; its id becomes CurrentCompany
                            ' before the grid moves to it.
                            CurrentCompany = CompanyChosen.DataGVlist.SelectedRows(0).Cells("id").Value.ToString
                            ChangeRowCompany(Nothing, False)
                        End If
                    End If
                Else
                    ' Shown when the search returned records but none could be added to the
                    ' dialog.
                    DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(82, Nothing), Nothing)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching in Company DB operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            If CompanyChosen IsNot Nothing Then CompanyChosen.Dispose()
            CompanyChosen = Nothing
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs GridViewMgnt.SearchInTable on the company grid and, when it returns True, shows how
    ''' many rows are now selected.
    ''' </summary>
    Private Sub ToolCompanySearch_ButtonClick(sender As Object, e As EventArgs) Handles ToolCompanySearch.ButtonClick
        StopTimer = True
        Try
            If TheAddressBook.theCompanies IsNot Nothing Then
                LogIt("Ask to Company search.", False)
                If GridViewMgnt.SearchInTable(DataGridCompany, False, True, Nothing, True) Then _
                DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(81, Nothing) & CStr(DataGridCompany.SelectedRows.Count), Nothing)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- search in Company table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Opens the grid search dialog on the company grid with the search value kept in
    ''' DialogMgnt.SearchValueStored.
    ''' </summary>
    Private Sub ToolCompanySearchAdvanced_Click(sender As Object, e As EventArgs) Handles ToolCompanySearchAdvanced.Click
        StopTimer = True
        Try
            If TheAddressBook.theCompanies IsNot Nothing Then
                LogIt("Ask to advanced Company search.", False)
                GridViewMgnt.DialogSearchDGV(DataGridCompany, DialogMgnt.SearchValueStored, Nothing, False, LogActivity)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching in Company table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Wraps ExtendedCompanySearch so an exception escaping it is still logged.
    ''' </summary>
    Private Sub ToolCompanySearchExtended_Click(sender As Object, e As EventArgs) Handles ToolCompanySearchExtended.Click
        Try
            ExtendedCompanySearch()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching extended dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Selects every company row carrying the tag the user enters, compared without regard to case,
    ''' then scrolls to the first selected row and shows the selected count.
    ''' </summary>
    Private Sub ToolCompanySearchTags_Click(sender As Object, e As EventArgs) Handles ToolCompanySearchTags.Click
        Try
            If TheAddressBook.theCompanies IsNot Nothing And DataGridCompany.Rows.Count > 0 Then
                LogIt("Ask to Company tag search.", False)
                ' Static keeps Tag between clicks of this handler, so whatever DialogTextResult
                ' leaves in it is passed in again the next time.
                Static Tag As String = Nothing
                If DialogMgnt.DialogTextResult(Tag, LanguageMgnt.GetMessage(48, Nothing), Nothing, False, LanguageMgnt.GetMessage(39, Nothing), ToolCompanyLabel.Text) Then
                    BusyMgnt.Busy(Nothing, False, False)
                    GridViewMgnt.UnselectedRowsToFalse(DataGridCompany, False)
                    For Each NewRow As DataGridViewRow In DataGridCompany.Rows
                        If NewRow.Cells("Tags").Value IsNot Nothing Then
                            If Len(NewRow.Cells("Tags").Value.ToString) > 0 Then
                                ' Tags are split on semicolons, and a value without any semicolon
                                ' is split on spaces; "vip;north" and "vip north" both give vip
                                ' and north, but "vip; north" gives " north", which does not match
                                ' "north".
                                Dim TagSplit() As String = Split(NewRow.Cells("Tags").Value.ToString, ";")
                                If InStr(NewRow.Cells("Tags").Value.ToString, ";") <= 0 Then TagSplit = Split(NewRow.Cells("Tags").Value.ToString, " ")
                                For Each oneTag As String In TagSplit
                                    ' ToUpper on both sides makes "Vip" match "VIP"; several
                                    ' matching tags in one row select it only once.
                                    If oneTag.ToUpper = Tag.ToUpper Then NewRow.Selected = True
                                Next
                            End If
                        End If
                    Next
                    ' Scrolls only when the first selected row is off screen, so the view stays
                    ' put if it is already visible.
                    If DataGridCompany.SelectedRows.Count > 0 Then
                        If Not DataGridCompany.SelectedRows(0).Displayed Then _
                        DataGridCompany.FirstDisplayedScrollingRowIndex = DataGridCompany.SelectedRows(0).Index
                    End If
                    DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(81, Nothing) & CStr(DataGridCompany.SelectedRows.Count), Nothing)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching tags Company dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Needs at least two rows and a hash column; each row's hash is looked up with
    ''' SearchRowFromColumn from that row's index, and every index returned is selected.
    ''' </summary>
    Private Sub ToolCompanySearchDuplicates_Click(sender As Object, e As EventArgs) Handles ToolCompanySearchDuplicates.Click
        Try
            If DataGridCompany.RowCount > 1 And DataGridCompany.Columns.Contains("hash") Then
                Dim IndexRow As Integer = -1
                GridViewMgnt.UnselectedRowsToFalse(DataGridCompany, False)
                For Each row As DataGridViewRow In DataGridCompany.Rows
                    IndexRow = GridViewMgnt.SearchRowFromColumn(row.Cells("hash").Value.ToString, row.Cells("hash").ColumnIndex, DataGridCompany, True, True, True, row.Index)
                    If IndexRow >= 0 Then DataGridCompany.Rows(IndexRow).Selected = True
                Next
                ' Same scroll and count display as the tag search, applied to the rows selected by
                ' the hash lookup.
                If DataGridCompany.SelectedRows.Count > 0 Then
                    If Not DataGridCompany.SelectedRows(0).Displayed Then _
                    DataGridCompany.FirstDisplayedScrollingRowIndex = DataGridCompany.SelectedRows(0).Index
                End If
                DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(81, Nothing) & CStr(DataGridCompany.SelectedRows.Count), Nothing)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- searching duplicate Companies operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the company grid with the tab caption as title while StopTimer is raised.
    ''' </summary>
    Private Sub ToolCompanyPrint_Click(sender As Object, e As EventArgs) Handles ToolCompanyPrint.Click
        StopTimer = True
        Try
            LogIt("Ask to print Company table.", False)
            GridViewMgnt.PrintTheGrid(DataGridCompany, TabPageCompany.Text, False)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- print Company table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected company, or the current one when nothing is selected, in the embedded
    ''' browser, then writes that page to Company.html in the data directory and opens it with the
    ''' default handler.
    ''' </summary>
    Private Sub ToolCompanyDisplayWeb_Click(sender As Object, e As EventArgs) Handles ToolCompanyDisplayWeb.Click
        StopTimer = True
        Try
            LogIt("Ask to display Company web Page.", False)
            If TheAddressBook.theCompanies IsNot Nothing And DataGridCompany.Rows.Count > 0 Then
                ' With no selection the previous CurrentCompany is kept and displayed.
                If DataGridCompany.SelectedRows.Count > 0 Then CurrentCompany = DataGridCompany.SelectedRows(0).Cells("id").Value.ToString
                If DisplayHtmlCompany(CurrentCompany, Nothing, True) Then
                    ' Every company is written to this same fixed file name in theDataDir.
                    Dim fileName As String = TheAddressBook.theDataDir & "Company.html"
                    ' Where no browser engine keeps the text (Mono), the page is built again.
                    Dim theText As String = If(Len(BrowserCompany.DocumentText) > 0, BrowserCompany.DocumentText, TheAddressBook.GetHtmlFromXmlCompany(CurrentCompany, Nothing, True))
                    ' Nothing is written or opened when there is no text.
                    If Len(theText) > 0 Then
                        ' The file is opened only when PutTextToFile reports success.
                        If FileMgnt.PutTextToFile(theText, fileName) Then AppMgnt.OpenWithDefaultHandler(fileName)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Company web Page operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' The yes/no question is asked before ExportGridToCSV runs, and its answer is passed as the
    ''' third argument of the export.
    ''' </summary>
    Private Sub ToolCompanyExport_ButtonClick(sender As Object, e As EventArgs) Handles ToolCompanyExport.ButtonClick
        StopTimer = True
        Try
            LogIt("Ask to export Company table.", False)
            GridViewMgnt.ExportGridToCSV(DataGridCompany, "CompanyExport", _
                                         DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(11, Nothing, False), Nothing), False)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- exporting Company table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Exports the XML nodes of the selected companies, identified by their id values, to a file
    ''' the user picks.
    ''' </summary>
    Private Sub ToolCompanyExportXml_Click(sender As Object, e As EventArgs) Handles ToolCompanyExportXml.Click
        StopTimer = True
        Try
            BusyMgnt.Busy(Nothing, False, False)
            LogIt("Ask to export selected Company content.", False)
            If TheAddressBook.theCompanies IsNot Nothing And DataGridCompany.SelectedRows.Count > 0 Then
                Dim nodes As New Collection
                If nodes Is Nothing Then Exit Sub
                For Each row As DataGridViewRow In DataGridCompany.SelectedRows
                    nodes.Add(row.Cells("id").Value.ToString)
                Next
                ' Export runs only when the store has at least one node at /Root/Companies/Company
                ' and at least one id was collected.
                If TheAddressBook.theCompanies.isPathExist("/Root/Companies/Company", False, Nothing, -1) > 0 _
                And nodes.Count > 0 Then
                    Dim File As String = DialogMgnt.DialogFileSave(LanguageMgnt.GetMessage(24, Nothing),
                                                        "xml",
                                                        ToolCompanyLabel.Text & ".xml",
                                                        LanguageMgnt.GetMessage(5, Nothing),
                                                        Nothing,
                                                        True)
                    ' The busy text is replaced by the chosen file name while SaveXmlNodes writes
                    ' it.
                    BusyMgnt.Busy("Export : " & File, False, False)
                    TheAddressBook.theCompanies.SaveXmlNodes(nodes, File)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- exporting Company values operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
            StopTimer = False
        End Try
    End Sub
End Class
