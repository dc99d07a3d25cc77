Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

#Region "Invoice"

    ''' <summary>
    ''' Opens a new invoice for the contact or company theId (theType "Contact" or "Company"), whose
    ''' default address fills the recipient and the delivery, then shows it in the invoice grid.
    ''' </summary>
    Private Sub AddInvoice(ByVal theId As String, ByVal theType As String)
        ' StopTimer is raised for the whole operation and lowered in Finally, so it is cleared on
        ' every way out, including Exit Try, a cancelled dialog and an exception.
        StopTimer = True
        Try
            ' The busy state is signalled before anything else and released only in Finally, so
            ' every exit path, including the early Exit Try just below, ends with a matching
            ' NotBusy.
            LibraryGlobal.BusyMgnt.Busy()
            LogIt("Ask to add new Invoice for " & theType & ": " & theId, False)
            ' Invoices are opened by the address book for the editions that have them.
            If TheAddressBook Is Nothing OrElse TheAddressBook.theBills Is Nothing Then Exit Try
            ' Id 0 with displayNew asks for a new record; the grid's background colour goes over
            ' as its ARGB integer in text form. The contact link is joined with "]|[", so theId
            ' "17" and theType "Company" send "17]|[Company". The returned text is the new invoice
            ' id.
            Dim invoiceId As String = TheAddressBook.theBills.Display(0, LibraryGlobal.VbGUImgnt.displayDialogType.displayNew, TheAddressBook, True, DataGridInvoice.BackgroundColor.ToArgb.ToString, theId & "]|[" & theType)
            ' Len treats Nothing as length 0, so both Nothing and an empty string mean no invoice
            ' was created, and the grid is left untouched.
            If Len(invoiceId) > 0 Then
                ' Busy is signalled again once the dialog has returned, for the table reload that
                ' follows; the single NotBusy in Finally ends it.
                LibraryGlobal.BusyMgnt.Busy()
                ' The table is reloaded before the search below because the new invoice needs a
                ' row in the grid before it can be selected.
                SetInvoiceTable(False)
                ' The hide-private menu state is passed on as displayPrivate. When the new row is
                ' found, selecting it shows the invoice; otherwise the invoice is rendered
                ' directly.
                DisplayHtmlInvoiceFromSearch(invoiceId, ToolInvoiceOptionHidePrivate.Checked)
                ' CLng needs a numeric id. A non-numeric id throws, the error is recorded by the
                ' Catch below, and Finally still runs.
                CheckInvoiceCategories(CLng(invoiceId))
            End If
        Catch ex As Exception
            ' The contact or company id is part of the message, so the log shows which record's
            ' invoice failed.
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- adding new Invoice operation failed: " & theId & "|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Selects and scrolls to the invoice's row when the grid has one (its selection shows it),
    ''' otherwise renders it directly.
    ''' </summary>
    Private Function DisplayHtmlInvoiceFromSearch(ByVal theId As String, Optional ByVal displayPrivate As Boolean = True) As Boolean
        ' The result stays False when the id is empty, the grid has no columns, the row is absent
        ' and rendering fails, or an exception is caught.
        DisplayHtmlInvoiceFromSearch = False
        Try
            ' A grid with no columns has no "id" column to search, so nothing is shown. Note that
            ' And evaluates both tests, so the column count is read even for an empty id.
            If Len(theId) > 0 And DataGridInvoice.Columns.Count > 0 Then
                ' The id is matched against the text of the "id" column; the code treats any
                ' negative index as "not in the grid".
                Dim indexRow As Integer = LibraryGlobal.GridViewMgnt.SearchRowFromColumn(theId, DataGridInvoice.Columns("id").Index, DataGridInvoice)
                If indexRow >= 0 Then
                    ' Selecting the row raises SelectionChanged. DataGridInvoice_SelectionChanged
                    ' then calls InvoiceSelectionChanged, which sets CurrentInvoice and renders
                    ' the invoice, so there is no direct render call on this path.
                    DataGridInvoice.Rows(indexRow).Selected = True
                    ' The grid scrolls only when the row is off screen, so a visible row does not
                    ' make the view jump.
                    If Not DataGridInvoice.Rows(indexRow).Displayed Then DataGridInvoice.FirstDisplayedScrollingRowIndex = indexRow
                    Return True
                End If
                ' This fallback serves an invoice that the loaded table does not hold. It renders
                ' the HTML without selecting any row, and its outcome becomes the result.
                DisplayHtmlInvoiceFromSearch = DisplayHtmlInvoice(theId, displayPrivate:=displayPrivate)
            End If
        Catch ex As Exception
            ' Errors are recorded but not rethrown, so callers only ever see False.
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying searched invoice operation failed: " & theId & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Function

    ''' <summary>
    ''' Renders the invoice's XML as HTML in the invoice browser. On failure it closes the view.
    ''' </summary>
    Private Function DisplayHtmlInvoice(ByVal theId As String, Optional ByVal XslFile As String = Nothing, Optional ByVal displayPrivate As Boolean = True) As Boolean
        ' False is the default for the early exit, for the failed build and for the Catch.
        DisplayHtmlInvoice = False
        Try
            ' With DONT_SHOW_INVOICE set, the browser is left exactly as it was and False is
            ' returned.
            If DONT_SHOW_INVOICE Then Exit Function
            ' XslFile may be Nothing; together with displayPrivate it is passed through unchanged
            ' to the address book, which builds the HTML from the invoice's XML.
            Dim htmlCode As String = TheAddressBook.GetHtmlFromXmlInvoice(theId, XslFile, displayPrivate)
            ' In VB, comparing a String with Nothing treats Nothing as "", so an empty result also
            ' takes the failure branch and closes the view.
            If htmlCode <> Nothing Then
                ' Assigning DocumentText loads the HTML straight into the browser, with no file
                ' involved.
                BrowserInvoice.DocumentText = htmlCode
                Return True
            Else
                ' The browser is closed so that a previous invoice's page is not left on show for
                ' an invoice that could not be rendered.
                CloseBrowserView(BrowserInvoice)
                LogIt("Unable to build Html content from Xml Invoice data: " & theId)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying selected Invoice row operation failed: " & theId & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Function

    ''' <summary>
    ''' Takes the id of the first selected row and shows that invoice. True only when it was shown.
    ''' </summary>
    Private Function InvoiceSelectionChanged() As Boolean
        ' The result is False when there is no bills store, no row, a failed render or an
        ' exception.
        InvoiceSelectionChanged = False
        Try
            ' With no bills store loaded, nothing can be rendered.
            If TheAddressBook.theBills Is Nothing Then Exit Function
            ' The first selected row wins. With no selection, CurrentInvoice keeps its last value,
            ' and that invoice is rendered again.
            If DataGridInvoice.SelectedRows.Count > 0 Then CurrentInvoice = DataGridInvoice.SelectedRows(0).Cells("id").Value.ToString
            ' Rendering is attempted only while the grid holds rows; on an empty grid the function
            ' returns False.
            If DataGridInvoice.RowCount > 0 Then
                If Not DisplayHtmlInvoice(CurrentInvoice, displayPrivate:=ToolInvoiceOptionHidePrivate.Checked) Then
                    ' After a failed render the grid is passed to UnselectedRowsToFalse, and the
                    ' result stays False.
                    LibraryGlobal.GridViewMgnt.UnselectedRowsToFalse(DataGridInvoice)
                Else
                    Return True
                End If
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- selecting Invoice Grid operation failed: " & CurrentInvoice & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Function

    ''' <summary>
    ''' Records the checked categories, then reloads the whole invoice table (forceReload) or only
    ''' refilters its content.
    ''' </summary>
    Private Sub SetInvoiceCategory(Optional ByVal forceReload As Boolean = False)
        ' Any exception is only recorded, so a failed refresh leaves the previous table on screen.
        Try
            ' The checked state of the category list is stored first, keyed by the list's name and
            ' "Category", before the table is refreshed.
            LibraryGlobal.PreferencesMgnt.SetPreferencesCheck(ListCategoryInvoice.Name, ListCategoryInvoice, "Category")
            ' forceReload picks between a full SetInvoiceTable reload and a refill through
            ' SetInvoiceTableContent. Both pass True as their last argument.
            If forceReload Then
                SetInvoiceTable(False, Nothing, Nothing, True)
            Else
                SetInvoiceTableContent(Nothing, Nothing, True)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- setting Invoice category operation failed: " & CStr(forceReload) & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the bills store's own search, titled with the tab label. The resulting DataSet goes
    ''' into a temporary grid dialog whose columns follow the stored invoice layout, with the
    ''' default layout as a fallback. Rows are coloured by their Personal and Reminder flags. The
    ''' row picked on OK becomes CurrentInvoice and is opened through ChangeRowInvoice.
    ''' </summary>
    Private Sub ExtendedInvoiceSearch()
        StopTimer = True
        ' The dialog is declared outside Try so that Finally can dispose it, whichever branch was
        ' taken.
        Dim searchDialog As LibraryGlobal.GridViewMgnt.GridViewDialog = Nothing
        Try
            If TheAddressBook.theBills Is Nothing Then Exit Try
            LogIt("Ask to extended Invoice search.", False)
            ' Nothing means the search produced no data set, for example after a cancel, and the
            ' method ends quietly.
            Dim TheResult As DataSet = TheAddressBook.theBills.DisplaySearch(ToolInvoiceLabel.Text)
            If TheResult Is Nothing Then Exit Try

            searchDialog = New LibraryGlobal.GridViewMgnt.GridViewDialog(LogActivity, False)
            ' If the stored column layout cannot be applied to the dialog grid, the default
            ' invoice layout is used instead.
            If Not TheAddressBook.theBills.UpdateColumnsTable(searchDialog.DataGVlist) Then SetDefaultInvoiceTable(searchDialog.DataGVlist, False)
            ' The chosen row is read back through its "id" cell.
            If Not searchDialog.DataGVlist.Columns.Contains("id") Then LibraryGlobal.GridViewMgnt.AddColumn(searchDialog.DataGVlist, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)

            ' The array bound is Count - 1, so it has one element per column: 8 columns give
            ' indices 0 to 7. The same array is refilled for every result row.
            Dim TheRowContent(searchDialog.DataGVlist.Columns.Count - 1) As String
            Dim TheRowColor As String = Nothing
            For Each TheRow As DataRow In TheResult.Tables(InvoiceMgnt.XmlInvoices).Rows
                ' The colour is reset for each row so that one row's colour never carries over to
                ' the next.
                TheRowColor = Nothing
                ' The colour rule is: Personal alone gives LightGreen, Reminder alone gives
                ' Yellow, both give LightBlue, and neither leaves Nothing. CBool on a non-boolean
                ' cell throws, and the search ends in the Catch.
                If CBool(TheRow("Personal")) Then TheRowColor = "LightGreen"
                If CBool(TheRow("Reminder")) Then TheRowColor = If(CBool(TheRow("Personal")), "LightBlue", "Yellow")
                ' A row for which SetInvoiceTableRowContent returns False is skipped and not added
                ' to the dialog.
                If SetInvoiceTableRowContent(TheRow, TheRowContent, searchDialog.DataGVlist.Columns, TheResult) Then
                    LibraryGlobal.GridViewMgnt.AddRowColor(searchDialog.DataGVlist, TheRowContent, TheRowColor, False)
                End If
            Next

            ' An empty result never opens the dialog; message 82 is shown instead.
            If searchDialog.DataGVlist.RowCount > 0 Then
                ' The OK button is relabelled with message 36 before the dialog is shown.
                searchDialog.OK_Button.Text = LibraryGlobal.LanguageMgnt.GetMessage(36, Nothing)
                ' Both OK and a selected row are needed. Cancelling, or OK with no selection,
                ' changes nothing.
                If searchDialog.ShowDialog() = DialogResult.OK AndAlso searchDialog.DataGVlist.SelectedRows.Count > 0 Then
                    ' The choice is read back through the "id" column that was ensured above.
                    CurrentInvoice = searchDialog.DataGVlist.SelectedRows(0).Cells("id").Value.ToString
                    ' No grid row is passed, so ChangeRowInvoice works from CurrentInvoice alone;
                    ' the chosen invoice need not be in the main grid.
                    ChangeRowInvoice(Nothing, False)
                End If
            Else
                LibraryGlobal.DialogMgnt.DialogMessage(LibraryGlobal.LanguageMgnt.GetMessage(82, Nothing), Nothing)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- searching in Invoice DB operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            ' The dialog is disposed on every path, including when the search returned nothing.
            If searchDialog IsNot Nothing Then searchDialog.Dispose()
            searchDialog = Nothing
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as AddInvoice, but without linking a contact or company: the last argument of
    ''' Display is left out.
    ''' </summary>
    Private Sub ToolInvoiceAdd_Click(sender As Object, e As EventArgs) Handles ToolInvoiceAdd.Click
        StopTimer = True
        Try
            LibraryGlobal.BusyMgnt.Busy()
            ' The log line records the row count at the time of the request.
            LogIt("Ask to add new Invoice: " & ToolInvoiceCount.Text)
            If TheAddressBook.theBills Is Nothing Then Exit Try
            ' Id 0 with displayNew opens the new-invoice dialog. An empty return means nothing was
            ' created.
            Dim invoiceId As String = TheAddressBook.theBills.Display(0, LibraryGlobal.VbGUImgnt.displayDialogType.displayNew, TheAddressBook, True, DataGridInvoice.BackgroundColor.ToArgb.ToString)
            If Len(invoiceId) > 0 Then
                LibraryGlobal.BusyMgnt.Busy()
                ' The reload comes before the search so that the new row exists and can be
                ' selected.
                SetInvoiceTable(False)
                DisplayHtmlInvoiceFromSearch(invoiceId, ToolInvoiceOptionHidePrivate.Checked)
                ' A non-numeric id throws here and is caught below; StopTimer and the busy state
                ' are still reset in Finally.
                CheckInvoiceCategories(CLng(invoiceId))
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- adding new Invoice operation failed." & "|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ToolInvoiceChange_Click(sender As Object, e As EventArgs) Handles ToolInvoiceChange.Click
        Try
            ' Without a selected row the button does nothing.
            If DataGridInvoice.SelectedRows.Count <= 0 Then Exit Sub
            ' Only the first selected row is opened, even when several are selected.
            CurrentInvoice = DataGridInvoice.SelectedRows(0).Cells("id").Value.ToString
            ChangeRowInvoice(DataGridInvoice.SelectedRows(0))
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- changing Invoice operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every selected invoice without showing the dialog, after a confirmation, and shows the
    ''' last copy.
    ''' </summary>
    Private Sub ToolInvoiceDuplicate_Click(sender As Object, e As EventArgs) Handles ToolInvoiceDuplicate.Click
        ' The confirmation dialog and the copy loop both run inside Try, so Finally resets
        ' StopTimer and the busy state even when the user declines.
        StopTimer = True
        Try
            LibraryGlobal.BusyMgnt.Busy()
            LogIt("Ask to duplicate selected Invoice: " & ToolInvoiceCount.Text)
            ' Duplication needs a bills store and at least one selected row.
            If TheAddressBook.theBills Is Nothing OrElse DataGridInvoice.SelectedRows.Count <= 0 Then Exit Try
            ' The question shows the selected rows' content, passing 5 to GetSelectedRowsContent,
            ' under form message 5. Answering no ends the operation before anything is copied.
            If Not LibraryGlobal.DialogMgnt.DialogTrueFalse(LibraryGlobal.LanguageMgnt.GetFormMessage(TheFormName, 5) & vbCrLf & LibraryGlobal.GridViewMgnt.GetSelectedRowsContent(DataGridInvoice, False, False, " ", True, 5), Application.ProductName) Then Exit Try
            Dim newId As String = Nothing
            For Each theRow As DataGridViewRow In DataGridInvoice.SelectedRows
                ' CurrentInvoice follows the loop, so an error message names the row being copied.
                CurrentInvoice = theRow.Cells("id").Value.ToString
                ' displayDuplicate with False copies the record with no dialog shown. The returned
                ' text is the copy's id.
                newId = TheAddressBook.theBills.Display(CLng(CurrentInvoice), LibraryGlobal.VbGUImgnt.displayDialogType.displayDuplicate, TheAddressBook, False, DataGridInvoice.BackgroundColor.ToArgb.ToString)
                ' A failed copy is recorded and the loop goes on with the next row.
                If Len(newId) <= 0 Then LibraryGlobal.ErrorListMgnt.AddError("Unable to duplicate this Invoice." & "|" & CurrentInvoice)
            Next
            ' The table is reloaded once, after all the copies, rather than once per row.
            SetInvoiceTable(False)
            ' newId holds the id returned by the last loop pass, so that copy is the one selected
            ' or shown.
            DisplayHtmlInvoiceFromSearch(newId, ToolInvoiceOptionHidePrivate.Checked)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- duplicating current Invoice operation failed: " & CurrentInvoice & "|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes each selected invoice after a confirmation and saves the store once. It then closes
    ''' the invoice view and refreshes the buttons and metrics.
    ''' </summary>
    Private Sub ToolInvoiceDelete_Click(sender As Object, e As EventArgs) Handles ToolInvoiceDelete.Click
        StopTimer = True
        Try
            LogIt("Ask to delete selected Invoice: " & ToolInvoiceCount.Text)
            ' Deletion needs a bills store and at least one selected row.
            If TheAddressBook.theBills Is Nothing OrElse DataGridInvoice.SelectedRows.Count <= 0 Then Exit Try
            ' When more than five rows are selected, "..." is appended after the listed content,
            ' so the question shows the list goes on.
            Dim theContent As String = LibraryGlobal.GridViewMgnt.GetSelectedRowsContent(DataGridInvoice, False, False, " ", True, 5) & If(DataGridInvoice.SelectedRows.Count > 5, vbCrLf & "...", "")
            If Not LibraryGlobal.DialogMgnt.DialogTrueFalse(LibraryGlobal.LanguageMgnt.GetFormMessage(TheFormName, 3) & vbCrLf & theContent, Application.ProductName) Then
                ' A declined confirmation is logged, and nothing is deleted or saved.
                LogIt("Invoice deletion is cancelled.")
                Exit Try
            End If
            For Each theRow As DataGridViewRow In DataGridInvoice.SelectedRows
                CurrentInvoice = theRow.Cells("id").Value.ToString
                ' The busy message shows the delete button's tooltip while each row is processed.
                LibraryGlobal.BusyMgnt.Busy(ToolInvoiceDelete.ToolTipText)
                ' A row whose record cannot be deleted stays in the grid.
                If TheAddressBook.theBills.DeleteInvoice(CLng(CurrentInvoice), True) Then
                    ' CurrentInvoice is cleared so that it no longer names a deleted record.
                    CurrentInvoice = Nothing
                    DataGridInvoice.Rows.Remove(theRow)
                Else
                    LogIt("Unable to delete Invoice with this ID: " & CurrentInvoice)
                End If
            Next
            ' The deletions are saved together once, after the loop.
            TheAddressBook.theBills.Save()
            ' The browser is closed because it may still show one of the deleted invoices.
            CloseBrowserView(BrowserInvoice)
            EnableDisableInvoiceGUI()
            SetInvoiceMetrics()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- deleting selected Invoice operation failed." & "|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ToolInvoiceClear_Click(sender As Object, e As EventArgs) Handles ToolInvoiceClear.Click
        StopTimer = True
        Try
            LogIt("Ask to clear Invoice table: " & ToolInvoiceCount.Text)
            ' Needs a bills store and a yes to the "are you sure" message; otherwise nothing is
            ' deleted.
            If TheAddressBook.theBills Is Nothing OrElse Not LibraryGlobal.DialogMgnt.DialogTrueFalse(LibraryGlobal.LanguageMgnt.currentLanguage.GetMessage(LibraryGlobal.MsgId.msgsure)) Then Exit Try
            LibraryGlobal.BusyMgnt.Busy(ToolInvoiceClear.ToolTipText & "...")
            ' Every row of the grid is deleted, not only the selected ones. A record that cannot
            ' be deleted is logged, and the loop goes on.
            For Each theRow As DataGridViewRow In DataGridInvoice.Rows
                CurrentInvoice = theRow.Cells("id").Value.ToString
                If Not TheAddressBook.theBills.DeleteInvoice(CLng(CurrentInvoice), True) Then LogIt("Unable to delete Invoice with this ID: " & CurrentInvoice)
            Next
            ' The store is saved once for all the deletions.
            TheAddressBook.theBills.Save()
            ' The grid is emptied in one call rather than row by row.
            DataGridInvoice.Rows.Clear()
            CloseBrowserView(BrowserInvoice, False)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- clearing Invoice operation failed|" & ex.Message, True)
        Finally
            ' The GUI state and metrics are refreshed in Finally, so they match the grid even
            ' after an exception.
            EnableDisableInvoiceGUI()
            SetInvoiceMetrics(False)
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ToolInvoiceStatistic_Click(sender As Object, e As EventArgs) Handles ToolInvoiceStatistic.Click
        StopTimer = True
        Try
            ' Statistics are shown only when a bills store exists and the grid has rows.
            If TheAddressBook.theBills Is Nothing Or DataGridInvoice.Rows.Count <= 0 Then Exit Try
            TheAddressBook.theBills.DisplayMetrics()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Invoice statistics operation failed.|" & ex.Message)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the metrics panel of the tab; both metrics menu checks follow it.
    ''' </summary>
    Private Sub ToolInvoiceSplit_Click(sender As Object, e As EventArgs) Handles ToolInvoiceSplit.Click, ToolProspectSplit.Click
        Try
            ' One handler serves both tabs; the sender decides which split container is toggled.
            Dim theSplit As SplitContainer = If(sender Is ToolInvoiceSplit, SplitContainerInvoice, SplitContainerProspect)
            ' Panel 1 is the metrics side, and each click flips whether it is collapsed.
            theSplit.Panel1Collapsed = Not theSplit.Panel1Collapsed
            ' Both menu checks become True exactly when the panel is now shown, so they follow the
            ' toggle rather than being flipped on their own.
            DisplayMenuMetricsList.Checked = Not theSplit.Panel1Collapsed
            DisplayMenuGraphOverview.Checked = Not theSplit.Panel1Collapsed
            ' The new display state is saved at once.
            SaveDisplayMetricsPrefs()
            ' The button icon is updated for the tab that was toggled.
            If sender Is ToolInvoiceSplit Then SetIconInvoiceSplit() Else SetIconProspectSplit()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- hiding or showing metrics aera operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolInvoiceSplitCategory_Click(sender As Object, e As EventArgs) Handles ToolInvoiceSplitCategory.Click, ToolProspectSplitCategory.Click
        Try
            ' The sender is passed on unchanged, so the shared category handler can tell which tab
            ' asked.
            DisplayMenuCategoryContentList_Click(sender, e)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- hiding or showing categories list operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolInvoiceDisplayWeb_Click(sender As Object, e As EventArgs) Handles ToolInvoiceDisplayWeb.Click
        Try
            LogIt("Ask to display Invoice web Page.", False)
            ' Nothing happens without a bills store or without rows in the grid.
            If TheAddressBook.theBills Is Nothing Or DataGridInvoice.Rows.Count <= 0 Then Exit Sub
            ' The first selected row updates CurrentInvoice. With no selection, the last shown
            ' invoice is used.
            If DataGridInvoice.SelectedRows.Count > 0 Then CurrentInvoice = DataGridInvoice.SelectedRows(0).Cells("id").Value.ToString
            ' The invoice is first rendered in the form's browser. Only when that succeeds is the
            ' HTML built again and written to "Invoice.html" for the external browser.
            If DisplayHtmlInvoice(CurrentInvoice, Nothing, ToolInvoiceOptionHidePrivate.Checked) Then OpenBrowserPage(TheAddressBook.GetHtmlFromXmlInvoice(CurrentInvoice, Nothing, ToolInvoiceOptionHidePrivate.Checked), "Invoice.html")
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Invoice web Page operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the page (built from its XSL, as a browser without engine keeps none) to theFile in
    ''' the address book folder and opens it with the program that handles .html files. An empty
    ''' page writes nothing.
    ''' </summary>
    Private Sub OpenBrowserPage(ByVal theContent As String, ByVal theFile As String)
        ' AndAlso skips the write for empty content, and the file is opened only when
        ' PutTextToFile reports success. The path is theDataDir and theFile joined as plain text.
        If Len(theContent) > 0 AndAlso LibraryGlobal.FileMgnt.PutTextToFile(theContent, TheAddressBook.theDataDir & theFile) Then LibraryGlobal.AppMgnt.OpenWithDefaultHandler(TheAddressBook.theDataDir & theFile)
    End Sub

    Private Sub ToolInvoiceExport_ButtonClick(sender As Object, e As EventArgs) Handles ToolInvoiceExport.ButtonClick, ToolProspectExport.Click
        StopTimer = True
        Try
            ' One handler serves both tabs; the sender picks both the grid and the base file name.
            Dim theGrid As DataGridView = If(sender Is ToolProspectExport, DataGridProspect, DataGridInvoice)
            LogIt("Ask to export table: " & theGrid.Name, False)
            ' The third argument is the user's answer to message 11, asked before the export
            ' starts.
            LibraryGlobal.GridViewMgnt.ExportGridToCSV(theGrid, If(sender Is ToolProspectExport, "ProspectExport", "InvoiceExport"), LibraryGlobal.DialogMgnt.DialogTrueFalse(LibraryGlobal.LanguageMgnt.currentLanguage.GetMessage(11, Nothing, False), Nothing), False)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- exporting table operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    Private Sub ToolInvoiceExportXml_Click(sender As Object, e As EventArgs) Handles ToolInvoiceExportXml.Click
        StopTimer = True
        Try
            ' The busy call with two False flags is paired with NotBusy(False, False) in Finally.
            LibraryGlobal.BusyMgnt.Busy(Nothing, False, False)
            LogIt("Ask to export selected Invoice content to Xml file.", False)
            If TheAddressBook.theBills Is Nothing OrElse DataGridInvoice.SelectedRows.Count <= 0 Then Exit Try
            Dim invoices As New Collection
            ' The ids of all selected rows are collected as text, in selection order.
            For Each theRow As DataGridViewRow In DataGridInvoice.SelectedRows
                invoices.Add(theRow.Cells("id").Value.ToString)
            Next
            ' A file is offered only when isPathExist reports at least one node under the invoice
            ' path; otherwise the method ends without a dialog.
            If TheAddressBook.theBills.isPathExist(InvoiceMgnt.XmlInvoicePath & "/" & InvoiceMgnt.XmlInvoice, False, Nothing, -1) > 0 Then
                ' The suggested file name is the tab label followed by ".xml".
                Dim invoiceFile As String = LibraryGlobal.DialogMgnt.DialogFileSave(LibraryGlobal.LanguageMgnt.GetMessage(24, Nothing), "xml", ToolInvoiceLabel.Text & ".xml", LibraryGlobal.LanguageMgnt.GetMessage(5, Nothing), Nothing, True)
                ' An empty path means the save dialog was cancelled.
                If Len(invoiceFile) <= 0 Then Exit Try
                LibraryGlobal.BusyMgnt.Busy("Export : " & invoiceFile, False, False)
                ' Only the collected invoices are written, into the chosen file.
                TheAddressBook.theBills.SaveXmlNodes(invoices, invoiceFile)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- exporting XML Invoice values operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy(False, False)
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Fills a copy of the Excel template (chosen in the template dialog) with the selected invoice,
    ''' and opens it.
    ''' </summary>
    Private Sub ToolInvoiceExcel_ButtonClick(sender As Object, e As EventArgs) Handles ToolInvoiceExcel.ButtonClick, ToolInvoiceExportExcel.Click
        StopTimer = True
        Try
            LogIt("Ask to export selected Invoice to MS Excel.", False)
            ' Export needs a bills store and a selected row.
            If TheAddressBook.theBills Is Nothing OrElse DataGridInvoice.SelectedRows.Count <= 0 Then Exit Try
            ' Only the first selected invoice is exported, using the address book folder and True
            ' for the two flags.
            TheAddressBook.theBills.ExportToExcel(DataGridInvoice.SelectedRows(0).Cells("id").Value.ToString, True, TheAddressBook.theDataDir, True)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- exporting Invoice to MS Excel operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' The template dialog alone, to set the template and its cells.
    ''' </summary>
    Private Sub ToolInvoiceExcelConfiguration_Click(sender As Object, e As EventArgs) Handles ToolInvoiceExcelConfiguration.Click
        StopTimer = True
        Try
            ' A Nothing id with False flags opens only the configuration, and no invoice is
            ' exported.
            If TheAddressBook.theBills IsNot Nothing Then TheAddressBook.theBills.ExportToExcel(Nothing, False, TheAddressBook.theDataDir, False)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- configuring MS Excel export operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    Private Sub ToolInvoicePrint_Click(sender As Object, e As EventArgs) Handles ToolInvoicePrint.Click, ToolProspectPrint.Click
        StopTimer = True
        Try
            LogIt("Ask to print table.", False)
            ' The sender picks the grid, and that tab's text becomes the printout's title.
            If sender Is ToolProspectPrint Then
                LibraryGlobal.GridViewMgnt.PrintTheGrid(DataGridProspect, TabPageProspect.Text, False)
            Else
                LibraryGlobal.GridViewMgnt.PrintTheGrid(DataGridInvoice, TabPageInvoice.Text, False)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- printing table operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Search in the rows of the invoice or prospect grid.
    ''' </summary>
    Private Sub ToolInvoiceSearch_ButtonClick(sender As Object, e As EventArgs) Handles ToolInvoiceSearch.ButtonClick, ToolProspectSearch.ButtonClick
        StopTimer = True
        Try
            ' One handler serves both grids; the sender decides which one is searched.
            Dim theGrid As DataGridView = If(sender Is ToolProspectSearch, DataGridProspect, DataGridInvoice)
            LogIt("Ask to search in table: " & theGrid.Name, False)
            ' When the search reports True, message 81 is shown followed by the count of rows now
            ' selected, for example 3 matches gives message 81 then "3".
            If LibraryGlobal.GridViewMgnt.SearchInTable(theGrid, False, True, Nothing, True) Then
                LibraryGlobal.DialogMgnt.DialogMessage(LibraryGlobal.LanguageMgnt.GetMessage(81, Nothing) & theGrid.SelectedRows.Count, Nothing)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- searching in table values operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    Private Sub ToolInvoiceSearchAdvanced_Click(sender As Object, e As EventArgs) Handles ToolInvoiceSearchAdvanced.Click, ToolProspectSearchAdvanced.Click
        StopTimer = True
        Try
            LogIt("Ask to advanced search.", False)
            ' The stored search value is passed in, so the advanced search dialog can be preloaded
            ' with it.
            LibraryGlobal.GridViewMgnt.DialogSearchDGV(If(sender Is ToolProspectSearchAdvanced, DataGridProspect, DataGridInvoice), LibraryGlobal.DialogMgnt.SearchValueStored, Nothing, False, LogActivity)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- searching in table operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    Private Sub ToolInvoiceSearchExtended_Click(sender As Object, e As EventArgs) Handles ToolInvoiceSearchExtended.Click
        Try
            ' The extended search handles its own errors; this Catch adds a second guard at the
            ' menu level.
            ExtendedInvoiceSearch()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- searching extended Invoice dialog operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Column choice of the invoice grid: its visible columns, the default ones and the custom
    ''' values of the invoices.
    ''' </summary>
    Private Sub InvoiceTableOrganization(Optional ByVal theTitleInfo As String = Nothing)
        StopTimer = True
        Try
            LogIt("Ask to configure Invoice table view.", False)
            If TheAddressBook.theBills Is Nothing Then Exit Try
            ' The grid's visible columns go in first, marked True, keyed by header text.
            Dim theColumns As Dictionary(Of String, Boolean) = GetVisibleColumns(DataGridInvoice)
            ' Fourteen labels are offered on top: AddressBook labels 64 to 73 (ten in all) and
            ' Contact labels 27, 15, 29 and 30.
            For Each theLabel As String In (From i In Enumerable.Range(64, 10) Select LibraryGlobal.LanguageMgnt.GetClassLabel("AddressBook", i, Nothing, False)).Concat(From i In {27, 15, 29, 30} Select LibraryGlobal.LanguageMgnt.GetClassLabel("Contact", i, Nothing, False))
                ' Labels already present keep their True mark; the others are added unchosen.
                If Not theColumns.ContainsKey(theLabel) Then theColumns.Add(theLabel, False)
            Next
            ' The table content is refilled only when DisplayColumns reports a change.
            If TheAddressBook.theBills.DisplayColumns(theColumns, "Columns", theTitleInfo) Then SetInvoiceTableContent(Nothing, Nothing, True)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- loading Invoice table configuration operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
            ' Busy is released with the same two False flags used by the export and configuration
            ' calls.
            LibraryGlobal.BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>Headers (or names) of the visible columns of a grid, its id apart, marked chosen.</summary>
    Private Function GetVisibleColumns(ByVal theGrid As DataGridView, Optional ByVal byName As Boolean = False) As Dictionary(Of String, Boolean)
        ' Repeated header texts map to one key. The indexer assignment overwrites instead of
        ' throwing, so two columns titled "Total" give one entry.
        Dim theColumns As New Dictionary(Of String, Boolean)
        For Each theColumn As DataGridViewColumn In theGrid.Columns
            If theColumn.Visible AndAlso theColumn.Name <> "id" Then theColumns(If(byName, theColumn.Name, theColumn.HeaderText)) = True
        Next
        Return theColumns
    End Function

    Private Sub ToolInvoiceConfiguration_ButtonClick(sender As Object, e As EventArgs) Handles ToolInvoiceConfiguration.ButtonClick, ToolInvoiceOptionConfiguration.Click
        Try
            ' The menu item's text is passed on as the dialog's title.
            InvoiceTableOrganization(ToolInvoiceOptionConfiguration.Text)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Invoice table configuration operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolInvoiceOptionChooseCategory_Click(sender As Object, e As EventArgs) Handles ToolInvoiceOptionChooseCategory.Click, ToolProspectOptionChooseCategory.Click
        Try
            ' Busy is signalled before the category dialog opens; Finally releases it whichever
            ' list was chosen.
            LibraryGlobal.BusyMgnt.Busy()
            If sender Is ToolProspectOptionChooseCategory Then
                ' The sender decides which list is edited. The prospect grid refreshes through
                ' SetProspectCategory, and the invoice grid through InvoiceCategoryCheck.
                If ChooseCategories(ListCategoryProspect, ToolProspectOptionChooseCategory.Text, ToolProspectLabel.Text) Then SetProspectCategory()
            ElseIf ChooseCategories(ListCategoryInvoice, ToolInvoiceOptionChooseCategory.Text, ToolInvoiceLabel.Text) Then
                InvoiceCategoryCheck()
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- choosing categories operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            ' ChooseCategories raises LOADING_DATABASE and leaves it up, so it is lowered here in
            ' Finally.
            LOADING_DATABASE = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user check the categories of theList; True when the choice was made. Checking in
    ''' bulk sets LOADING_DATABASE (reset by the caller) so the list does not reload once per item.
    ''' </summary>
    Private Function ChooseCategories(ByVal theList As ListView, ByVal theTitle As String, ByVal theLabel As String) As Boolean
        ' Item texts become keys with their checked state; items sharing a text collapse into one
        ' key.
        Dim theCategories As New Dictionary(Of String, Boolean)
        For Each theItem As ListViewItem In theList.Items
            theCategories(theItem.Text) = theItem.Checked
        Next
        ' A negative return means the dialog was cancelled, and the list is left untouched.
        If LibraryGlobal.DialogMgnt.DialogCheckList(theCategories, theTitle, theLabel, False, False, True, Nothing, LibraryGlobal.LanguageMgnt.GetMessage(95)) < 0 Then Return False
        LibraryGlobal.BusyMgnt.Busy()
        ' The flag makes ListCategoryInvoice_ItemChecked return at once, so the loop below does
        ' not refresh the table once per item.
        LOADING_DATABASE = True
        For Each theItem As ListViewItem In theList.Items
            ' An item ends checked exactly when its text is still a key after the dialog, so the
            ' dialog's changes to the dictionary decide the result.
            theItem.Checked = theCategories.Keys.Contains(theItem.Text)
        Next
        Return True
    End Function

    Private Sub ToolInvoiceOptionUnselectCategory_Click(sender As Object, e As EventArgs) Handles ToolInvoiceOptionUnselectCategory.Click, ToolProspectOptionUnselectCategory.Click
        Try
            LibraryGlobal.BusyMgnt.Busy()
            ' The flag stops each uncheck below from refreshing the table on its own.
            LOADING_DATABASE = True
            For Each theItem As ListViewItem In If(sender Is ToolProspectOptionUnselectCategory, ListCategoryProspect, ListCategoryInvoice).CheckedItems
                ' Each checked item is also deselected, so no highlight stays on an unchecked
                ' item.
                theItem.Selected = False
                theItem.Checked = False
            Next
            ' The table is refreshed once, after all the items are unchecked.
            If sender Is ToolProspectOptionUnselectCategory Then SetProspectCategory() Else SetInvoiceCategory(False)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- unselecting categories operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            ' The flag is lowered in Finally, so an exception cannot leave the category events
            ' muted.
            LOADING_DATABASE = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ToolInvoiceOptionHidePrivate_Click(sender As Object, e As EventArgs) Handles ToolInvoiceOptionHidePrivate.Click
        Try
            LibraryGlobal.BusyMgnt.Busy()
            ' The click handler flips the check itself and stores the new state at once.
            ToolInvoiceOptionHidePrivate.Checked = Not ToolInvoiceOptionHidePrivate.Checked
            LibraryGlobal.PreferencesMgnt.SetPreferences(ToolInvoiceOptionHidePrivate.Name, ToolInvoiceOptionHidePrivate.Checked)
            ' The selected id is kept before the reload, which rebuilds the rows.
            Dim theId As String = If(DataGridInvoice.SelectedRows.Count > 0, DataGridInvoice.SelectedRows(0).Cells("id").Value.ToString, Nothing)
            ' Read again: the private marks set since the table was read count.
            SetInvoiceTable(False)
            ' The saved sort is applied again to the reloaded rows.
            LibraryGlobal.GridViewMgnt.ReadSortConfDGV(DataGridInvoice)
            ' The same invoice is found and shown again, when it is still in the table.
            If Len(theId) > 0 Then DisplayHtmlInvoiceFromSearch(theId, ToolInvoiceOptionHidePrivate.Checked)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- setting Invoice display private operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Makes the selected invoices private or sets their reminder (records already so are left);
    ''' their rows take the matching colour.
    ''' </summary>
    Private Sub ToolInvoiceOptionSetPrivate_Click(sender As Object, e As EventArgs) Handles ToolInvoiceOptionSetPrivate.Click, ToolInvoiceOptionSetReminder.Click
        Try
            LibraryGlobal.BusyMgnt.Busy()
            If TheAddressBook Is Nothing OrElse TheAddressBook.theBills Is Nothing Then Exit Try
            ' One handler serves both menu items; the sender decides which flag is set.
            Dim setPrivate As Boolean = sender Is ToolInvoiceOptionSetPrivate
            Dim toSave As Boolean = False
            For Each theRow As DataGridViewRow In DataGridInvoice.SelectedRows
                ' The row's id cell is converted with CLng to fetch the record from the store.
                Dim theInvoice As InvoiceMgnt.ClassInvoiceView = TheAddressBook.theBills.GetInvoice(CLng(theRow.Cells("id").Value))
                ' A missing record, or one that already has the flag, is skipped: nothing is
                ' changed or saved for it.
                If theInvoice Is Nothing OrElse If(setPrivate, theInvoice.Personal, theInvoice.Reminder) Then Continue For
                ' The record is taken out of the statistics while it still has its old flags,
                ' before one of them changes.
                TheAddressBook.theBills.SubstractStatistics(theInvoice)
                If setPrivate Then theInvoice.Personal = True Else theInvoice.Reminder = True
                ' Import with False writes the changed record back. On failure the row keeps its
                ' colour.
                If Not TheAddressBook.theBills.Import(theInvoice, False) Then
                    LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- setting private or reminder Invoice value operation failed.|" & CStr(theRow.Cells("id").Value), False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
                Else
                    toSave = True
                    ' The row is recoloured from both flags, so a record with a reminder that is
                    ' made private gets the combined colour.
                    theRow.DefaultCellStyle.BackColor = GetRecordColor(theInvoice.Personal, theInvoice.Reminder)
                End If
            Next
            ' The store is saved only when at least one record changed, and only once.
            If toSave AndAlso Not TheAddressBook.theBills.Save() Then
                LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- saving Invoice database operation failed.", False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
            End If
            ' While private invoices are not shown, the ones made private leave the list.
            If toSave AndAlso setPrivate AndAlso Not ToolInvoiceOptionHidePrivate.Checked Then SetInvoiceTable(False)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- setting Invoice to private or reminder operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>Row colour of a private record, one with a reminder, or both.</summary>
    Private Function GetRecordColor(ByVal isPersonal As Boolean, ByVal isReminder As Boolean) As Color
        ' Both flags give the combined colour. Private alone gives the private colour, and
        ' anything else gets the reminder colour. Callers here set one flag first, so they never
        ' pass both False.
        If isPersonal And isReminder Then Return AddressBookGeneric.GetTableRemindPrivateColor
        Return If(isPersonal, AddressBookGeneric.GetTablePrivateColor, AddressBookGeneric.GetTableRemindColor)
    End Function

    Private Sub ListInvoiceMetric_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListInvoiceMetric.ItemSelectionChanged
        StopTimer = True
        Try
            ' The chart is redrawn from the metric list's current selection each time an item's
            ' selection changes.
            DisplayChart(ListInvoiceMetric, ChartInvoice)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying invoice graph operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            StopTimer = False
        End Try
    End Sub

    Private Sub ListInvoiceMetric_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListInvoiceMetric.SelectedIndexChanged
    End Sub

    Private Sub ChartInvoice_Click(sender As Object, e As EventArgs) Handles ChartInvoice.Click
    End Sub

    ''' <summary>
    ''' The control under the mouse takes the focus, so it gets the mouse wheel and keys without a
    ''' click.
    ''' </summary>
    Private Sub Control_MouseHover(sender As Object, e As EventArgs) Handles ListInvoiceMetric.MouseHover, ChartInvoice.MouseHover, ListCategoryInvoice.MouseHover, DataGridInvoice.MouseHover, DataGridCompany.MouseHover
        Try
            Dim theControl As Control = CType(sender, Control)
            ' A control that already has the focus is left alone, and one that cannot take the
            ' focus is skipped.
            If Not theControl.Focused And theControl.CanFocus Then theControl.Focus()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- focus operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the checked categories change: it records them, refilters the table, applies the
    ''' saved sort again and shows the count of checked categories in the list header.
    ''' </summary>
    Private Sub InvoiceCategoryCheck()
        Try
            ' The busy message is AddressBook label 9.
            LibraryGlobal.BusyMgnt.Busy(LibraryGlobal.LanguageMgnt.GetClassLabel("AddressBook", 9))
            SetInvoiceCategory()
            ' The saved sort is applied again, since the refill may change the row order.
            LibraryGlobal.GridViewMgnt.ReadSortConfDGV(DataGridInvoice)
            ' The part before " : " is kept and the current count is appended, so "Category : 2"
            ' with three checked becomes "Category : 3", with no growing suffix.
            ListCategoryInvoice.Columns(0).Text = Split(ListCategoryInvoice.Columns(0).Text, " : ")(0) & " : " & CStr(ListCategoryInvoice.CheckedItems.Count)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- checking Invoice categories operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ListCategoryInvoice_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles ListCategoryInvoice.ColumnWidthChanged
        Try
            ' Widths set while the form is loading are not recorded.
            If LibraryGlobal.PreferencesMgnt.FormIsLoading Then Exit Sub
            ' The first column is held at a minimum width of 100.
            If ListCategoryInvoice.Columns(0).Width < 100 Then ListCategoryInvoice.Columns(0).Width = 100
            ' The width is stored under the "Category" key of the list.
            LibraryGlobal.PreferencesMgnt.SetPreferencesSize(ListCategoryInvoice, "Category")
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- recording Invoice category column width operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    Private Sub ListCategoryInvoice_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListCategoryInvoice.ItemChecked
        Try
            ' During bulk check changes the flag is up, and the single refresh is left to the
            ' caller.
            If LOADING_DATABASE Then Exit Sub
            InvoiceCategoryCheck()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- checking Invoice category operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    Private Sub ListCategoryInvoice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCategoryInvoice.SelectedIndexChanged
    End Sub

    Private Sub DataGridInvoice_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridInvoice.CellContentClick
    End Sub

    Private Sub DataGridInvoice_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridInvoice.CellMouseDoubleClick
        Try
            ' A RowIndex below 0 is a header double-click and opens nothing.
            If DataGridInvoice.Rows.Count <= 0 Or e.RowIndex < 0 Then Exit Sub
            ' The grid's new-row placeholder holds no invoice, so it is ignored.
            If Not DataGridInvoice.Rows(e.RowIndex).IsNewRow Then
                CurrentInvoice = DataGridInvoice.Rows(e.RowIndex).Cells("id").Value.ToString
                ChangeRowInvoice(DataGridInvoice.Rows(e.RowIndex))
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- double-clicking invoice Cell content operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    Private Sub DataGridInvoice_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridInvoice.ColumnHeaderMouseClick
        Try
            ' The clicked column is saved as the sort configuration.
            LibraryGlobal.GridViewMgnt.SaveSortConfDGV(DataGridInvoice, e.ColumnIndex)
            ' After a re-sort the selected row may move out of view, so the grid scrolls back to
            ' it.
            If DataGridInvoice.SelectedRows.Count > 0 AndAlso Not DataGridInvoice.SelectedRows(0).Displayed Then DataGridInvoice.FirstDisplayedScrollingRowIndex = DataGridInvoice.SelectedRows(0).Index
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- clicking header invoice grid operation failed: " & e.RowIndex & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    Private Sub DataGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridInvoice.DataError, DataGridCompany.DataError
        Try
            ' Data errors of both grids are handed to GridViewMgnt.DataErrorDGV.
            LibraryGlobal.GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- table operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub DataGrid_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridInvoice.KeyUp, DataGridCompany.KeyUp
        Try
            ' Key presses in both grids go to the grid's incremental key search.
            LibraryGlobal.GridViewMgnt.DGVkeyUpSearch(CType(sender, DataGridView), e)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- grid key up operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The count label of the grid follows its rows; added rows are sorted on the current sort
    ''' column, in its current direction.
    ''' </summary>
    Private Sub DataGrid_RowsChanged(sender As Object, e As EventArgs) Handles DataGridInvoice.RowsAdded, DataGridInvoice.RowsRemoved, DataGridCompany.RowsAdded, DataGridCompany.RowsRemoved
        Try
            Dim theGrid As DataGridView = CType(sender, DataGridView)
            ' Any grid that is not the invoice grid updates the company count.
            If theGrid Is DataGridInvoice Then ToolInvoiceCount.Text = theGrid.RowCount.ToString Else ToolCompanyCount.Text = theGrid.RowCount.ToString
            ' Only RowsAdded carries DataGridViewRowsAddedEventArgs, so removals only update the
            ' count. The sort keeps the current direction: Descending stays descending, and any
            ' other order sorts ascending.
            If TypeOf e Is DataGridViewRowsAddedEventArgs AndAlso theGrid.SortedColumn IsNot Nothing Then theGrid.Sort(theGrid.SortedColumn, If(theGrid.SortOrder = SortOrder.Descending, System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending))
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- counting rows operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub DataGridInvoice_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridInvoice.SelectionChanged
        Try
            ' All the work and its error logging happen in InvoiceSelectionChanged; this Catch
            ' only guards the event.
            InvoiceSelectionChanged()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- selecting Invoice table's row operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub DataGridCompany_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridCompany.SelectionChanged
        Try
            ' CompanySelectionChanged does the work; this handler only guards it.
            CompanySelectionChanged()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- selecting Company table's row operation failed." & "|" & ex.Message)
        End Try
    End Sub

#End Region

#Region "Prospect"

    ''' <summary>
    ''' Mirrors the extended invoice search for prospects: it uses the prospect store, the prospect
    ''' table layout and rows without colours. The row picked on OK becomes CurrentProspect and is
    ''' opened through ChangeRowProspect.
    ''' </summary>
    Private Sub ExtendedProspectSearch()
        StopTimer = True
        ' Declared outside Try so that Finally can dispose the dialog.
        Dim searchDialog As LibraryGlobal.GridViewMgnt.GridViewDialog = Nothing
        Try
            If TheAddressBook.theProspects Is Nothing Then Exit Try
            LogIt("Ask to extended Prospect search.", False)
            Dim TheResult As DataSet = TheAddressBook.theProspects.DisplaySearch(ToolProspectLabel.Text)
            ' Nothing means the search gave no data set, and the method ends quietly.
            If TheResult Is Nothing Then Exit Try

            searchDialog = New LibraryGlobal.GridViewMgnt.GridViewDialog(LogActivity, False)
            ' If the stored prospect layout cannot be applied, the default prospect layout is
            ' used.
            If Not TheAddressBook.theProspects.UpdateColumnsTable(searchDialog.DataGVlist) Then SetDefaultProspectTable(searchDialog.DataGVlist, False)
            ' The "id" column is needed to read the chosen row back.
            If Not searchDialog.DataGVlist.Columns.Contains("id") Then LibraryGlobal.GridViewMgnt.AddColumn(searchDialog.DataGVlist, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)

            ' One element per column, reused for every row.
            Dim TheRowContent(searchDialog.DataGVlist.Columns.Count - 1) As String
            For Each TheRow As DataRow In TheResult.Tables(ClassProspectingMgnt.XmlProspect).Rows
                If SetProspectTableRowContent(TheRow, TheRowContent, searchDialog.DataGVlist.Columns, TheResult) Then
                    ' Prospect rows get no colour.
                    LibraryGlobal.GridViewMgnt.AddRowColor(searchDialog.DataGVlist, TheRowContent, Nothing, False)
                End If
            Next

            ' An empty result shows message 82 instead of the dialog.
            If searchDialog.DataGVlist.RowCount > 0 Then
                searchDialog.OK_Button.Text = LibraryGlobal.LanguageMgnt.GetMessage(36, Nothing)
                If searchDialog.ShowDialog() = DialogResult.OK AndAlso searchDialog.DataGVlist.SelectedRows.Count > 0 Then
                    ' The chosen row's id becomes the current prospect.
                    CurrentProspect = searchDialog.DataGVlist.SelectedRows(0).Cells("id").Value.ToString
                    ' No grid row is passed; the prospect is opened from CurrentProspect.
                    ChangeRowProspect(Nothing, False)
                End If
            Else
                LibraryGlobal.DialogMgnt.DialogMessage(LibraryGlobal.LanguageMgnt.GetMessage(82, Nothing), Nothing)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- searching in Prospect DB operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            If searchDialog IsNot Nothing Then searchDialog.Dispose()
            searchDialog = Nothing
            StopTimer = False
        End Try
    End Sub

    Private Sub ToolProspectAdd_Click(sender As Object, e As EventArgs) Handles ToolProspectAdd.Click
        StopTimer = True
        Try
            LibraryGlobal.BusyMgnt.Busy()
            LogIt("Ask to add new Prospect: " & ToolProspectCount.Text)
            If TheAddressBook.theProspects Is Nothing Then Exit Try
            ' Id 0 with displayNew opens the new-prospect dialog. An empty return means nothing
            ' was created.
            Dim prospectId As String = TheAddressBook.theProspects.Display(0, LibraryGlobal.VbGUImgnt.displayDialogType.displayNew, TheAddressBook)
            If Len(prospectId) > 0 Then
                ' The reload comes first so the new row exists before it is selected.
                SetProspectTable(False)
                SelectProspectRow(prospectId)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- adding new Prospect operation failed." & "|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Selects the prospect's row, which shows it, and scrolls to it.
    ''' </summary>
    Private Sub SelectProspectRow(ByVal theId As String)
        ' Nothing happens for an empty id, or when the grid has no "id" column to search.
        If Len(theId) <= 0 OrElse Not DataGridProspect.Columns.Contains("id") Then Exit Sub
        ' A negative index means the prospect is not in the table.
        Dim indexRow As Integer = LibraryGlobal.GridViewMgnt.SearchRowFromColumn(theId, DataGridProspect.Columns("id").Index, DataGridProspect)
        If indexRow < 0 Then Exit Sub
        ' Selecting the row raises the grid's selection event, which shows the prospect.
        DataGridProspect.Rows(indexRow).Selected = True
        ' The grid scrolls only when the row is off screen.
        If Not DataGridProspect.Rows(indexRow).Displayed Then DataGridProspect.FirstDisplayedScrollingRowIndex = indexRow
    End Sub

    Private Sub ToolProspectChange_Click(sender As Object, e As EventArgs) Handles ToolProspectChange.Click
        Try
            ' Without a selection the button does nothing.
            If DataGridProspect.SelectedRows.Count <= 0 Then Exit Sub
            CurrentProspect = DataGridProspect.SelectedRows(0).Cells("id").Value.ToString
            ' Only the first selected row is opened.
            ChangeRowProspect(DataGridProspect.SelectedRows(0))
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- changing Prospect operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every selected prospect without showing the dialog, after a confirmation.
    ''' </summary>
    Private Sub ToolProspectDuplicate_Click(sender As Object, e As EventArgs) Handles ToolProspectDuplicate.Click
        StopTimer = True
        Try
            LibraryGlobal.BusyMgnt.Busy()
            LogIt("Ask to duplicate selected Prospect: " & ToolProspectCount.Text)
            ' Needs a prospect store and at least one selected row.
            If TheAddressBook.theProspects Is Nothing OrElse DataGridProspect.SelectedRows.Count <= 0 Then Exit Try
            ' The selected content is shown under form message 5, and no stops before any copy is
            ' made.
            If Not LibraryGlobal.DialogMgnt.DialogTrueFalse(LibraryGlobal.LanguageMgnt.GetFormMessage(TheFormName, 5) & vbCrLf & LibraryGlobal.GridViewMgnt.GetSelectedRowsContent(DataGridProspect, False, False, " ", True, 5), Application.ProductName) Then Exit Try
            Dim newId As String = Nothing
            For Each theRow As DataGridViewRow In DataGridProspect.SelectedRows
                CurrentProspect = theRow.Cells("id").Value.ToString
                ' displayDuplicate with False copies the record without a dialog. The copy's id is
                ' returned.
                newId = TheAddressBook.theProspects.Display(CLng(CurrentProspect), LibraryGlobal.VbGUImgnt.displayDialogType.displayDuplicate, TheAddressBook, False)
                ' A failed copy is recorded, and the loop continues.
                If Len(newId) <= 0 Then LibraryGlobal.ErrorListMgnt.AddError("Unable to duplicate this Prospect." & "|" & CurrentProspect)
            Next
            ' One reload after all the copies.
            SetProspectTable(False)
            ' newId holds the last copy's id, so that row is selected.
            SelectProspectRow(newId)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- duplicating current Prospect operation failed: " & CurrentProspect & "|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ToolProspectDelete_Click(sender As Object, e As EventArgs) Handles ToolProspectDelete.Click
        StopTimer = True
        Try
            LogIt("Ask to delete selected Prospect: " & ToolProspectCount.Text)
            ' Deletion needs a prospect store and a selection.
            If TheAddressBook.theProspects Is Nothing OrElse DataGridProspect.SelectedRows.Count <= 0 Then Exit Try
            ' "..." is appended when more than five rows are selected.
            Dim theContent As String = LibraryGlobal.GridViewMgnt.GetSelectedRowsContent(DataGridProspect, False, False, " ", True, 5) & If(DataGridProspect.SelectedRows.Count > 5, vbCrLf & "...", "")
            If Not LibraryGlobal.DialogMgnt.DialogTrueFalse(LibraryGlobal.LanguageMgnt.GetFormMessage(TheFormName, 3) & vbCrLf & theContent, Application.ProductName) Then
                ' A declined confirmation is logged, and nothing is deleted.
                LogIt("Prospect deletion is cancelled.")
                Exit Try
            End If
            For Each theRow As DataGridViewRow In DataGridProspect.SelectedRows
                CurrentProspect = theRow.Cells("id").Value.ToString
                ' A row whose record cannot be deleted stays in the grid.
                If TheAddressBook.theProspects.DeleteProspect(CLng(CurrentProspect), True) Then
                    ' CurrentProspect is cleared so that it no longer names a deleted record.
                    CurrentProspect = Nothing
                    DataGridProspect.Rows.Remove(theRow)
                Else
                    LogIt("Unable to delete Prospect with this ID: " & CurrentProspect)
                End If
            Next
            ' The deletions are saved together once, after the loop.
            TheAddressBook.theProspects.Save()
            ' The browser is closed because it may show a deleted prospect.
            CloseBrowserView(BrowserProspect)
            EnableDisableProspectGUI()
            SetProspectMetrics()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- deleting selected Prospect operation failed." & "|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ToolProspectClear_Click(sender As Object, e As EventArgs) Handles ToolProspectClear.Click
        StopTimer = True
        Try
            LogIt("Ask to clear Prospect table: " & ToolProspectCount.Text)
            ' Needs a prospect store and a yes to the "are you sure" message.
            If TheAddressBook.theProspects Is Nothing OrElse Not LibraryGlobal.DialogMgnt.DialogTrueFalse(LibraryGlobal.LanguageMgnt.currentLanguage.GetMessage(LibraryGlobal.MsgId.msgsure)) Then Exit Try
            LibraryGlobal.BusyMgnt.Busy(ToolProspectClear.ToolTipText & "...")
            ' Every row is deleted, selected or not. Failures are logged, and the loop goes on.
            For Each theRow As DataGridViewRow In DataGridProspect.Rows
                CurrentProspect = theRow.Cells("id").Value.ToString
                If Not TheAddressBook.theProspects.DeleteProspect(CLng(CurrentProspect), True) Then LogIt("Unable to delete Prospect with this ID: " & CurrentProspect)
            Next
            ' One save for all the deletions.
            TheAddressBook.theProspects.Save()
            DataGridProspect.Rows.Clear()
            CloseBrowserView(BrowserProspect, False)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- clearing Prospect operation failed|" & ex.Message, True)
        Finally
            ' GUI state and metrics are refreshed in Finally, even after an exception.
            EnableDisableProspectGUI()
            SetProspectMetrics(False)
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ToolProspectDisplayWeb_Click(sender As Object, e As EventArgs) Handles ToolProspectDisplayWeb.Click
        Try
            LogIt("Ask to display Prospect web Page.", False)
            ' Nothing happens without a prospect store or without rows.
            If TheAddressBook.theProspects Is Nothing Or DataGridProspect.Rows.Count <= 0 Then Exit Sub
            Dim theHtml As String = Nothing
            ' theHtml goes to DisplaySelectedProspect. When it returns True, the value theHtml
            ' then holds is written to "Prospect.html" and opened.
            If DisplaySelectedProspect(Nothing, theHtml) Then OpenBrowserPage(theHtml, "Prospect.html")
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Prospect web Page operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Column choice of the prospect grid: its visible columns and the default ones, by name (the
    ''' rows are filled by the column names).
    ''' </summary>
    Private Sub ToolProspectOption_ButtonClick(sender As Object, e As EventArgs) Handles ToolProspectOption.ButtonClick, ToolProspectOptionConfiguration.Click
        StopTimer = True
        Try
            LogIt("Ask to configure Prospect table view.", False)
            If TheAddressBook.theProspects Is Nothing Then Exit Try
            ' Prospect columns are keyed by name, unlike the invoice dialog, which uses header
            ' texts.
            Dim theColumns As Dictionary(Of String, Boolean) = GetVisibleColumns(DataGridProspect, True)
            ' A temporary grid, disposed by Using, takes the default prospect layout so its
            ' columns can be offered.
            Using theDefault As New DataGridView
                SetDefaultProspectTable(theDefault)
                For Each theColumn As DataGridViewColumn In theDefault.Columns
                    ' Default columns that are visible and not yet listed are added unchosen.
                    If theColumn.Visible AndAlso Not theColumns.ContainsKey(theColumn.Name) Then theColumns.Add(theColumn.Name, False)
                Next
            End Using
            ' The content is refilled only when DisplayColumns reports a change.
            If TheAddressBook.theProspects.DisplayColumns(theColumns) Then SetProspectTableContent(Nothing, Nothing, True)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- loading Prospect table configuration operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    Private Sub ToolProspectSearchExtended_Click(sender As Object, e As EventArgs) Handles ToolProspectSearchExtended.Click
        Try
            ' The extended search records its own errors; this Catch is a second guard.
            ExtendedProspectSearch()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- searching extended Prospect dialog operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the selected prospects private, or sets their reminder (records already so are left);
    ''' their rows take the matching colour.
    ''' </summary>
    Private Sub SetProspectsFlag(ByVal setPrivate As Boolean)
        Try
            LibraryGlobal.BusyMgnt.Busy()
            ' Nothing is changed without an address book and its prospect store.
            If TheAddressBook Is Nothing OrElse TheAddressBook.theProspects Is Nothing Then Exit Try
            Dim toSave As Boolean = False
            For Each theRow As DataGridViewRow In DataGridProspect.SelectedRows
                ' The row's id cell is converted with CLng to fetch the record.
                Dim theProspect As ClassProspectingMgnt.ClassProspectView = TheAddressBook.theProspects.GetProspect(CLng(theRow.Cells("id").Value))
                ' A missing record, or one that already has the flag, is skipped.
                If theProspect Is Nothing OrElse If(setPrivate, theProspect.Personal, theProspect.Reminder) Then Continue For
                ' The statistics lose the record while it still has its old flags.
                TheAddressBook.theProspects.SubstractStatistics(theProspect)
                If setPrivate Then theProspect.Personal = True Else theProspect.Reminder = True
                ' Import with False writes the changed record back. On failure the row keeps its
                ' colour.
                If Not TheAddressBook.theProspects.Import(theProspect, False) Then
                    LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- setting private or reminder Prospect value operation failed.|" & CStr(theRow.Cells("id").Value), False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
                Else
                    toSave = True
                    ' The new colour follows both flags, so a record with both gets the combined
                    ' colour.
                    theRow.DefaultCellStyle.BackColor = GetRecordColor(theProspect.Personal, theProspect.Reminder)
                End If
            Next
            ' The store is saved once, and only if something changed.
            If toSave AndAlso Not TheAddressBook.theProspects.Save() Then
                LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- saving Prospect database operation failed.", False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
            End If
            ' While private prospects are not shown, the ones made private leave the list.
            If toSave AndAlso setPrivate AndAlso Not ToolProspectOptionHidePrivate.Checked Then SetProspectTable(False)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- setting Prospect to private or reminder operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub SplitContainerProspect_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerProspect.MouseHover
        Try
            ' Hovering anywhere over the prospect split container moves the focus to the prospect
            ' browser, if it does not already have it and can take it.
            If Not BrowserProspect.Focused And BrowserProspect.CanFocus Then BrowserProspect.Focus()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- mouse over prospect splitter operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

End Class
