' Fills a product grid from a data set, finds product rows in it, keeps per-label counters in
' metrics tables, and reads an older XML layout of address book properties and addresses.
' SetProductGridView registers translated column labels with LanguageMgnt, then walks the
' "Products" table. For each row that passes the category and privacy filters, it calls
' SetProductTableRowContent to turn the DataRow into a string array ordered like the grid columns,
' and then adds, colors and possibly selects the new grid row. The label registration has to come
' before the row conversion, because the Case clauses there compare headers with those same
' labels. Errors in every routine are caught and sent to ErrorListMgnt instead of being thrown to
' the caller.
Imports LibraryGlobal
Imports System.Xml

Partial Public Module AddressBookMgnt

#Region "Product grid & table handling"

    ''' <summary>
    ''' Allocate a grid view row, based on Product id
    ''' </summary>
    ''' <param name="theGridProduct">Grid view containing Products</param>
    ''' <param name="idProduct">Product unique identifier in data grid view</param>
    ''' <returns>DataGridView row if exists, null value if it does not</returns>
    ''' <remarks>Returned object may be null</remarks>
    Public Function GetGridRowProduct(ByVal theGridProduct As DataGridView, ByVal idProduct As String) As DataGridViewRow

        Dim theRow As DataGridViewRow = Nothing

        Try

            ' A missing grid, a missing or empty id, or an empty grid all leave theRow as Nothing,
            ' so callers must check the result for Nothing.
            If theGridProduct Is Nothing Then Exit Try
            ' Len of Nothing is 0, so a null idProduct exits here as well; Or evaluates both
            ' sides, which is harmless once the grid is known to exist.
            If Len(idProduct) <= 0 Or theGridProduct.RowCount <= 0 Then Exit Try

            'first, search for the first selected row
            If theGridProduct.SelectedRows.Count > 0 Then
                For Each tmpRow As DataGridViewRow In theGridProduct.SelectedRows
                    ' An id cell holding no value throws here; the exception is caught and logged,
                    ' and the function returns Nothing.
                    If tmpRow.Cells("id").Value.ToString() = idProduct Then
                        theRow = tmpRow
                        ' Exit Try jumps straight to the Return, which skips the full scan below
                        ' once a selected row matches.
                        Exit Try
                    End If
                Next
            End If

            'otherwise find if the Product is on the grid
            For Each tmpRow As DataGridViewRow In theGridProduct.Rows
                ' The full scan also visits the selected rows already checked, so any row with a
                ' matching id is found, with the first match in grid order winning.
                If tmpRow.Cells("id").Value.ToString() = idProduct Then
                    theRow = tmpRow
                    Exit Try
                End If
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- getting Product row operation failed: " & idProduct & "|" & ex.Message, False, False, True)
        End Try

        Return theRow

    End Function

    ''' <summary>
    ''' Set Product table row content from given table
    ''' </summary>
    ''' <param name="theDataRow">row of data to add to row</param>
    ''' <param name="theRow">Row to configure (output)</param>
    ''' <param name="theColumns">Data grid view columns collection that must comply with theRow length</param>
    ''' <param name="srcData">Source data set used to set additional data</param>
    ''' <returns>Boolean value</returns>
    ''' <remarks>theRow length must match theColumns count value</remarks>
    Public Function SetProductTableRowContent(ByRef theDataRow As DataRow, ByRef theRow() As String, ByVal theColumns As DataGridViewColumnCollection, ByVal srcData As DataSet) As Boolean

        ' Stays False unless every column is processed without an exception.
        Dim toReturn As Boolean = False
        ' Position in theRow, kept in step with the column enumeration and written to the error
        ' message to show which column failed.
        Dim fieldIndex As Integer = 0

        Try

            If theDataRow Is Nothing Then Exit Try
            If theColumns Is Nothing Then Exit Try
            If theColumns.Count <= 0 Then Exit Try
            ' A longer array is accepted; slots beyond the column count are left untouched.
            If theRow.Length < theColumns.Count Then Exit Try
            If srcData Is Nothing Then Exit Try

            For Each tmpColumn As DataGridViewColumn In theColumns

                ' The caller reuses one array for every product, so each slot is reset first; an
                ' unmatched header or a missing column shows as a blank instead of the previous
                ' product's value.
                theRow(fieldIndex) = " "

                'On associe la valeur selon les colonnes attendues
                Select Case tmpColumn.HeaderText.ToUpper()
                    '---STRING---
                    Case "LABEL", "NAME", LanguageMgnt.GetOptimizedLabel("Name")
                        ' Text fields are copied only when the source table has the column, so a
                        ' table without it simply leaves the blank.
                        If theDataRow.Table.Columns.Contains("Name") Then
                            theRow(fieldIndex) = theDataRow.Item("Name").ToString
                        End If
                    Case "RÉFÉRENCE", "REFERENCE", "REF.", LanguageMgnt.GetOptimizedLabel("Reference")
                        If theDataRow.Table.Columns.Contains("Reference") Then
                            theRow(fieldIndex) = theDataRow.Item("Reference").ToString
                        End If
                    Case "CODE", LanguageMgnt.GetOptimizedLabel("Code")
                        If theDataRow.Table.Columns.Contains("Code") Then
                            theRow(fieldIndex) = theDataRow.Item("Code").ToString
                        End If
                    Case "PRIX", "PRICE", LanguageMgnt.GetOptimizedLabel("Price")
                        If theDataRow.Table.Columns.Contains("Price") Then
                            theRow(fieldIndex) = theDataRow.Item("Price").ToString
                        End If
                    Case "TAXE", "TAX", LanguageMgnt.GetOptimizedLabel("Tax")
                        If theDataRow.Table.Columns.Contains("Tax") Then
                            theRow(fieldIndex) = theDataRow.Item("Tax").ToString
                        End If
                    Case "DESCRIPTION", LanguageMgnt.GetOptimizedLabel("Description")
                        If theDataRow.Table.Columns.Contains("Description") Then
                            theRow(fieldIndex) = theDataRow.Item("Description").ToString
                        End If

                    Case "TAGS", "Tags", LanguageMgnt.GetOptimizedLabel("Tags")
                        If theDataRow.Table.Columns.Contains("Tags") Then
                            theRow(fieldIndex) = theDataRow.Item("Tags").ToString
                        End If

                    '---BOOLEAN---
                    Case "RAPPEL", "REMINDER", LanguageMgnt.GetOptimizedLabel("Reminder")
                        If theDataRow.Table.Columns.Contains("Reminder") Then
                            ' The Boolean flag picks one of two LanguageMgnt messages instead of
                            ' showing True or False; a DBNull value makes CBool throw and ends the
                            ' whole conversion with False.
                            theRow(fieldIndex) = If(CBool(theDataRow.Item("Reminder")), LanguageMgnt.GetMessage(70), LanguageMgnt.GetMessage(71))
                        End If

                    '---MULTI DATA---
                    Case "CATÉGORIE", NetCATEGORY, LanguageMgnt.GetOptimizedLabel("Category")
                        ' The display column reads "Category", while the filter in
                        ' SetProductGridView reads "Categories".
                        If theDataRow.Table.Columns.Contains("Category") Then
                            theRow(fieldIndex) = theDataRow.Item("Category").ToString
                        End If
                    Case "CRÉÉ", "CRÉÉ LE", "CREATED", LanguageMgnt.GetOptimizedLabel("created")
                        ' Date columns are not checked with Contains, so a table without "created"
                        ' throws and the conversion returns False. A valid date is written as a
                        ' four-digit year, two-digit month and two-digit day, joined by dashes.
                        If IsDate(theDataRow.Item("created").ToString) Then
                            theRow(fieldIndex) = Format(CType(theDataRow.Item("created"), Date), "yyyy-MM-dd")
                        End If

                    Case "MODIFIÉ", "CHANGED", LanguageMgnt.GetOptimizedLabel("changed")
                        If IsDate(theDataRow.Item("changed").ToString) Then
                            theRow(fieldIndex) = Format(CType(theDataRow.Item("changed"), Date), "yyyy-MM-dd")
                        End If

                    ' Matches the upper-cased header "ID"; the id is copied without a Contains
                    ' check.
                    Case "id".ToUpper
                        theRow(fieldIndex) = theDataRow.Item("id").ToString

                    Case Else
                        'search in customs columns if existing in dataset
                        If srcData.Tables.Contains("Customs") Then
                            ' Any header that matches no fixed case is looked up in the "Customs"
                            ' table by its upper-cased name. The value then comes from the
                            ' product's child rows through the "customID" relation.
                            If srcData.Tables("Customs").Columns.Contains(UCase(tmpColumn.HeaderText)) Then
                                ' The product's custom rows (relation customID) hold one field each.
                                For Each customRow As DataRow In theDataRow.GetChildRows("customID")
                                    ' Every child row with a non-null value overwrites the slot,
                                    ' so the last such row wins; if all are null the blank stays.
                                    If Not IsDBNull(customRow(tmpColumn.HeaderText.ToUpper)) Then theRow(fieldIndex) = customRow(tmpColumn.HeaderText.ToUpper).ToString
                                Next
                            End If
                        End If
                End Select

                ' Incremented for every column, matched or not, so theRow(i) always belongs to the
                ' i-th grid column.
                fieldIndex = fieldIndex + 1
            Next

            ' Reached only after all columns are filled.
            toReturn = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- setting Product table row content operation failed: " & fieldIndex & "|" & ex.Message, False, False, True)
        End Try

        Return toReturn

    End Function

    ''' <summary>
    ''' Set the Product GridView with given table, add only allowed rows
    ''' theCategories = Optional use of a filter categories list
    ''' </summary>
    ''' <param name="theGrid">Grid view to invert - Byref object</param>
    ''' <param name="theCategories">Categories list, may be null</param>
    ''' <param name="theTables">Data set containing tables</param>
    ''' <param name="addPrivate">Boolean - True = add private data sets</param>
    ''' <param name="idProduct">Product unique identifier in data grid view</param>
    ''' <param name="displayProgress">Boolean - True = display progress</param>
    ''' <returns>Boolean operation</returns>
    Public Function SetProductGridView(ByRef theGrid As DataGridView, ByVal theCategories As List(Of String), ByVal theTables As DataSet,
                                       Optional ByVal addPrivate As Boolean = True, Optional ByVal idProduct As String = Nothing,
                                       Optional ByVal displayProgress As Boolean = True) As Boolean

        Dim toReturn As Boolean = False

        Try

            ' Prefix for the busy message; the percentage is appended to it per row.
            Dim msgTitle As String = LanguageMgnt.GetClassLabel(XmlAddressBook, 9) & " " & LanguageMgnt.GetClassTitle("Product") & " "
            BusyMgnt.Busy(msgTitle & "...")
            ' These labels are the upper-cased translations that SetProductTableRowContent
            ' compares with upper-cased header text. Registering them before the loop lets
            ' translated headers match the right field.
            LanguageMgnt.SetOptimizedLabel("Name", LanguageMgnt.GetClassLabel(XmlAddressBook, 75).ToUpper())
            LanguageMgnt.SetOptimizedLabel("Reference", LanguageMgnt.GetClassLabel(XmlAddressBook, 66).ToUpper())
            LanguageMgnt.SetOptimizedLabel("Code", LanguageMgnt.GetClassLabel(XmlAddressBook, 76).ToUpper())
            LanguageMgnt.SetOptimizedLabel("Price", LanguageMgnt.GetClassLabel(XmlAddressBook, 77).ToUpper())
            LanguageMgnt.SetOptimizedLabel("Tax", LanguageMgnt.GetClassLabel(XmlAddressBook, 70).ToUpper())
            LanguageMgnt.SetOptimizedLabel("Description", LanguageMgnt.GetClassLabel(XmlAddressBook, 78).ToUpper())
            LanguageMgnt.SetOptimizedLabel("changed", LanguageMgnt.GetClassLabel("Contact", 15).ToUpper())
            LanguageMgnt.SetOptimizedLabel("created", LanguageMgnt.GetClassLabel("Contact", 27).ToUpper())
            LanguageMgnt.SetOptimizedLabel("Reminder", LanguageMgnt.GetClassLabel("Contact", 29).ToUpper())
            LanguageMgnt.SetOptimizedLabel("Category", LanguageMgnt.GetClassLabel("Contact", 30).ToUpper())
            LanguageMgnt.SetOptimizedLabel("Tags", LanguageMgnt.GetClassLabel("Contact", 47).ToUpper())

            ' One buffer, sized to the grid's column count, is shared by all products;
            ' SetProductTableRowContent overwrites every slot on each call.
            Dim theRow() As String = New String(theGrid.Columns.Count - 1) {}
            Dim backColor As String = Nothing
            Dim rowIndex As Integer = -1
            Dim idxRow As Integer = 0
            Dim pct As Double = 0
            Dim refPct As Integer = 0
            ' refPct is the total product count and drives the progress bar. With no rows it stays
            ' 0, and the percentage step is skipped.
            If theTables.Tables("Products").Rows IsNot Nothing Then
                refPct = theTables.Tables("Products").Rows.Count
            End If
            If displayProgress Then
                BusyMgnt.InitProgressBar(refPct)
            End If

            For Each tmpTableRow As DataRow In theTables.Tables("Products").Rows

                'progress bar incrementation
                If refPct > 0 Then
                    idxRow += 1
                    ' Counts every source row, including those filtered out later. For example,
                    ' row 3 of 8 gives 37.5, which Math.Round makes 38.
                    pct = System.Math.Round((idxRow / refPct) * 100, 0)
                    If displayProgress Then
                        BusyMgnt.Busy(msgTitle & pct & "%", True)
                    End If
                End If

                'filter with categories ?
                If theCategories IsNot Nothing AndAlso theCategories.Count > 0 Then
                    ' With a non-empty filter, a product is kept only when ListMgnt reports a
                    ' match between the filter list and its "Categories" string split into a list;
                    ' an empty or Nothing filter keeps every product.
                    If Not ListMgnt.ListContainsList(theCategories, ListMgnt.StringToList(tmpTableRow("Categories").ToString)) Then
                        Continue For
                    End If
                End If

                ' Personal rows are skipped unless addPrivate is True; a DBNull value here throws,
                ' stops the fill, and returns False, while rows already added stay in the grid.
                If CType(tmpTableRow("Personal"), Boolean) Then
                    If Not addPrivate Then
                        Continue For
                    End If
                End If

                ' The colour comes back as a string and is parsed further down as an integer ARGB
                ' value; an empty string leaves the grid's default colour.
                backColor = GetDefaultBackColor(tmpTableRow)

                'add row based on ID
                If SetProductTableRowContent(tmpTableRow, theRow, theGrid.Columns, theTables) Then

                    'add row based on ID
                    rowIndex = GridViewMgnt.AddRow(theGrid, theRow)
                    ' A negative index means the grid did not accept the row; idxRow, the 1-based
                    ' position in the source table, is logged, and the loop continues.
                    If rowIndex < 0 Then
                        LogEventManagement.WriteTheLog("AddressBook- Unable to add Product row: " & idxRow)
                    Else

                        If Len(backColor) > 0 Then
                            ' Color.FromArgb with one integer reads alpha, red, green and blue
                            ' from its four bytes.
                            theGrid.Rows(rowIndex).DefaultCellStyle.BackColor = Color.FromArgb(CInt(backColor))
                        End If

                        'set focus on this item
                        If Len(idProduct) > 0 Then
                            ' Only the row whose id equals idProduct is selected; the grid scrolls
                            ' to it only when it is not already visible.
                            If theGrid.Rows(rowIndex).Cells("id").Value.ToString() = idProduct Then
                                theGrid.Rows(rowIndex).Selected = True
                                If Not theGrid.Rows(rowIndex).Displayed Then theGrid.FirstDisplayedScrollingRowIndex = rowIndex
                            End If
                        End If
                    End If

                End If

            Next
            ' True once the loop ends, even if some products were filtered out, failed conversion
            ' or were not added.
            toReturn = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- setting Product GridView operation failed." & "|" & ex.Message, False, False, True)
        End Try

        Return toReturn

    End Function

    ''' <summary>
    ''' Increase a table metrics content to display form
    ''' </summary>
    ''' <param name="theMetrics">Output metrics DataSet</param>
    ''' <param name="tableName">Metrics table</param>
    ''' <param name="theContent">Corresponding content</param>
    ''' <remarks>theMetrics table has scheme "Label, count"</remarks>
    Public Sub IncreaseTableMetrics(ByRef theMetrics As DataSet, ByVal tableName As String, ByVal theContent As String, Optional ByVal acceptNullContent As Boolean = True)

        Try

            If Len(tableName) <= 0 Then Exit Try
            If theMetrics Is Nothing Then Exit Try
            ' An empty content is rejected only when acceptNullContent is False; otherwise it is
            ' counted under the "null" label below.
            If Len(theContent) <= 0 And Not acceptNullContent Then Exit Try

            'search if existing
            If theMetrics.Tables.Contains(tableName) Then

                Dim labelFound As Boolean = False
                Dim tmpContent As String = Trim(theContent)
                ' Content is trimmed first, so "  Paris " and "Paris" share one counter, and blank
                ' content is counted as "null".
                If Len(tmpContent) <= 0 Then tmpContent = "null"
                For Each tmpRow As DataRow In theMetrics.Tables(tableName).Rows
                    ' Plain string equality is used, so labels that differ only in case get
                    ' separate rows.
                    If tmpRow("Label").ToString = tmpContent Then
                        labelFound = True
                        ' Only the first matching row is incremented; Exit For stops the scan.
                        tmpRow("count") = CType(tmpRow("count"), Integer) + 1
                        Exit For
                    End If
                Next
                If Not labelFound Then
                    ' Values are given in column order, Label then count; the string "1" starts a
                    ' new counter at one.
                    theMetrics.Tables(tableName).Rows.Add(tmpContent, "1")
                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("Unable to increase table statistic with content: " & tableName & "|" & ex.Message, False, False, True)
        End Try

    End Sub

    ''' <summary>
    ''' Decrease a table metrics content to display form
    ''' </summary>
    ''' <param name="theMetrics">Output metrics DataSet</param>
    ''' <param name="tableName">Metrics table</param>
    ''' <param name="theContent">Corresponding content</param>
    ''' <remarks>theMetrics table has scheme "Label, count"</remarks>
    Public Sub DecreaseTableMetrics(ByRef theMetrics As DataSet, ByVal tableName As String, ByVal theContent As String)

        Try

            If Len(tableName) <= 0 Then Exit Try
            If theMetrics Is Nothing Then Exit Try

            'search if existing
            If theMetrics.Tables.Contains(tableName) Then

                ' Trimmed and mapped to "null" the same way as in IncreaseTableMetrics, so a
                ' decrease hits the row that the matching increase created.
                Dim tmpContent As String = Trim(theContent)
                If Len(tmpContent) <= 0 Then
                    tmpContent = "null"
                End If
                ' Content with no matching label changes nothing; no row is created.
                For Each tmpRow As DataRow In theMetrics.Tables(tableName).Rows
                    If tmpRow("Label").ToString = tmpContent Then

                        ' For example, a count of 3 becomes 2 and the row stays, while a count of
                        ' 1 becomes 0 and the row is removed.
                        tmpRow("count") = CType(tmpRow("count"), Integer) - 1
                        If CType(tmpRow("count"), Integer) > 0 Then
                            Exit For
                        Else
                            'delete the row if <= 0
                            theMetrics.Tables(tableName).Rows.Remove(tmpRow)
                            ' Removing a row from the collection being enumerated is allowed only
                            ' because the loop is left at once; continuing the For Each after
                            ' Remove would fail.
                            Exit For
                        End If
                    End If
                Next


            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("Unable to decrease table statistic with content: " & tableName & "|" & ex.Message, False, False, True)
        End Try

    End Sub

    ''' <summary>
    ''' Set properties from given Xml node
    ''' </summary>
    ''' <param name="theNode">Xml node to import from</param>
    ''' <param name="customsList">Sorted list to set custom values</param>
    ''' <remarks>Will import default properties values</remarks>
    Public Sub SetPropertiesV2(ByVal theNode As XmlNode, ByVal customsList As SortedList(Of Integer, String))

        Try

            If theNode Is Nothing Then Exit Try

            ' Custom entries are read only from address_book_properties/customs under theNode; if
            ' either element is missing, nothing is imported.
            Dim tmpDataNode As XmlNode = theNode.SelectSingleNode("address_book_properties")
            If tmpDataNode Is Nothing Then Exit Try

            tmpDataNode = tmpDataNode.SelectSingleNode("customs")
            If tmpDataNode Is Nothing Then Exit Try

            Dim xmlAttr As XmlAttribute = Nothing
            If customsList Is Nothing Then customsList = New SortedList(Of Integer, String)

            For Each tmpNode As Xml.XmlNode In tmpDataNode.ChildNodes
                xmlAttr = CType(tmpNode.Attributes.GetNamedItem("id"), XmlAttribute)
                ' Child nodes without a numeric id attribute are skipped; the id becomes the
                ' sorted-list key and the node text becomes the value.
                If xmlAttr IsNot Nothing AndAlso IsNumeric(xmlAttr.InnerText) Then
                    ' SortedList.Add throws on a duplicate id; the catch logs it, and entries
                    ' added before that point stay in the list.
                    customsList.Add(CInt(xmlAttr.InnerText), tmpNode.InnerText)
                End If
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("IMPORT old release - setting properties from Xml Node failed." & "|" & ex.Message, False, False, True)
        End Try

    End Sub


    ''' <summary>
    ''' Set given addresses from given xml node
    ''' </summary>
    ''' <param name="dataNode">Xml node to import from</param>
    ''' <param name="logActivity">Boolean to set logging activity state from incoming data</param>
    ''' <remarks>Will import default address value</remarks>
    Public Sub SetAddressesV2(ByVal dataNode As XmlNode,
                              ByRef Streets As Dictionary(Of String, ClassPersonMgnt.ClassStreetView),
                              Optional ByVal logActivity As Boolean = False)

        Try

            If dataNode Is Nothing Then Exit Try

            'declare current address
            Dim objAddress As ClassPersonMgnt.ClassStreetView = New ClassPersonMgnt.ClassStreetView(logActivity)
            If objAddress IsNot Nothing Then
                Dim xmlNode As Xml.XmlNode = Nothing

                ' The address starts out as non-default and becomes the default only when at least
                ' one field below has content.
                objAddress.defaultStreet = False

                ' Each element is optional; an absent element leaves that property as the
                ' constructor set it.
                xmlNode = dataNode.SelectSingleNode("street")
                If xmlNode IsNot Nothing Then
                    objAddress.Street = xmlNode.InnerText
                End If

                xmlNode = dataNode.SelectSingleNode("zipcode")
                If xmlNode IsNot Nothing Then
                    objAddress.Zipcode = xmlNode.InnerText
                End If

                xmlNode = dataNode.SelectSingleNode("city")
                If xmlNode IsNot Nothing Then
                    objAddress.City = xmlNode.InnerText
                End If

                xmlNode = dataNode.SelectSingleNode("state")
                If xmlNode IsNot Nothing Then
                    objAddress.State = xmlNode.InnerText
                End If

                xmlNode = dataNode.SelectSingleNode("country")
                If xmlNode IsNot Nothing Then
                    objAddress.Country = xmlNode.InnerText
                End If

                'if there is a street object
                If Len(Trim(objAddress.Street & objAddress.Zipcode & objAddress.City & objAddress.State & objAddress.Country)) > 0 Then
                    objAddress.defaultStreet = True
                End If

                'handle the "default" street
                If objAddress.defaultStreet Then

                    ' Streets is passed ByRef, so a dictionary created here is the one the caller
                    ' receives.
                    If Streets Is Nothing Then
                        Streets = New Dictionary(Of String, ClassPersonMgnt.ClassStreetView)
                    End If

                    If Streets IsNot Nothing Then
                        'If Streets was already set, remove it.
                        Dim tmpStreetKey As String = LanguageMgnt.GetClassLabel("Contact", 40)
                        If Streets.ContainsKey(tmpStreetKey) Then Streets.Remove(tmpStreetKey)
                        Streets.Add(tmpStreetKey, objAddress)
                    Else
                        LogEventManagement.WriteTheLog("Error - unable to allocate Streets object to set v2 address.")
                    End If

                End If

            End If

        Catch ex As Exception
            ' Any failure while reading the node leaves Streets as it was before the Add that
            ' failed.
            ErrorListMgnt.AddError("IMPORT old release - setting addresses list object from Xml Node failed." & "|" & ex.Message, False, False, True)
        End Try

    End Sub

#End Region

End Module
