' Drives the contact and company grids of the address book form. Selecting a contact row renders
' that contact as HTML in a browser pane, a double-click opens it for editing, and header clicks,
' key presses and data errors go to shared grid helpers. Company toolbar buttons add, duplicate,
' delete or clear records through TheAddressBook.theCompanies, then reload the grid, refresh the
' HTML view and the metrics. Most company actions set StopTimer to True before working and reset
' it in Finally, next to Busy/NotBusy, so the timer-driven table reload stays off while records
' change. CurrentContact and CurrentCompany hold the id last picked by the handlers, and every
' handler catches its own exceptions and reports them through ErrorListMgnt.AddError instead of
' letting them escape.
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Xml
Imports LibraryGlobal
Imports LibraryHTTP
Imports LibraryTool
Imports myCustomer.CompanyMgnt
Imports myCustomer.ContactMgnt
Imports myCustomer.InvoiceMgnt
Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

#Region "Common"

#Region "Contact"

    ''' <summary>
    ''' Returns True only when HTML was built and handed to BrowserContact; a set DONT_SHOW_CONTACT
    ''' flag, a failed build or any exception leaves it False.
    ''' </summary>
    Private Function DisplayHtmlContact(theId As String, Optional XslFile As String = Nothing, Optional displayPrivate As Boolean = True) As Boolean
        Dim ContentDisplayed As Boolean = False
        Dim myOut As String
        Try

            If DONT_SHOW_CONTACT Then Exit Try

            ' Comparing a String with Nothing in VB treats Nothing as "", so both a null and an
            ' empty result take the Else branch.
            myOut = TheAddressBook.GetHtmlFromXmlContact(theId, XslFile, displayPrivate)
            If myOut <> Nothing Then
                ' With the SkypeCallMode preference on, every "tel:" link in the page is rewritten
                ' to "callto:" before display.
                If GetPreferences("SkypeCallMode") Then myOut = myOut.Replace("tel:", "callto:")
                BrowserContact.DocumentText = myOut
                ContentDisplayed = True
            Else
                ' On a failed build the pane is closed, so it does not keep showing the previously
                ' selected contact.
                CloseBrowserView(BrowserContact)
                LogIt("Unable to build Html content from Xml Contact data: " & theId)
            End If

        Catch ex As Exception
            ' The error is logged with the contact id, and the function still returns False.
            ErrorListMgnt.AddError("AddressBookDlg- displaying selected Contact row operation failed: " & theId & "|" & ex.Message,, , True)
        End Try
        Return ContentDisplayed
    End Function

    ''' <summary>
    ''' Reads the id of the first selected row into CurrentContact and shows it. If the grid has
    ''' rows but none is selected, CurrentContact keeps its old value and that contact is displayed
    ''' again. Returns True only when the grid has rows and the HTML was shown.
    ''' </summary>
    Private Function ContactSelectionChanged() As Boolean
        Dim ContentDisplayed As Boolean = False
        Try
            If TheAddressBook.theContacts Is Nothing Then Exit Try

            If DataGridContact.SelectedRows.Count > 0 Then CurrentContact = DataGridContact.SelectedRows.Item(0).Cells("id").Value.ToString
            If DataGridContact.RowCount > 0 Then
                ' XslFile is left at Nothing and the checked state of the hide-private option is
                ' passed as the third argument.
                If Not DisplayHtmlContact(CurrentContact, , ToolContactOptionHidePrivate.Checked) Then
                    ' On a failed display the grid is passed to UnselectedRowsToFalse, and the
                    ' function returns False.
                    GridViewMgnt.UnselectedRowsToFalse(DataGridContact)
                    Exit Try
                End If

                ContentDisplayed = True

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- selecting Contact Grid operation failed: " & CurrentContact & "|" & ex.Message,, , True)
        End Try
        Return ContentDisplayed
    End Function

    Private Sub DataGridContact_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridContact.CellContentClick

    End Sub
    ''' <summary>
    ''' Opens the double-clicked contact. The row index is -1 for a header double-click, which the
    ''' guard turns away, and the placeholder new row is skipped because it has no stored contact.
    ''' </summary>
    Private Sub DataGridContact_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridContact.CellMouseDoubleClick
        Try
            ' Or evaluates every operand without short-circuiting, which is harmless here because
            ' each test only reads values.
            If DataGridContact.Rows.Count <= 0 Or e.RowIndex < 0 Or e.RowIndex < 0 Then Exit Try

            If DataGridContact.Rows.Item(e.RowIndex).IsNewRow = False Then
                ' CurrentContact is set before ChangeRowContact runs, so later code that reads it
                ' sees the row that was double-clicked.
                CurrentContact = DataGridContact.Rows(e.RowIndex).Cells("id").Value.ToString
                ChangeRowContact(DataGridContact.Rows(e.RowIndex), , True)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- double-clicking Contact Cell content operation failed: " & e.RowIndex & "|" & ex.Message,, , True)
        End Try
    End Sub
    ''' <summary>
    ''' After the header click re-sorts the grid, the sort setting is saved through SaveSortConfDGV.
    ''' If the first selected row has moved out of view, the grid scrolls so that row becomes the
    ''' top visible one; a selection that moved from row 3 to row 180, for example, sets
    ''' FirstDisplayedScrollingRowIndex to 180.
    ''' </summary>
    Private Sub DataGridContact_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridContact.ColumnHeaderMouseClick
        Try
            GridViewMgnt.SaveSortConfDGV(DataGridContact, e.ColumnIndex)

            If DataGridContact.SelectedRows.Count > 0 Then
                If DataGridContact.SelectedRows.Item(0).Displayed = False Then
                    DataGridContact.FirstDisplayedScrollingRowIndex = DataGridContact.SelectedRows.Item(0).Index
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- clicking header contact grid operation failed: " & e.RowIndex & "|" & ex.Message,, , True)
        End Try
    End Sub
    ''' <summary>
    ''' Data errors raised by the grid are handed to the shared DataErrorDGV helper, with the sender
    ''' cast back to a DataGridView.
    ''' </summary>
    Private Sub DataGridContact_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridContact.DataError
        Try
            GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- contact table operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub
    ''' <summary>
    ''' Key releases go to DGVkeyUpSearch, the shared grid search helper.
    ''' </summary>
    Private Sub DataGridContact_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridContact.KeyUp
        Try
            GridViewMgnt.DGVkeyUpSearch(DataGridContact, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- contact grid key up operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub
    ''' <summary>
    ''' Hovering gives the grid focus when it can take it, so key presses such as the KeyUp search
    ''' reach it without a click first.
    ''' </summary>
    Private Sub DataGridContact_MouseHover(sender As Object, e As EventArgs) Handles DataGridContact.MouseHover
        Try
            If Not DataGridContact.Focused And DataGridContact.CanFocus Then DataGridContact.Focus()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- contact grid focus operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub
    Private Sub DataGridContact_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridContact.RowsAdded
        Try
            ' RowCount also counts the placeholder new row when the grid allows users to add rows.
            ToolContactCount.Text = DataGridContact.RowCount.ToString

            If DataGridContact.Rows.Count > 0 And Not DataGridContact.SortedColumn Is Nothing Then
                ' New rows are re-sorted on the current sort column, in its current direction.
                DataGridContact.Sort(DataGridContact.SortedColumn, If(DataGridContact.SortOrder = SortOrder.Descending, System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending))
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- adding Contact row operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the count label in step when rows are removed, including removals made one by one in
    ''' the company delete loop.
    ''' </summary>
    Private Sub DataGridContact_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridContact.RowsRemoved
        Try
            ToolContactCount.Text = DataGridContact.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- removing contact row operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub
    Private Sub DataGridContact_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridContact.SelectionChanged
        Try
            ' The Boolean result is not used here; ContactSelectionChanged handles its own
            ' failures.
            ContactSelectionChanged()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- selecting Contact table's row operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub

    Private Sub BrowserContact_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles BrowserContact.DocumentCompleted

    End Sub

#End Region

#Region "Company"

    ''' <summary>
    ''' Returns True when another company may be added. A missing licence object blocks the add. For
    ''' the IsNone edition, the counters must exist and the "Companies" counter must not exceed 25:
    ''' with 26 the user sees a message and False is returned, with 25 the add goes ahead. An empty
    ''' counter collection also lets it through, and any other licence passes without checks.
    ''' </summary>
    Private Function CheckCompanyCount() As Boolean
        Dim myOutput As Boolean = True
        Try
            If LicenceKeyManagement.currentLicence Is Nothing Then
                ErrorListMgnt.AddError("Unable to check licence edition. Adding company record is stopped.", True, , True)
                myOutput = False

            ElseIf LicenceKeyManagement.currentLicence.IsNone Then

                If TheAddressBook.theCompanies.theCounters Is Nothing Then
                    LogIt("Company- Unable to check metrics categories. " & LicenceKeyManagement.currentLicence.GetLabelEdition)
                    myOutput = False

                Else

                    Dim myValue As Integer = TheAddressBook.theCompanies.theCounters.Count

                    If myValue < 0 Then
                        LogIt("Company- Unable to check metrics values. " & LicenceKeyManagement.currentLicence.GetLabelEdition)
                        myOutput = False

                    ElseIf myValue > 0 AndAlso TheAddressBook.theCompanies.theCounters("Companies") > 25 Then
                        ' trial licence
                        DialogMessage(GetMessage(110) & TheAddressBook.theCompanies.theCounters("Companies") & vbCrLf & GetMessage(111), "Company")
                        ' The limit message has already been shown to the user, so the caller only
                        ' needs to stop.
                        myOutput = False

                    End If
                End If
            End If

        Catch ex As Exception
            ' An exception counts as a refusal, so a failed check never lets a record be added.
            myOutput = False
            ErrorListMgnt.AddError("AddressBookDlg- checking company licence operation failed." & "|" & ex.Message,, , True)
        End Try
        Return myOutput
    End Function

    ''' <summary>
    ''' Toggles the metrics panel, the left panel of SplitContainerCompany. Both menu check marks
    ''' are set to match the new visibility before SaveDisplayMetricsPrefs and SetIconCompanySplit
    ''' run, so those calls see the new state.
    ''' </summary>
    Private Sub ToolCompanySplit_Click(sender As Object, e As EventArgs) Handles ToolCompanySplit.Click
        Try
            If SplitContainerCompany.Panel1Collapsed = True Then
                DisplayMenuMetricsList.Checked = True
                DisplayMenuGraphOverview.Checked = True
                SplitContainerCompany.Panel1Collapsed = False
            Else
                DisplayMenuMetricsList.Checked = False
                DisplayMenuGraphOverview.Checked = False
                SplitContainerCompany.Panel1Collapsed = True
            End If
            SaveDisplayMetricsPrefs()
            SetIconCompanySplit()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- hiding or showing company metrics aera operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub

    ''' <summary>
    ''' Reuses the category-list menu handler, so the toolbar button and the menu item behave the
    ''' same.
    ''' </summary>
    Private Sub ToolCompanySplitCategory_Click(sender As Object, e As EventArgs) Handles ToolCompanySplitCategory.Click
        Try
            DisplayMenuCategoryContentList_Click(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- hiding or showing company categories list operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub

    Private Sub ToolCompanyAdd_Click(sender As Object, e As EventArgs) Handles ToolCompanyAdd.Click
        ' insert new Company in table
        StopTimer = True ' table reload
        ' Exit Try below still runs Finally, so StopTimer is always reset and NotBusy is always
        ' called.
        Try
            Busy()
            LogIt("Ask to add new Company: " & ToolCompanyCount.Text)

            If TheAddressBook.theCompanies Is Nothing Then
                ' A successful allocation needs nothing more here; the IsNot Nothing test below
                ' then goes ahead.
                If TheAddressBook.NewCompanyDB Then
                Else
                    ErrorListMgnt.AddError("AddressBookDlg- allocating new Company database operation failed.",, , True)
                End If
            End If

            ' Checked again because the allocation above may have failed and left theCompanies as
            ' Nothing.
            If TheAddressBook.theCompanies IsNot Nothing Then

                Dim aInvoice As String = Nothing
                Dim myId As String

                ' limited version for only 25 Companies
                If Not CheckCompanyCount() Then Exit Try

                ' display new form
                myId = TheAddressBook.theCompanies.Display(0, displayDialogType.EditAdd, TheAddressBook, , DataGridCompany.BackgroundColor.ToArgb.ToString, TheAddressBook.AcceptToAddDirectory, aInvoice)

                ' An empty id means the dialog made no record, so the table is not reloaded.
                If Len(myId) > 0 Then

                    Busy()
                    ' load the new Company in the table
                    SetCompanyTable(, , , True)

                    ' display new Company content
                    DisplayHtmlCompanyFromSearch(myId, ToolCompanyOptionHidePrivate.Checked)

                    ' save categories
                    CheckCompanyCategories(myId)

                    ' Invoice 
                    If Len(aInvoice) > 0 AndAlso aInvoice Then AddInvoice(myId, "Company")

                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- adding new Company operation failed." & "|" & ex.Message,, , True)
        Finally
            ' Reset on every path, including an early exit from the licence check.
            StopTimer = False
            NotBusy()
        End Try
    End Sub
    ''' <summary>
    ''' Only the first selected row is opened, even when several rows are selected.
    ''' </summary>
    Private Sub ToolCompanyChange_Click(sender As Object, e As EventArgs) Handles ToolCompanyChange.Click
        ' Edit or display the Company selected
        Try
            If DataGridCompany.SelectedRows.Count <= 0 Then Exit Try

            ChangeRowCompany(DataGridCompany.SelectedRows.Item(0))
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing Company operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub
    Private Sub ToolCompanyDuplicate_Click(sender As Object, e As EventArgs) Handles ToolCompanyDuplicate.Click
        ' duplicate Company selected
        Dim myMsg As String
        Dim Recordlist As Collection
        Dim myId As String = Nothing

        ' Exit Sub inside the Try still runs Finally, so StopTimer and the busy state are reset
        ' when the licence check fails or the user cancels.
        StopTimer = True ' table reload
        Try
            Busy()
            LogIt("Ask to duplicate selected Company: " & ToolCompanyCount.Text)

            If TheAddressBook.theCompanies IsNot Nothing Then

                ' limited version for only 25 Companies
                If Not CheckCompanyCount() Then Exit Sub

                myMsg = Nothing
                Recordlist = New Collection
                ' Selected rows are collected in grid order into a 1-based Collection. The
                ' confirmation text lists each one by its 1-based row number followed by its
                ' non-id cell values.
                For Each row As DataGridViewRow In DataGridCompany.Rows
                    If row.Selected Then
                        Recordlist.Add(row)
                        myMsg &= vbCrLf & row.Index + 1 & ")"
                        For Each col As DataGridViewCell In row.Cells
                            If col.OwningColumn.HeaderText <> "id" Then
                                ' An empty cell is given "" in the grid itself, so the ToString
                                ' call below does not fail on Nothing.
                                If col.Value Is Nothing Then col.Value = ""
                                myMsg &= " " & Trim(col.Value.ToString)
                            End If
                        Next
                    End If
                Next

                ' display dialog to check duplication for Companies
                If Not DialogTrueFalse(LanguageMgnt.GetFormMessage(TheFormName, 5) & vbCrLf & myMsg, Application.ProductName) Then
                    LogIt("Company duplication is cancelled")
                    Exit Sub
                End If

                ' start duplications
                Busy()
                myId = Nothing
                ' The loop walks the collection from last to first, so myId ends as the id of the
                ' copy of the first selected row; that copy is shown after the reload. If that
                ' last duplicate fails, myId is empty.
                For ii = Recordlist.Count To 1 Step -1
                    Dim row As DataGridViewRow = Recordlist.Item(ii)
                    CurrentCompany = row.Cells("id").Value.ToString
                    myId = TheAddressBook.theCompanies.Display(CurrentCompany, displayDialogType.Duplicate, Nothing, False, DataGridCompany.BackgroundColor.ToArgb.ToString)
                    If Len(myId) <= 0 Then
                        ' CLng throws on a non-numeric id; the exception ends the loop in the
                        ' outer Catch.
                        ErrorListMgnt.AddError("Unable to duplicate the Company." & "|" & CLng(CurrentCompany),, , True)
                    End If
                Next

                ' set table
                SetCompanyTable(, , , True)
                DisplayHtmlCompanyFromSearch(myId, ToolCompanyOptionHidePrivate.Checked)

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- duplicating current Company operation failed: " & CurrentCompany & "|" & ex.Message,, , True)
        Finally
            StopTimer = False
            NotBusy()
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then deletes each selected company and removes its row from the grid,
    ''' saving once after the loop.
    ''' </summary>
    Private Sub ToolCompanyDelete_Click(sender As Object, e As EventArgs) Handles ToolCompanyDelete.Click
        ' Delete the selected Company record(s)
        Dim myMsg As String
        Dim myCount As Integer

        StopTimer = True ' table reload
        Try
            Busy()
            LogIt("Ask to delete selected Company: " & ToolCompanyCount.Text)

            If TheAddressBook.theCompanies Is Nothing Then Exit Try

            ' display dialog Company
            myMsg = GridViewMgnt.GetSelectedRowsContent(DataGridCompany) &
                     If(DataGridCompany.SelectedRows.Count > 5, vbCrLf & "...", "")

            ' Cancelling exits before anything is deleted; Finally still resets the timer flag and
            ' the busy state.
            If DialogTrueFalse(LanguageMgnt.GetFormMessage(TheFormName, 3) & vbCrLf & myMsg, Application.ProductName) = False Then
                LogIt("Company deletion is cancelled.")
                Exit Sub
            End If

            ' remove row from selected list
            myCount = DataGridCompany.SelectedRows.Count
            For Each row As DataGridViewRow In DataGridCompany.SelectedRows
                CurrentCompany = row.Cells("id").Value.ToString
                ' The busy text counts down the rows still to process: with 3 selected it shows 3,
                ' then 2, then 1.
                Busy(ToolCompanyDelete.ToolTipText & " " & myCount)
                ' A failed delete is only logged, and its row stays in the grid.
                If TheAddressBook.theCompanies.DeleteCompany(CurrentCompany) = False Then
                    LogIt("Unable to delete Company with this ID: " & CurrentCompany)
                Else
                    CurrentCompany = Nothing
                    DataGridCompany.Rows.Remove(row)
                End If
                myCount -= 1
            Next

            ' save
            Busy()
            ' One Save after all deletions, not one per row.
            TheAddressBook.theCompanies.Save()

            ' The browser pane is closed, because it may have been showing a company that was just
            ' deleted.
            CloseBrowserView(BrowserCompany)
            EnableDisableCompanyGUI()
            SetCompanyMetrics()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- deleting selected Company operation failed." & "|" & ex.Message,, , True)
        Finally
            StopTimer = False
            NotBusy()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every company listed in the grid after one general confirmation, then empties the
    ''' grid at once.
    ''' </summary>
    Private Sub ToolCompanyClear_Click(sender As Object, e As EventArgs) Handles ToolCompanyClear.Click
        ' clear all Companys
        StopTimer = True ' table reload
        Try
            Busy()
            LogIt("Ask to clear Company table: " & ToolCompanyCount.Text)

            ' display dialog Company
            If DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure)) = False Then Exit Try

            Busy(ToolCompanyClear.ToolTipText)
            For Each row As DataGridViewRow In DataGridCompany.Rows
                CurrentCompany = row.Cells("id").Value.ToString
                ' The second argument False is passed to each per-row DeleteCompany call here; the
                ' delete handler above calls it without one.
                If TheAddressBook.theCompanies.DeleteCompany(CurrentCompany, False) = False Then
                    LogIt("Unable to delete Company with this ID: " & CurrentCompany)
                Else
                    CurrentCompany = Nothing
                End If
            Next
            ' All grid rows are cleared, including rows whose delete failed and was only logged.
            DataGridCompany.Rows.Clear()
            CloseBrowserView(BrowserCompany)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- clearing all Companies operation failed." & "|" & ex.Message, True, , True)
        Finally
            ' These refresh calls sit in Finally, so they also run when the user cancels the
            ' confirmation.
            EnableDisableCompanyGUI()
            SetCompanyMetrics()
            StopTimer = False
            NotBusy()
        End Try
    End Sub
    Private Sub ToolCompanyStatistic_Click(sender As Object, e As EventArgs) Handles ToolCompanyStatistic.Click
        'displays metrics dialog
        StopTimer = True
        Try
            ' Or is not short-circuited, so the row count is read even when theCompanies is
            ' Nothing; both tests only read values.
            If (TheAddressBook.theCompanies Is Nothing) Or (DataGridCompany.Rows.Count <= 0) Then Exit Try

            TheAddressBook.theCompanies.DisplayMetrics()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Company statistics operation failed." & "|" & ex.Message,, , True)
        Finally
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' Opens the invoice window for the first selected company, passing its id and the record type
    ''' "Company".
    ''' </summary>
    Private Sub ToolCompanyInvoice_Click(sender As Object, e As EventArgs) Handles ToolCompanyInvoice.Click
        ' display Invoice addressBook
        Try
            If DataGridCompany.SelectedRows.Count <= 0 Then Exit Try
            AddInvoice(DataGridCompany.SelectedRows.Item(0).Cells("id").Value.ToString, "Company")

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- launching Invoice windows on Company operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub

    ''' <summary>
    ''' The addresses of the selected company rows, taken by GetSelectedEmail, are passed as the
    ''' fifth argument of DisplaySendMail; StopTimer keeps the table reload off while the dialog is
    ''' open.
    ''' </summary>
    Private Sub SendEmailCompany()
        ' create a email by default client mailer
        StopTimer = True
        Try
            DisplaySendMail(, , , , GetSelectedEmail(DataGridCompany))
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Company e-mail dialog operation failed." & "|" & ex.Message,, , True)
        Finally
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' The main part of the split button sends through the same path as SendEmailCompany.
    ''' </summary>
    Private Sub ToolCompanyEmail_ButtonClick(sender As Object, e As EventArgs) Handles ToolCompanyEmail.ButtonClick
        Try
            SendEmailCompany()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Company email dialog operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub
    Private Sub ToolCompanyEmailEmail_Click(sender As Object, e As EventArgs) Handles ToolCompanyEmailEmail.Click
        ' launch the default email client
        Try
            Dim myMail As String = GetSelectedEmail(DataGridCompany)

            ' A mailto: link is opened only when at least one address was found; with no address
            ' nothing happens.
            If Len(myMail) > 0 Then AppMgnt.OpenWithDefaultHandler("mailto:" & myMail)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Company email dialog operation failed." & "|" & ex.Message,, , True)
        End Try
    End Sub

#End Region

#End Region

End Class
