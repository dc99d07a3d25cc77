' Builds and fills the address book's invoice grid, a DataGridView. SetDefaultInvoiceTable creates
' ten label-driven columns plus hidden "id" and "hash" columns. InvoiceTableSwitchLanguage later
' relabels those headers for the current language. SetInvoiceTableRowContent turns one DataRow
' into a string array laid out in grid column order, and GetGridRowInvoice finds a grid row by its
' id. Header text is the shared key: the Select blocks in the relabel and fill methods match the
' same English, French and localized header names, so a header added to one block needs the same
' case in the other. Failures are logged through ErrorListMgnt and the function returns its
' default, False or Nothing.
Imports myCustomer.AddressBookMgnt
Imports LibraryGlobal


Partial Public Module AddressBookMgnt
    'MARKER: START XML TAGS --------------------------------------------------------------------------------
#Region "Grids Mgnt"


    'MARKER: Grid Content Mgnt

    Public Function SetDefaultInvoiceTable(ByRef theGrid As DataGridView, Optional ByVal emptyIt As Boolean = False) As Boolean
        ' The result starts as False, so an exception caught below leaves the caller with False.
        SetDefaultInvoiceTable = False
        Try

            If theGrid Is Nothing Then Return False
            ' Rows are cleared before columns. With emptyIt False, the existing columns stay and
            ' the new ones are added next to them.
            If emptyIt Then
                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()
                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()
            End If
            ' Class labels 64 through 73 give the ten visible headers in this order.
            ' InvoiceTableSwitchLanguage uses the same numbers as its targets; for example, a
            ' header matched as Amount is reset to label 67.
            For i As Integer = 64 To 73
                GridViewMgnt.AddColumn(theGrid, LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, i, Nothing, False), Nothing, False, False, DataGridViewContentAlignment.MiddleLeft, False)
            Next
            'hidden to system
            GridViewMgnt.AddColumn(theGrid, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)
            ' These two columns get literal headers that are not translated. The "ID" case in
            ' SetInvoiceTableRowContent matches this header, and GetGridRowInvoice reads the cell
            ' by the name "id".
            GridViewMgnt.AddColumn(theGrid, "hash", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)

            Return True

        Catch ex As Exception
            ' Logs the failure and falls out of the Try, so the function returns False.
            ErrorListMgnt.AddError("AddressBook- default Invoice table operation failed." & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.[Error])
        End Try
    End Function

    Public Function InvoiceTableSwitchLanguage(ByRef theGrid As DataGridView) As Boolean
        InvoiceTableSwitchLanguage = False
        Try

            If theGrid Is Nothing Then Return False
            ' A grid with no columns has nothing to relabel and reports False.
            If theGrid.ColumnCount <= 0 Then Return False

            For Each oColumn As System.Windows.Forms.DataGridViewColumn In theGrid.Columns
                ' The header is uppercased before matching. The fixed Case strings are uppercased
                ' too, but the GetOptimizedLabel results are compared exactly as returned.
                Dim myColumnName As String = oColumn.HeaderText.ToUpper

                Select Case myColumnName
                    ' Each Case accepts the English text, the French text or the current localized
                    ' label, and the first matching Case wins. For example, "Montant" becomes
                    ' "MONTANT" and gets label 67. Headers that match nothing, such as id, hash
                    ' and custom fields, keep their text.
                    Case "NUM.".ToUpper, "Doc.".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Document_id", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 64, Nothing, False)
                    Case "TITLE".ToUpper, "TITRE".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Title", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 65, Nothing, False)
                    Case "REFERENCE".ToUpper, "RÉFÉRENCE".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Reference", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 66, Nothing, False)
                    Case "AMOUNT".ToUpper, "MONTANT".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Amount", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 67, Nothing, False)
                    Case "QUANTITY".ToUpper, "QUANTITÉ".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Quantity", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 68, Nothing, False)
                    Case "DISCOUNT".ToUpper, "REMISE".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("TotalDiscount", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 69, Nothing, False)
                    Case "TAX".ToUpper, "TAXE".ToUpper, "VAT".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("TotalVAT", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 70, Nothing, False)
                    Case "TOTAL".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Total", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 71, Nothing, False)
                    Case "TYPE".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Type", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 72, Nothing, False)
                    Case "STATUS".ToUpper, "STATUT".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Status", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel(XmlAddressBook, 73, Nothing, False)
                    ' Reminder, changed, created and category are not among the columns
                    ' SetDefaultInvoiceTable creates; when present, they take their labels from
                    ' the "Contact" class instead of XmlAddressBook.
                    Case "RAPPEL".ToUpper, "REMINDER".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Reminder", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel("Contact", 29, Nothing, False)
                    Case "MODIFIÉ".ToUpper, "CHANGED".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("changed", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel("Contact", 15, Nothing, False)
                    Case "CRÉÉ".ToUpper, "CRÉÉ LE".ToUpper, "CREATED".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("created", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel("Contact", 27, Nothing, False)
                    Case "CATÉGORIE".ToUpper, NetCATEGORY, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Category", True) : oColumn.HeaderText = LibraryGlobal.LanguageMgnt.GetClassLabel("Contact", 30, Nothing, False)
                End Select


            Next
            Return True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- switching invoice table language operation failed." & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.[Error])
        End Try
    End Function


    Public Function GetGridRowInvoice(ByVal theGridInvoice As DataGridView, ByVal idInvoice As String) As DataGridViewRow
        GetGridRowInvoice = Nothing
        Try
            ' An empty id or a grid with no rows returns Nothing without scanning.
            If Len(idInvoice) <= 0 Or theGridInvoice.RowCount <= 0 Then Return Nothing

            ' Selected rows are checked first, so the common case of looking up the current
            ' selection returns without a full scan. Any match found here is also in Rows.
            If theGridInvoice.SelectedRows.Count > 0 Then
                For Each selectedRow As System.Windows.Forms.DataGridViewRow In theGridInvoice.SelectedRows
                    If selectedRow.Cells("id").Value.ToString() = idInvoice Then Return selectedRow
                Next
            End If

            ' Falls back to scanning every row; if no id cell matches, the function returns its
            ' default Nothing.
            For Each gridRow As System.Windows.Forms.DataGridViewRow In theGridInvoice.Rows
                If gridRow.Cells("id").Value.ToString() = idInvoice Then Return gridRow
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- getting invoice row operation failed: " & idInvoice & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.[Error])
        End Try
    End Function
    ''' <summary>
    ''' Writes into theRow one string per grid column, by column position, taking values from
    ''' theDataRow. srcData is used only to look up custom fields.
    ''' </summary>
    Public Function SetInvoiceTableRowContent(ByRef theDataRow As DataRow, ByRef theRow As String(), ByVal theColumns As DataGridViewColumnCollection, ByVal srcData As DataSet) As Boolean
        'Invoice table does not need all columns from xml definition (used only one part for addressbook grids)
        SetInvoiceTableRowContent = False
        Try
            If theDataRow Is Nothing Then Return False
            If theColumns Is Nothing Then Return False
            If theColumns.Count <= 0 Then Return False
            ' The array needs at least one slot per grid column, because iRow indexes it once for
            ' every column.
            If theRow.Length < theColumns.Count Then Return False
            If srcData Is Nothing Then Return False

            ' iRow is the current column index and grows by one for every column, matched or not,
            ' so each value lands in that column's slot.
            Dim iRow As Integer = 0

            For Each oColumn As System.Windows.Forms.DataGridViewColumn In theColumns
                ' A single space is the default for any column whose source field is missing,
                ' empty-matched or not recognised.
                theRow(iRow) = " "
                Dim myColumnName As String = oColumn.HeaderText.ToUpper
                Select Case myColumnName
                    ' In a single-line If, the statements after ":" belong to the Then branch, so
                    ' the value copy and the rename happen only when the source has that field.
                    ' The rename runs only while the column name still equals its header, giving
                    ' the column a fixed name whatever the display language.
                    Case "NUM.".ToUpper, "DOC.".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Document_id", True) : If theDataRow.Table.Columns.Contains("Document_id") Then theRow(iRow) = theDataRow.Item("Document_id").ToString : If StringMgnt.ReplaceExtraChar(oColumn.HeaderText, "_").ToUpper = oColumn.Name.ToUpper Then oColumn.Name = "Document_id"
                    ' For example, a column named and headed "Titre" is renamed "Title". Later
                    ' lookups by name then work in either language.
                    Case "TITLE".ToUpper, "TITRE".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Title", True) : If theDataRow.Table.Columns.Contains("Title") Then theRow(iRow) = theDataRow.Item("Title").ToString : If oColumn.HeaderText.ToUpper = oColumn.Name.ToUpper Then oColumn.Name = "Title"
                    Case "REFERENCE".ToUpper, "RÉFÉRENCE".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Reference", True) : If theDataRow.Table.Columns.Contains("Reference") Then theRow(iRow) = theDataRow.Item("Reference").ToString : If oColumn.HeaderText.ToUpper = oColumn.Name.ToUpper Then oColumn.Name = "Reference"
                    Case "AMOUNT".ToUpper, "MONTANT".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Amount", True) : If theDataRow.Table.Columns.Contains("Amount") Then theRow(iRow) = theDataRow.Item("Amount").ToString
                    Case "QUANTITY".ToUpper, "QUANTITÉ".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Quantity", True) : If theDataRow.Table.Columns.Contains("Quantity") Then theRow(iRow) = theDataRow.Item("Quantity").ToString
                    Case "DISCOUNT".ToUpper, "REMISE".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("TotalDiscount", True) : If theDataRow.Table.Columns.Contains("TotalDiscount") Then theRow(iRow) = theDataRow.Item("TotalDiscount").ToString
                    Case "TAX".ToUpper, "TAXE".ToUpper, "VAT".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("TotalVAT", True) : If theDataRow.Table.Columns.Contains("TotalVAT") Then theRow(iRow) = theDataRow.Item("TotalVAT").ToString
                    Case "TOTAL".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Total", True) : If theDataRow.Table.Columns.Contains("Total") Then theRow(iRow) = theDataRow.Item("Total").ToString
                    Case "TYPE".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Type", True) : If theDataRow.Table.Columns.Contains("Type") Then theRow(iRow) = theDataRow.Item("Type").ToString : If oColumn.HeaderText.ToUpper = oColumn.Name.ToUpper Then oColumn.Name = "Type"
                    Case "STATUS".ToUpper, "STATUT".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Status", True) : If theDataRow.Table.Columns.Contains("Status") Then theRow(iRow) = theDataRow.Item("Status").ToString : If oColumn.HeaderText.ToUpper = oColumn.Name.ToUpper Then oColumn.Name = "Status"
                    ' Reminder is shown as message 70 when true and message 71 otherwise. A value
                    ' CBool cannot convert raises an exception, which the Catch logs, and the call
                    ' returns False.
                    Case "RAPPEL".ToUpper, "REMINDER".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Reminder", True) : If theDataRow.Table.Columns.Contains("Reminder") Then theRow(iRow) = If(CBool(theDataRow.Item("Reminder")), LibraryGlobal.LanguageMgnt.GetMessage(70, Nothing), LibraryGlobal.LanguageMgnt.GetMessage(71, Nothing))
                    Case "CATÉGORIE".ToUpper, NetCATEGORY, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("Category", True) : If theDataRow.Table.Columns.Contains("Category") Then theRow(iRow) = theDataRow.Item("Category").ToString
                    ' Date columns are filled only when the value parses as a date and are shown
                    ' as year-month-day without time. Unparseable values keep the space.
                    Case "MODIFIÉ".ToUpper, "CHANGED".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("changed", True) : If theDataRow.Table.Columns.Contains("changed") AndAlso IsDate(theDataRow.Item("changed").ToString) Then theRow(iRow) = Format(CDate(theDataRow.Item("changed")), "yyyy-MM-dd")
                    Case "CRÉÉ".ToUpper, "CRÉÉ LE".ToUpper, "CREATED".ToUpper, LibraryGlobal.LanguageMgnt.GetOptimizedLabel("created", True) : If theDataRow.Table.Columns.Contains("created") AndAlso IsDate(theDataRow.Item("created").ToString) Then theRow(iRow) = Format(CDate(theDataRow.Item("created")), "yyyy-MM-dd")
                    ' Unlike the other cases, id is read without checking that the column exists,
                    ' so a source table lacking "id" makes the whole call fail.
                    Case "id".ToUpper : theRow(iRow) = theDataRow.Item("id").ToString
                    Case Else
                        ' Any other header is treated as a custom field: the uppercased header
                        ' must name a column in the "Customs" table. Values come from child rows
                        ' reached through the "customID" relation, and the last non-null one wins.
                        If srcData.Tables.Contains("Customs") AndAlso srcData.Tables.Item("Customs").Columns.Contains(oColumn.HeaderText.ToUpper) Then
                            For Each customRow As DataRow In theDataRow.GetChildRows("customID")
                                If Not IsDBNull(customRow(oColumn.HeaderText.ToUpper)) Then theRow(iRow) = customRow(oColumn.HeaderText.ToUpper).ToString
                            Next
                        End If
                End Select
                iRow += 1
            Next

            ' Reached only after every column has been processed; False means a precondition
            ' failed or an exception was logged.
            Return True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- setting Invoice table row content operation failed." & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.[Error])
        End Try
    End Function


#End Region


End Module
