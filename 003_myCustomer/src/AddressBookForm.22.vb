Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

#Region "Invoice"

    ''' <summary>
    ''' Opens a new invoice for the contact or company theId (theType "Contact" or "Company"), whose
    ''' default address fills the recipient and the delivery, then shows it in the invoice grid.
    ''' </summary>
    Private Sub AddInvoice(ByVal theId As String, ByVal theType As String)
        StopTimer = True
        Try
            LibraryGlobal.BusyMgnt.Busy()
            LogIt("Ask to add new Invoice for " & theType & ": " & theId, False)
            ' Invoices are opened by the address book for the editions that have them.
            If TheAddressBook Is Nothing OrElse TheAddressBook.theBills Is Nothing Then Exit Try
            Dim invoiceId As String = TheAddressBook.theBills.Display(0, LibraryGlobal.VbGUImgnt.displayDialogType.displayNew, TheAddressBook, True, DataGridInvoice.BackgroundColor.ToArgb.ToString, theId & "]|[" & theType)
            If Len(invoiceId) > 0 Then
                LibraryGlobal.BusyMgnt.Busy()
                SetInvoiceTable(False)
                DisplayHtmlInvoiceFromSearch(invoiceId, ToolInvoiceOptionHidePrivate.Checked)
                CheckInvoiceCategories(CLng(invoiceId))
            End If
        Catch ex As Exception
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
        DisplayHtmlInvoiceFromSearch = False
        Try
            If Len(theId) > 0 And DataGridInvoice.Columns.Count > 0 Then
                Dim indexRow As Integer = LibraryGlobal.GridViewMgnt.SearchRowFromColumn(theId, DataGridInvoice.Columns("id").Index, DataGridInvoice)
                If indexRow >= 0 Then
                    DataGridInvoice.Rows(indexRow).Selected = True
                    If Not DataGridInvoice.Rows(indexRow).Displayed Then DataGridInvoice.FirstDisplayedScrollingRowIndex = indexRow
                    Return True
                End If
                DisplayHtmlInvoiceFromSearch = DisplayHtmlInvoice(theId, displayPrivate:=displayPrivate)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying searched invoice operation failed: " & theId & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Function

    ''' <summary>
    ''' Renders the invoice's XML as HTML in the invoice browser. On failure it closes the view.
    ''' </summary>
    Private Function DisplayHtmlInvoice(ByVal theId As String, Optional ByVal XslFile As String = Nothing, Optional ByVal displayPrivate As Boolean = True) As Boolean
        DisplayHtmlInvoice = False
        Try
            If DONT_SHOW_INVOICE Then Exit Function
            Dim htmlCode As String = TheAddressBook.GetHtmlFromXmlInvoice(theId, XslFile, displayPrivate)
            If htmlCode <> Nothing Then
                BrowserInvoice.DocumentText = htmlCode
                Return True
            Else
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
        InvoiceSelectionChanged = False
        Try
            If TheAddressBook.theBills Is Nothing Then Exit Function
            If DataGridInvoice.SelectedRows.Count > 0 Then CurrentInvoice = DataGridInvoice.SelectedRows(0).Cells("id").Value.ToString
            If DataGridInvoice.RowCount > 0 Then
                If Not DisplayHtmlInvoice(CurrentInvoice, displayPrivate:=ToolInvoiceOptionHidePrivate.Checked) Then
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
        Try
            LibraryGlobal.PreferencesMgnt.SetPreferencesCheck(ListCategoryInvoice.Name.ToString, ListCategoryInvoice, "Category")
            If forceReload Then
                SetInvoiceTable(False, Nothing, Nothing, True)
            Else
                SetInvoiceTableContent(Nothing, Nothing, True)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- setting Invoice category operation failed: " & CStr(forceReload) & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    Private Sub ExtendedInvoiceSearch()
        StopTimer = True
        Dim searchDialog As LibraryGlobal.GridViewMgnt.GridViewDialog = Nothing
        Try
            If TheAddressBook.theBills Is Nothing Then Exit Try
            LogIt("Ask to extended Invoice search.", False)
            Dim TheResult As DataSet = TheAddressBook.theBills.DisplaySearch(ToolInvoiceLabel.Text)
            If TheResult Is Nothing Then Exit Try

            searchDialog = New LibraryGlobal.GridViewMgnt.GridViewDialog(LogActivity, False)
            If Not TheAddressBook.theBills.UpdateColumnsTable(searchDialog.DataGVlist) Then SetDefaultInvoiceTable(searchDialog.DataGVlist, False)
            ' The chosen row is read back through its "id" cell.
            If Not searchDialog.DataGVlist.Columns.Contains("id") Then LibraryGlobal.GridViewMgnt.AddColumn(searchDialog.DataGVlist, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)

            Dim TheRowContent(searchDialog.DataGVlist.Columns.Count - 1) As String
            Dim TheRowColor As String = Nothing
            For Each TheRow As DataRow In TheResult.Tables(InvoiceMgnt.XmlInvoices).Rows
                TheRowColor = Nothing
                If CBool(TheRow("Personal")) Then TheRowColor = "LightGreen"
                If CBool(TheRow("Reminder")) Then TheRowColor = If(CBool(TheRow("Personal")), "LightBlue", "Yellow")
                If SetInvoiceTableRowContent(TheRow, TheRowContent, searchDialog.DataGVlist.Columns, TheResult) Then
                    LibraryGlobal.GridViewMgnt.AddRowColor(searchDialog.DataGVlist, TheRowContent, TheRowColor, False)
                End If
            Next

            If searchDialog.DataGVlist.RowCount > 0 Then
                searchDialog.OK_Button.Text = LibraryGlobal.LanguageMgnt.GetMessage(36, Nothing)
                If searchDialog.ShowDialog() = DialogResult.OK AndAlso searchDialog.DataGVlist.SelectedRows.Count > 0 Then
                    CurrentInvoice = searchDialog.DataGVlist.SelectedRows(0).Cells("id").Value.ToString
                    ChangeRowInvoice(Nothing, False)
                End If
            Else
                LibraryGlobal.DialogMgnt.DialogMessage(LibraryGlobal.LanguageMgnt.GetMessage(82, Nothing), Nothing)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- searching in Invoice DB operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            If searchDialog IsNot Nothing Then searchDialog.Dispose()
            searchDialog = Nothing
            StopTimer = False
        End Try
    End Sub

#End Region

#Region "Prospect"

    Private Sub ExtendedProspectSearch()
        StopTimer = True
        Dim searchDialog As LibraryGlobal.GridViewMgnt.GridViewDialog = Nothing
        Try
            If TheAddressBook.theProspects Is Nothing Then Exit Try
            LogIt("Ask to extended Prospect search.", False)
            Dim TheResult As DataSet = TheAddressBook.theProspects.DisplaySearch(ToolProspectLabel.Text)
            If TheResult Is Nothing Then Exit Try

            searchDialog = New LibraryGlobal.GridViewMgnt.GridViewDialog(LogActivity, False)
            If Not TheAddressBook.theProspects.UpdateColumnsTable(searchDialog.DataGVlist) Then SetDefaultProspectTable(searchDialog.DataGVlist, False)
            If Not searchDialog.DataGVlist.Columns.Contains("id") Then LibraryGlobal.GridViewMgnt.AddColumn(searchDialog.DataGVlist, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)

            Dim TheRowContent(searchDialog.DataGVlist.Columns.Count - 1) As String
            For Each TheRow As DataRow In TheResult.Tables(ClassProspectingMgnt.XmlProspect).Rows
                If SetProspectTableRowContent(TheRow, TheRowContent, searchDialog.DataGVlist.Columns, TheResult) Then
                    LibraryGlobal.GridViewMgnt.AddRowColor(searchDialog.DataGVlist, TheRowContent, Nothing, False)
                End If
            Next

            If searchDialog.DataGVlist.RowCount > 0 Then
                searchDialog.OK_Button.Text = LibraryGlobal.LanguageMgnt.GetMessage(36, Nothing)
                If searchDialog.ShowDialog() = DialogResult.OK AndAlso searchDialog.DataGVlist.SelectedRows.Count > 0 Then
                    CurrentProspect = searchDialog.DataGVlist.SelectedRows(0).Cells("id").Value.ToString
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

#End Region

End Class
