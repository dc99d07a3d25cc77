' Fills and relabels the address book's WinForms grids for invoices, prospects and products from
' DataSet tables. Each Set…GridView loop walks a source table, filters rows by category and the
' personal flag, has a row-content builder fill a string array sized to the grid's columns, then
' adds that array as a new grid row or writes it over the row found for a given id. The
' SetDefault… methods build the column sets that the content builders match against. Errors are
' caught in each method and reported through AddError, and the Boolean result reports whether the
' method ran to its end.
Imports System.Drawing.Color
Imports LibraryGlobal
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.ListMgnt
Imports LibraryGlobal.LogEventManagement

Partial Public Module AddressBookMgnt

#Region "    --> CONTACT"

#End Region

#Region "    --> INVOICE"

#Region "   --> DATAGRID INVOICE"

#End Region

#End Region

#Region "    --> PROSPECT"

#Region "   --> CONTACT"

#End Region

#Region "   --> INVOICE"
    ''' <summary>
    ''' Returns True once the loop over the "Invoices" table finishes, even if single rows could not
    ''' be added or changed; those failures are only written to the log. When idInvoice is given,
    ''' the grid row holding that id is rewritten instead of a new row being appended, and it is
    ''' selected and scrolled into view.
    ''' </summary>
    Public Function SetInvoiceGridView(ByRef theGrid As DataGridView,
                                       ByVal theCategories As List(Of String),
                                       ByVal theTables As DataSet,
                                       Optional ByVal addPrivate As Boolean = True,
                                       Optional ByVal idInvoice As String = Nothing,
                                       Optional ByVal displayProgress As Boolean = True) As Boolean

        SetInvoiceGridView = False

        Try
            'Select language
            SetOptimizedLabel("Document_id", GetClassLabel(XmlAddressBook, 64).ToUpper)
            SetOptimizedLabel("Title", GetClassLabel(XmlAddressBook, 65).ToUpper)
            SetOptimizedLabel("Reference", GetClassLabel(XmlAddressBook, 66).ToUpper)
            SetOptimizedLabel("Amount", GetClassLabel(XmlAddressBook, 67).ToUpper)
            SetOptimizedLabel("Quantity", GetClassLabel(XmlAddressBook, 68).ToUpper)
            SetOptimizedLabel("TotalDiscount", GetClassLabel(XmlAddressBook, 69).ToUpper)
            SetOptimizedLabel("TotalVAT", GetClassLabel(XmlAddressBook, 70).ToUpper)
            SetOptimizedLabel("Total", GetClassLabel(XmlAddressBook, 71).ToUpper)
            SetOptimizedLabel("Type", GetClassLabel(XmlAddressBook, 72).ToUpper)
            SetOptimizedLabel("Status", GetClassLabel(XmlAddressBook, 73).ToUpper)
            SetOptimizedLabel("changed", GetClassLabel("Contact", 15).ToUpper)
            SetOptimizedLabel("created", GetClassLabel("Contact", 27).ToUpper)
            SetOptimizedLabel("Reminder", GetClassLabel("Contact", 29).ToUpper)
            SetOptimizedLabel("Category", GetClassLabel("Contact", 30).ToUpper)

            ' Buffer reused for every record; it has exactly one slot per grid column, which is
            ' the minimum length the row-content builders accept.
            Dim row(theGrid.Columns.Count - 1) As String
            Dim theTitle As String = GetClassLabel(XmlAddressBook, 9) & " " & GetClassTitle("Invoice") & " "

            Dim theColor As String = Nothing
            Dim theIndex As Integer = -1

            Dim count As Integer = 0
            Dim rate As Double = 0.0
            Dim theCount As Integer = 0
            ' If the table is empty, theCount stays 0 and the percentage step below is skipped, so
            ' nothing divides by zero.
            If theTables.Tables("Invoices").Rows IsNot Nothing Then
                theCount = theTables.Tables("Invoices").Rows.Count
            End If
            If displayProgress Then InitProgressBar(theCount)
            For Each theRow As DataRow In theTables.Tables("Invoices").Rows
                If theCount > 0 Then
                    count += 1
                    ' Percentage of records visited so far, whether or not they pass the filters;
                    ' for example the 1st of 3 records gives 1/3*100 = 33.33, rounded to 33.
                    rate = Math.Round((count / theCount) * 100, 0)
                    If displayProgress Then Busy(theTitle & rate & "%")
                End If

                ' An absent or empty category list lets every record through; otherwise the
                ' record's "|"-separated Categories text is split into a list and tested against
                ' theCategories with ListContainsList.
                If theCategories Is Nothing OrElse theCategories.Count <= 0 OrElse ListContainsList(theCategories, StringToList(theRow("Categories").ToString, "|")) Then
                    ' Records marked Personal are shown only when addPrivate is True, which is the
                    ' default.
                    If Not CBool(theRow("Personal")) OrElse addPrivate Then
                        ' The colour is taken before the row is built so it can be applied to
                        ' whichever grid row ends up holding the content.
                        theColor = GetDefaultBackColor(theRow)

                        If SetInvoiceTableRowContent(theRow, row, theGrid.Columns, theTables) Then
                            ' With an id, every record passing the filters is written into the
                            ' single grid row that GetGridRowInvoice finds for that id, so later
                            ' records overwrite earlier ones.
                            If Len(idInvoice) > 0 Then
                                theIndex = ChangeRowDGV(GetGridRowInvoice(theGrid, idInvoice), row)
                                If theIndex < 0 Then WriteTheLog("AddressBook- Unable to change Invoice row: " & count)
                            Else
                                theIndex = AddRow(theGrid, row)
                                If theIndex < 0 Then WriteTheLog("AddressBook- Unable to add Invoice row: " & count)
                            End If

                            If theIndex >= 0 Then
                                ' The colour comes back as text holding a signed ARGB integer; an
                                ' empty result leaves the row's current back colour.
                                If Len(theColor) > 0 Then theGrid.Rows(theIndex).DefaultCellStyle.BackColor = FromArgb(CInt(theColor))

                                ' Only the row whose id equals idInvoice stays selected; every
                                ' other row touched here is deselected, and the grid scrolls only
                                ' when the selected row is not already visible.
                                If theGrid.Rows(theIndex).Cells("id").Value.ToString = idInvoice Then
                                    theGrid.Rows(theIndex).Selected = True
                                    If Not theGrid.Rows(theIndex).Displayed Then
                                        theGrid.FirstDisplayedScrollingRowIndex = theIndex
                                    End If
                                Else
                                    theGrid.Rows(theIndex).Selected = False
                                End If
                            Else
                                WriteTheLog("AddressBook- Unable to add/change Invoice row: " & count)
                            End If
                        End If
                    End If
                End If
            Next

            SetInvoiceGridView = True
        Catch ex As Exception
            AddError("AddressBook- setting Invoice GridView operation failed." & "|" & ex.Message,, False)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Builds the prospect grid's columns; without emptyIt the new columns are appended after any
    ''' that already exist, so calling it twice on the same grid doubles them.
    ''' </summary>
    Public Function SetDefaultProspectTable(ByRef theGrid As DataGridView,
                                            Optional ByVal emptyIt As Boolean = False) As Boolean

        SetDefaultProspectTable = False

        Try
            If theGrid Is Nothing Then Exit Try

            If emptyIt Then
                ' Rows are removed before columns so the grid is cleared from content first and
                ' then structure.
                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()
                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()
            End If

            ' The record columns are headed with the labels of the prospecting dialog.
            For Each aColumn As String() In {({"Campaign", "LabelCampaign"}), ({"Status", "LabelStatus"}), ({"Quality", "LabelQuality"}), ({"Category", "LabelCategory"}), ({"Recall", "CheckRecall"})}
                ' The first element of each pair is the column name that
                ' SetProspectTableRowContent matches against record fields, the second is the
                ' ProspectingDialog control whose label becomes the header.
                AddColumn(theGrid, aColumn(0), GetControlLabel("ProspectingDialog", aColumn(1), Nothing, False))
            Next
            ' The id and hash columns take no header text and pass True, unlike the labelled
            ' record columns; the "id" column is what GetGridRowProspect and the selection step
            ' read.
            AddColumn(theGrid, "id", Nothing, True)
            AddColumn(theGrid, "hash", Nothing, True)

            SetDefaultProspectTable = True
        Catch ex As Exception
            AddError("AddressBook- default Prospect table operation failed." & "|" & ex.Message,, False)
        End Try
    End Function

    ''' <summary>
    ''' Returns the grid row whose "id" cell equals idProspect, or Nothing when the id is empty, the
    ''' grid has no rows, no row matches or an error is caught.
    ''' </summary>
    Public Function GetGridRowProspect(ByVal theGridProspect As DataGridView,
                                       ByVal idProspect As String) As DataGridViewRow

        GetGridRowProspect = Nothing

        Try
            If Len(idProspect) <= 0 Or theGridProspect.RowCount <= 0 Then Exit Try

            ' Selected rows are searched first because the row being edited is usually the
            ' selected one, avoiding a scan of the whole grid in that case.
            If theGridProspect.SelectedRows.Count > 0 Then
                For Each theRow As DataGridViewRow In theGridProspect.SelectedRows
                    If theRow.Cells("id").Value.ToString = idProspect Then
                        Return theRow
                    End If
                Next
            End If

            For Each theRow As DataGridViewRow In theGridProspect.Rows
                If theRow.Cells("id").Value.ToString = idProspect Then
                    Return theRow
                End If
            Next
        Catch ex As Exception
            AddError("AddressBook- getting Prospect row operation failed: " & idProspect & "|" & ex.Message,, False)
        End Try
    End Function

    ''' <summary>
    ''' Fills theRow with one string per grid column, in column order, taken from the prospect
    ''' record or its custom fields; returns False without touching theRow when any input is missing
    ''' or the array is shorter than the column count.
    ''' </summary>
    Public Function SetProspectTableRowContent(ByRef theDataRow As DataRow,
                                               ByRef theRow() As String,
                                               ByVal theColumns As DataGridViewColumnCollection,
                                               ByVal srcData As DataSet) As Boolean
        SetProspectTableRowContent = False

        Try
            If theDataRow Is Nothing Then Exit Try
            If theColumns Is Nothing Then Exit Try
            If theColumns.Count <= 0 Then Exit Try
            If theRow.Length < theColumns.Count Then Exit Try
            If srcData Is Nothing Then Exit Try

            Dim theIndex As Integer = 0

            For Each c As DataGridViewColumn In theColumns
                ' Every cell starts as a single space, so a column that matches no source keeps a
                ' blank-looking value instead of the previous record's text.
                theRow(theIndex) = " "

                ' The id column is matched case-insensitively, a record column by its name. Other
                ' headers are looked up upper-cased in the "Customs" table, so its column names must
                ' be upper case to match.
                If c.HeaderText.ToUpper = "id".ToUpper Then
                    theRow(theIndex) = theDataRow("id").ToString
                ElseIf theDataRow.Table.Columns.Contains(c.Name) Then
                    theRow(theIndex) = theDataRow(c.Name).ToString
                ElseIf srcData.Tables.Contains("Customs") AndAlso srcData.Tables("Customs").Columns.Contains(c.HeaderText.ToUpper) Then
                    ' The custom values come from child rows reached through the "customID"
                    ' relation; when several children carry a non-null value, the last one read
                    ' wins, and null values leave the space in place.
                    For Each customRow As DataRow In theDataRow.GetChildRows("customID")
                        If Not IsDBNull(customRow(c.HeaderText.ToUpper)) Then theRow(theIndex) = customRow(c.HeaderText.ToUpper).ToString
                    Next
                End If
                ' The index advances for every column, matched or not, so slot positions always
                ' line up with grid column positions.
                theIndex += 1
            Next

            SetProspectTableRowContent = True
        Catch ex As Exception
            AddError("AddressBook- setting Prospect table row content operation failed." & "|" & ex.Message,, False)
        End Try
    End Function

    ''' <summary>
    ''' Works like SetInvoiceGridView on the "Prospect" table, except that the progress bar and busy
    ''' message are always shown.
    ''' </summary>
    Public Function SetProspectGridView(ByRef theGrid As DataGridView,
                                        ByVal theCategories As List(Of String),
                                        ByVal theTables As DataSet,
                                        Optional ByVal addPrivate As Boolean = True,
                                        Optional ByVal idProspect As String = Nothing) As Boolean

        SetProspectGridView = False

        Try
            Dim row(theGrid.Columns.Count - 1) As String
            Dim theTitle As String = GetClassLabel(XmlAddressBook, 9) & " " & GetClassTitle("Prospect") & " "

            Dim theColor As String = Nothing
            Dim theIndex As Integer = -1

            Dim count As Integer = 0
            Dim rate As Double = 0.0
            Dim theCount As Integer = 0
            ' If the table has no rows, theCount stays 0 and the percentage step is skipped.
            If theTables.Tables("Prospect").Rows IsNot Nothing Then
                theCount = theTables.Tables("Prospect").Rows.Count
            End If
            InitProgressBar(theCount)
            For Each theRow As DataRow In theTables.Tables("Prospect").Rows
                If theCount > 0 Then
                    count += 1
                    rate = Math.Round((count / theCount) * 100, 0)
                    Busy(theTitle & rate & "%")
                End If

                ' Same category and personal filters as the invoice grid: no categories means no
                ' filtering, and Personal records need addPrivate.
                If theCategories Is Nothing OrElse theCategories.Count <= 0 OrElse ListContainsList(theCategories, StringToList(theRow("Categories").ToString, "|")) Then
                    If Not CBool(theRow("Personal")) OrElse addPrivate Then
                        theColor = GetDefaultBackColor(theRow)

                        If SetProspectTableRowContent(theRow, row, theGrid.Columns, theTables) Then
                            If Len(idProspect) > 0 Then
                                ' With an id given, each record passing the filters rewrites the
                                ' same grid row found for idProspect instead of adding rows.
                                theIndex = ChangeRowDGV(GetGridRowProspect(theGrid, idProspect), row)
                                If theIndex < 0 Then WriteTheLog("AddressBook- Unable to change Prospect row: " & count)
                            Else
                                theIndex = AddRow(theGrid, row)
                                If theIndex < 0 Then WriteTheLog("AddressBook- Unable to add Prospect row: " & count)
                            End If

                            If theIndex >= 0 Then
                                If Len(theColor) > 0 Then theGrid.Rows(theIndex).DefaultCellStyle.BackColor = FromArgb(CInt(theColor))

                                ' Only the row matching idProspect is selected and scrolled into
                                ' view; the others handled here are deselected.
                                If theGrid.Rows(theIndex).Cells("id").Value.ToString = idProspect Then
                                    theGrid.Rows(theIndex).Selected = True
                                    If Not theGrid.Rows(theIndex).Displayed Then
                                        theGrid.FirstDisplayedScrollingRowIndex = theIndex
                                    End If
                                Else
                                    theGrid.Rows(theIndex).Selected = False
                                End If
                            Else
                                WriteTheLog("AddressBook- Unable to add Prospect row: " & count)
                            End If
                        End If
                    End If
                End If
            Next

            SetProspectGridView = True
        Catch ex As Exception
            AddError("AddressBook- setting Prospect GridView operation failed." & "|" & ex.Message,, False)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Refreshes one existing product grid row from the "Products" record with the same id. theRow
    ''' is ByRef, so when the caller passes Nothing the row found by GetGridRowProduct is handed
    ''' back through it.
    ''' </summary>
    Public Function UpdateProductGridRow(ByRef theGrid As DataGridView,
                                         ByRef theRow As DataGridViewRow,
                                         ByVal theTables As DataSet,
                                         ByVal idProduct As String,
                                         Optional ByVal addPrivate As Boolean = True) As Boolean
        UpdateProductGridRow = False

        Try
            If theGrid Is Nothing Then Exit Try
            If theTables Is Nothing Then Exit Try
            If Len(idProduct) <= 0 Then Exit Try

            If theRow Is Nothing Then
                theRow = GetGridRowProduct(theGrid, idProduct)
                If theRow Is Nothing Then Exit Try
            End If

            ' A single record is refreshed, so a plain busy message is shown instead of a
            ' percentage.
            Busy(GetClassLabel(XmlAddressBook, 9) & " " & GetClassTitle("Product") & " ...", False)

            Dim resultRow(theGrid.Columns.Count - 1) As String
            Dim theColor As String = Nothing
            Dim theIndex As Integer = -1

            ' The first record with a matching id that passes the Personal filter is used; a
            ' Personal record skipped because addPrivate is False lets the scan continue to later
            ' records with the same id.
            For Each theProduct As DataRow In theTables.Tables("Products").Rows
                If theProduct("id").ToString = idProduct Then

                    If Not CBool(theProduct("Personal")) OrElse addPrivate Then
                        ' Unlike the list builders, the colour lookup also receives the existing
                        ' grid row.
                        theColor = GetDefaultBackColor(theProduct, theRow)

                        ' If the row content cannot be built, the loop stops and the method
                        ' returns False without changing the grid row.
                        If Not SetProductTableRowContent(theProduct, resultRow, theGrid.Columns, theTables) Then
                            Exit For
                        End If
                        theIndex = ChangeRowDGV(theRow, resultRow)
                        If theIndex >= 0 Then
                            If Len(theColor) > 0 Then theGrid.Rows(theIndex).DefaultCellStyle.BackColor = FromArgb(CInt(theColor))

                            If theGrid.Rows(theIndex).Cells("id").Value.ToString = idProduct Then
                                theGrid.Rows(theIndex).Selected = True
                                If Not theGrid.Rows(theIndex).Displayed Then
                                    theGrid.FirstDisplayedScrollingRowIndex = theIndex
                                End If
                            End If

                            ' Success is set only after the grid row has been changed; Exit Try
                            ' then skips the rest of the scan.
                            UpdateProductGridRow = True
                            Exit Try
                        Else
                            WriteTheLog("AddressBook- updating Product row operation failed: " & idProduct)
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Reached only when no record updated the row, so the result stays False.
            Exit Try
        Catch ex As Exception
            AddError("AddressBook- updating Product GridView operation failed: " & idProduct & "|" & ex.Message,, False)
        End Try
    End Function

    ''' <summary>
    ''' Builds the product grid columns: the first six take localized labels from the address book
    ''' label set, while Tags, id and hash use fixed names and pass True. Without emptyIt the
    ''' columns are appended to any existing ones.
    ''' </summary>
    Public Function SetDefaultProductTable(ByRef theGrid As DataGridView,
                                           Optional ByVal emptyIt As Boolean = False) As Boolean

        SetDefaultProductTable = False

        Try
            If theGrid Is Nothing Then Exit Try

            If emptyIt Then
                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()
                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()
            End If

            AddColumn(theGrid, GetClassLabel(XmlAddressBook, 75), Nothing, False)
            AddColumn(theGrid, GetClassLabel(XmlAddressBook, 66), Nothing, False)
            AddColumn(theGrid, GetClassLabel(XmlAddressBook, 76), Nothing, False)
            AddColumn(theGrid, GetClassLabel(XmlAddressBook, 77), Nothing, False)
            AddColumn(theGrid, GetClassLabel(XmlAddressBook, 70), Nothing, False)
            AddColumn(theGrid, GetClassLabel(XmlAddressBook, 78), Nothing, False)
            AddColumn(theGrid, "Tags", Nothing, True)
            AddColumn(theGrid, "id", Nothing, True)
            AddColumn(theGrid, "hash", Nothing, True)

            SetDefaultProductTable = True
        Catch ex As Exception
            AddError("AddressBook- setting default Product table operation failed: " & emptyIt & "|" & ex.Message,, False)
        End Try
    End Function

    ''' <summary>
    ''' Relabels existing product grid columns in the current language by recognising their current
    ''' upper-cased header, whether it is a fixed English or French word or the label currently
    ''' stored under the matching key. Unrecognised headers are left unchanged.
    ''' </summary>
    Public Function ProductTableSwitchLanguage(ByRef theGrid As DataGridView) As Boolean
        ProductTableSwitchLanguage = False

        Try
            If theGrid Is Nothing Then Exit Try
            If theGrid.ColumnCount <= 0 Then Exit Try

            For Each c As DataGridViewColumn In theGrid.Columns
                ' Select Case takes the first matching branch, so a header that would match two
                ' cases is relabeled by the earlier one.
                Select Case c.HeaderText.ToUpper
                    Case "NAME", "LABEL", GetOptimizedLabel("Name", True)
                        c.HeaderText = GetClassLabel(XmlAddressBook, 75)
                    Case "RÉFÉRENCE", "REFERENCE", "REF.", GetOptimizedLabel("Reference", True)
                        c.HeaderText = GetClassLabel(XmlAddressBook, 66)
                    Case "CODE", GetOptimizedLabel("Code", True)
                        c.HeaderText = GetClassLabel(XmlAddressBook, 76)
                    Case "PRIX", "PRICE", GetOptimizedLabel("Price", True)
                        c.HeaderText = GetClassLabel(XmlAddressBook, 77)
                    Case "TAXE", "TAX", GetOptimizedLabel("Tax", True)
                        c.HeaderText = GetClassLabel(XmlAddressBook, 70)
                    Case "DESCRIPTION", GetOptimizedLabel("Description", True)
                        c.HeaderText = GetClassLabel(XmlAddressBook, 78)
                    Case "TAGS", "Tags", GetOptimizedLabel("Tags", True)
                        c.HeaderText = GetClassLabel("Contact", 47)
                    Case "RAPPEL", "REMINDER", GetOptimizedLabel("Reminder", True)
                        c.HeaderText = GetClassLabel("Contact", 29)
                    Case "MODIFIÉ", "CHANGED", GetOptimizedLabel("changed", True)
                        c.HeaderText = GetClassLabel("Product", 15)
                    Case "CRÉÉ", "CRÉÉ LE", "CREATED", GetOptimizedLabel("created", True)
                        c.HeaderText = GetClassLabel("Product", 27)
                    ' NetCATEGORY is compared as it stands against the upper-cased header, next to
                    ' the French word and the stored "Category" label.
                    Case "CATÉGORIE", NetCATEGORY, GetOptimizedLabel("Category", True)
                        c.HeaderText = GetClassLabel("Product", 30)
                End Select
            Next

            ProductTableSwitchLanguage = True
        Catch ex As Exception
            AddError("AddressBook- switching Product table language operation failed." & "|" & ex.Message,, False)
        End Try
    End Function

End Module
