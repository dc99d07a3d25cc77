' Fills and refreshes the address-book grids from a DataSet. SetContactGridView caches upper-cased
' localized captions first, because SetContactTableRowContent matches grid headers against them.
' It then walks the Contacts table, skipping rows by category and privacy, and picks each row's
' colour through GetDefaultBackColor. It converts each remaining row to a string array ordered
' like the grid columns, appends it, and finally selects a requested contact. UpdateCompanyGridRow
' rewrites one existing company row in place, and SetDefaultCompanyTable builds the company column
' layout that ends with the id and hash columns the id lookups compare against.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports System.Data.SQLite

Imports LibraryGlobal

Partial Public Module AddressBookMgnt


    ''' <summary>
    ''' Returns the grid row whose "id" cell text equals idContact. It returns Nothing for a missing
    ''' grid, an empty or Nothing id, an empty grid, no match, or an exception, which is logged.
    ''' </summary>
    Public Function GetGridRowContact(ByVal theGridContact As DataGridView, ByVal idContact As String) As DataGridViewRow

        GetGridRowContact = Nothing
        Try
            If theGridContact Is Nothing Then Exit Function
            If Len(idContact) <= 0 Or theGridContact.RowCount <= 0 Then Exit Function

            ' Selected rows are searched first, so a selected match returns without scanning the
            ' whole grid; a row that is both selected and in Rows is simply found earlier.
            If theGridContact.SelectedRows.Count > 0 Then
                For Each rowItem As DataGridViewRow In theGridContact.SelectedRows
                    ' An "id" cell whose Value is Nothing raises an exception here; it is caught
                    ' below, logged, and the result stays Nothing.
                    If rowItem.Cells("id").Value.ToString = idContact Then
                        GetGridRowContact = rowItem
                        Exit Function
                    End If
                Next
            End If

            For Each rowItem As DataGridViewRow In theGridContact.Rows
                If rowItem.Cells("id").Value.ToString = idContact Then
                    GetGridRowContact = rowItem
                    Exit Function
                End If
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- getting contact row operation failed: " & idContact & "|" & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Writes one string per grid column into theRow, in column order, by matching each upper-cased
    ''' header against fixed French and English captions or the cached localized caption. theRow
    ''' must be at least as long as the column count. On an exception it returns False with theRow
    ''' only partly filled.
    ''' </summary>
    Public Function SetContactTableRowContent(ByRef theDataRow As DataRow, ByRef theRow() As String, ByVal theColumns As DataGridViewColumnCollection, ByVal srcData As DataSet) As Boolean

        SetContactTableRowContent = False
        Dim i As Integer = 0
        Try
            If theDataRow Is Nothing Then Exit Function
            If theColumns Is Nothing Then Exit Function
            If theColumns.Count <= 0 Then Exit Function
            If theRow.Length < theColumns.Count Then Exit Function
            If srcData Is Nothing Then Exit Function

            For Each col As DataGridViewColumn In theColumns
                ' SetContactGridView reuses one array for every contact, so each slot is reset to
                ' a single space. Otherwise a column with no source value would keep the previous
                ' contact's text.
                theRow(i) = " "

                Select Case col.HeaderText.ToUpper
                    ' Case expressions are tried in order and the first match wins. The cached
                    ' labels are stored upper-cased, so they compare against the upper-cased
                    ' header.
                    Case "NOM", "LASTNAME", LanguageMgnt.GetOptimizedLabel("Lastname", True)
                        If theDataRow.Table.Columns.Contains("Lastname") Then theRow(i) = theDataRow("Lastname").ToString
                    Case "PRÉNOM", "FIRSTNAME", LanguageMgnt.GetOptimizedLabel("Firstname", True)
                        If theDataRow.Table.Columns.Contains("Firstname") Then theRow(i) = theDataRow("Firstname").ToString
                    Case "VILLE", "CITY", LanguageMgnt.GetOptimizedLabel("City", True)
                        If theDataRow.Table.Columns.Contains("City") Then theRow(i) = theDataRow("City").ToString
                    Case "TÉLÉPHONE", "PHONE", "MAIN PHONE", LanguageMgnt.GetOptimizedLabel("Phone", True)
                        If theDataRow.Table.Columns.Contains("Phone") Then
                            theRow(i) = theDataRow("Phone").ToString
                            ' Renaming the column lets later code reach the phone cell by the name
                            ' "Phone", whatever language the header uses.
                            If col.Name <> "Phone" Then col.Name = "Phone"
                        End If
                    Case "EMAIL", "MAIL", LanguageMgnt.GetOptimizedLabel("Email", True)
                        If theDataRow.Table.Columns.Contains("Email") Then theRow(i) = theDataRow("Email").ToString
                    Case "FONCTION", "JOB", LanguageMgnt.GetOptimizedLabel("JobTitle", True)
                        If theDataRow.Table.Columns.Contains("JobTitle") Then theRow(i) = theDataRow("JobTitle").ToString
                    Case "PAYS", "COUNTRY", LanguageMgnt.GetOptimizedLabel("Country", True)
                        If theDataRow.Table.Columns.Contains("Country") Then theRow(i) = theDataRow("Country").ToString
                    Case "NATIONALITÉ", "NATIONALITY", LanguageMgnt.GetOptimizedLabel("Nationality", True)
                        If theDataRow.Table.Columns.Contains("Nationality") Then theRow(i) = theDataRow("Nationality").ToString
                    Case "SOCIÉTÉ", NetCOMPANY, LanguageMgnt.GetOptimizedLabel("CompanyName", True)
                        If theDataRow.Table.Columns.Contains("CompanyName") Then theRow(i) = theDataRow("CompanyName").ToString
                    Case "RAPPEL", "REMINDER", LanguageMgnt.GetOptimizedLabel("Reminder", True)
                        ' The cell shows message 70 when Reminder is true and message 71
                        ' otherwise. A DBNull value makes CBool throw, and the whole row then
                        ' fails.
                        If theDataRow.Table.Columns.Contains("Reminder") Then theRow(i) = If(CBool(theDataRow("Reminder")), LanguageMgnt.GetMessage(70), LanguageMgnt.GetMessage(71))
                    Case "CATÉGORIE", NetCATEGORY, LanguageMgnt.GetOptimizedLabel("Category", True)
                        If theDataRow.Table.Columns.Contains("Category") Then theRow(i) = theDataRow("Category").ToString
                    Case "CRÉÉ", "CRÉÉ LE", "CREATED", LanguageMgnt.GetOptimizedLabel("created", True)
                        ' The date cases read the column without checking that it exists, and they
                        ' write a value only when IsDate accepts its text. The value is reduced to
                        ' yyyy-MM-dd and any time part is dropped.
                        If IsDate(theDataRow("created").ToString) Then theRow(i) = Format(CDate(theDataRow("created")), "yyyy-MM-dd")
                    Case "MODIFIÉ", "CHANGED", LanguageMgnt.GetOptimizedLabel("changed", True)
                        If IsDate(theDataRow("changed").ToString) Then theRow(i) = Format(CDate(theDataRow("changed")), "yyyy-MM-dd")
                    Case "TAGS", "Tags".ToUpper, LanguageMgnt.GetOptimizedLabel("Tags", True)
                        If theDataRow.Table.Columns.Contains("Tags") Then theRow(i) = theDataRow("Tags").ToString

                    ' id and hash are copied as-is. The id cell is what GetGridRowContact and the
                    ' selection step in SetContactGridView compare against.
                    Case "id".ToUpper
                        theRow(i) = theDataRow("id").ToString
                    Case "hash".ToUpper
                        theRow(i) = theDataRow("hash").ToString

                    Case Else
                        ' Any other header counts as a custom field only if the Customs table has
                        ' a column with the upper-cased header name. Values come from the
                        ' contact's child rows through the "customID" relation. If several child
                        ' rows hold a value, the last one wins; DBNull leaves the space.
                        If srcData.Tables.Contains("Customs") AndAlso srcData.Tables("Customs").Columns.Contains(UCase(col.HeaderText)) Then
                            For Each customRow As DataRow In theDataRow.GetChildRows("customID")
                                If Not IsDBNull(customRow(col.HeaderText.ToUpper)) Then theRow(i) = customRow(col.HeaderText.ToUpper).ToString
                            Next
                        End If
                End Select
                ' i advances once per column, so theRow(i) always lines up with the i-th column.
                i += 1
            Next

            SetContactTableRowContent = True

        Catch ex As Exception
            ' The logged i is the index of the column being filled when the failure happened.
            ErrorListMgnt.AddError("AddressBook- setting Contact table row content operation failed: " & i & "|" & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Appends filtered contact rows to the grid, which is not cleared here. An empty or Nothing
    ''' category list turns off category filtering, addPrivate=False drops Personal rows, and
    ''' idContact selects and scrolls to that contact afterwards. It returns False if anything
    ''' throws, for example when the Contacts table is absent.
    ''' </summary>
    Public Function SetContactGridView(ByRef theGrid As DataGridView, ByVal theCategories As List(Of String), ByVal theTables As DataSet, Optional ByVal addPrivate As Boolean = True, Optional ByVal idContact As String = Nothing) As Boolean

        Dim conxTitle As String
        Dim theRow() As String
        Dim hexBackColor As String, idRow As Integer = -1, i As Integer = 0, pct As Double = 0, count As Integer = 0

        SetContactGridView = False
        Try
            conxTitle = LanguageMgnt.GetClassLabel(XmlAddressBook, 9) & " " & LanguageMgnt.GetClassTitle("Contact") & " "
            BusyMgnt.Busy(conxTitle & "...")

            ' optimize grid label search
            LanguageMgnt.SetOptimizedLabel("Lastname", LanguageMgnt.GetClassLabel(XmlAddressBook, 20).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Firstname", LanguageMgnt.GetClassLabel(XmlAddressBook, 21).ToUpper)
            LanguageMgnt.SetOptimizedLabel("JobTitle", LanguageMgnt.GetClassLabel(XmlAddressBook, 22).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Email", LanguageMgnt.GetClassLabel(XmlAddressBook, 23).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Phone", LanguageMgnt.GetClassLabel(XmlAddressBook, 24).ToUpper)
            LanguageMgnt.SetOptimizedLabel("City", LanguageMgnt.GetClassLabel(XmlAddressBook, 25).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Country", LanguageMgnt.GetClassLabel(XmlAddressBook, 29).ToUpper)
            LanguageMgnt.SetOptimizedLabel("CompanyName", LanguageMgnt.GetClassLabel(XmlAddressBook, 27).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Nationality", LanguageMgnt.GetClassLabel("Contact", 7).ToUpper)
            LanguageMgnt.SetOptimizedLabel("changed", LanguageMgnt.GetClassLabel("Contact", 15).ToUpper)
            LanguageMgnt.SetOptimizedLabel("created", LanguageMgnt.GetClassLabel("Contact", 27).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Reminder", LanguageMgnt.GetClassLabel("Contact", 29).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Category", LanguageMgnt.GetClassLabel("Contact", 30).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Tags", LanguageMgnt.GetClassLabel("Contact", 47).ToUpper)

            ' A single buffer sized to the column count is reused for every contact;
            ' SetContactTableRowContent rejects a shorter one.
            ReDim theRow(theGrid.Columns.Count - 1)

            hexBackColor = Nothing
            idRow = -1
            i = 0
            pct = 0
            count = 0

            If theTables.Tables("Contacts").Rows IsNot Nothing Then count = theTables.Tables("Contacts").Rows.Count
            BusyMgnt.InitProgressBar(count, True, False, False)

            For Each theDataRow As DataRow In theTables.Tables("Contacts").Rows
                ' progress bar
                If count > 0 Then
                    i += 1
                    ' Math.Round defaults to banker's rounding: i=3, count=8 gives 37.5, which
                    ' rounds to 38, while 62.5 would round to 62.
                    pct = Math.Round((i / count) * 100, 0)
                    BusyMgnt.Busy(conxTitle & pct & "%", True)
                End If

                ' The row's Categories text is split on "|", and the row is skipped when
                ' ListMgnt.ListContainsList returns False for it against the requested categories.
                If theCategories IsNot Nothing AndAlso theCategories.Count > 0 AndAlso ListMgnt.ListContainsList(theCategories, ListMgnt.StringToList(theDataRow("Categories").ToString(), "|", True)) = False Then
                    Continue For
                End If

                If CBool(theDataRow("Personal")) AndAlso addPrivate = False Then
                    Continue For
                End If

                ' With no target row, the colour depends only on the Personal and Reminder flags
                ' and is Nothing when neither is set.
                hexBackColor = GetDefaultBackColor(theDataRow)

                If Not SetContactTableRowContent(theDataRow, theRow, theGrid.Columns, theTables) Then
                    Continue For
                End If

                ' AddRow returns the new row's index; a negative value means the row was not added
                ' and is only logged.
                idRow = GridViewMgnt.AddRow(theGrid, theRow, False)
                If idRow < 0 Then
                    LogEventManagement.WriteTheLog("AddressBook- Unable to add Contact row: " & i)
                    Continue For
                End If

                ' The string holds a decimal ARGB integer produced by ToArgb, so CInt turns it
                ' back into the colour.
                If Len(hexBackColor) > 0 Then theGrid.Rows(idRow).DefaultCellStyle.BackColor = Color.FromArgb(CInt(hexBackColor))
            Next

            ' Only the first matching row is selected; the grid scrolls only when that row is not
            ' already visible.
            If Len(idContact) > 0 Then
                For Each rowItem As DataGridViewRow In theGrid.Rows
                    If rowItem.Cells("id").Value.ToString = idContact Then
                        rowItem.Selected = True

                        ' find the displayed row
                        If rowItem.Displayed Then Exit For
                        theGrid.FirstDisplayedScrollingRowIndex = rowItem.Index
                        Exit For
                    End If
                Next

            End If

            SetContactGridView = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- setting Contact GridView operation failed.|" & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Returns a decimal ARGB string, or Nothing when no special colour applies. A target row's
    ''' current colour is kept unless it is one of the three status colours, which fall back to the
    ''' grid default. Personal then overrides that, and Reminder overrides everything: Personal and
    ''' Reminder together give the remind-private colour.
    ''' </summary>
    Private Function GetDefaultBackColor(ByVal srcDataRow As DataRow, Optional ByVal dstRow As DataGridViewRow = Nothing) As String

        GetDefaultBackColor = Nothing
        Try
            If srcDataRow Is Nothing Then Exit Function

            If dstRow IsNot Nothing Then
                GetDefaultBackColor = dstRow.DefaultCellStyle.BackColor.ToArgb.ToString
                Dim tabColor As String = dstRow.DefaultCellStyle.BackColor.ToArgb.ToString
                Select Case tabColor
                    ' Resetting a status colour lets a row whose Personal or Reminder flag was
                    ' cleared return to the grid's normal background.
                    Case AddressBookGeneric.GetTablePrivateColor.ToArgb.ToString, AddressBookGeneric.GetTableRemindPrivateColor.ToArgb.ToString, AddressBookGeneric.GetTableRemindColor.ToArgb.ToString
                        GetDefaultBackColor = dstRow.DataGridView.DefaultCellStyle.BackColor.ToArgb.ToString
                End Select
            End If

            If CBool(srcDataRow("Personal")) Then
                GetDefaultBackColor = AddressBookGeneric.GetTablePrivateColor.ToArgb.ToString
            End If

            If CBool(srcDataRow("Reminder")) Then
                GetDefaultBackColor = If(CBool(srcDataRow("Personal")), AddressBookGeneric.GetTableRemindPrivateColor.ToArgb.ToString, AddressBookGeneric.GetTableRemindColor.ToArgb.ToString)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- getting default row backcolor operation failed.|" & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Rewrites one existing company row in place. theRow is ByRef, so a row found here by id is
    ''' handed back to the caller. It returns True only after a successful update; a Personal
    ''' company with addPrivate=False leaves the row unchanged and returns False.
    ''' </summary>
    Public Function UpdateCompanyGridRow(ByRef theGrid As DataGridView, ByRef theRow As DataGridViewRow, ByVal theTables As DataSet, ByVal idCompany As String, Optional ByVal addPrivate As Boolean = True) As Boolean

        Dim theCells() As String
        Dim hexBackColor As String, idRow As Integer = -1

        UpdateCompanyGridRow = False
        Try
            If theGrid Is Nothing Then Exit Function
            If theTables Is Nothing Then Exit Function
            If Len(idCompany) <= 0 Then Exit Function

            If theRow Is Nothing Then
                theRow = GetGridRowCompany(theGrid, idCompany)
                If theRow Is Nothing Then Exit Function
            End If

            BusyMgnt.Busy(LanguageMgnt.GetClassLabel(XmlAddressBook, 9) & " " & LanguageMgnt.GetClassTitle("Company") & " ...")

            ' Sized to the grid's columns, so cell positions match column order.
            ReDim theCells(theGrid.Columns.Count - 1)
            hexBackColor = Nothing : idRow = -1

            For Each dataRow As DataRow In theTables.Tables("Companies").Rows
                If dataRow("id").ToString <> idCompany Then Continue For
                If CBool(dataRow("Personal")) AndAlso addPrivate = False Then Continue For

                ' Passing the current row lets its existing colour decide the result when the
                ' company has no status flag.
                hexBackColor = GetDefaultBackColor(dataRow, theRow)
                If Not SetCompanyTableRowContent(dataRow, theCells, theGrid.Columns, theTables) Then Exit For

                ' The returned index is then used against theGrid.Rows, so theRow has to belong to
                ' theGrid.
                idRow = GridViewMgnt.ChangeRowDGV(theRow, theCells, )
                If idRow < 0 Then
                    LogEventManagement.WriteTheLog("AddressBook- updating Company row operation failed: " & idCompany)
                    Exit For
                End If

                ' Update row content
                If Len(hexBackColor) > 0 Then theGrid.Rows(idRow).DefaultCellStyle.BackColor = Color.FromArgb(CInt(hexBackColor))

                ' Comparing the id after the change confirms that the rewritten row now holds the
                ' requested company before selecting it.
                If theGrid.Rows(idRow).Cells("id").Value.ToString = idCompany Then
                    theGrid.Rows(idRow).Selected = True
                    If Not theGrid.Rows(idRow).Displayed Then theGrid.FirstDisplayedScrollingRowIndex = idRow
                End If

                UpdateCompanyGridRow = True
                ' Only the first qualifying company row is applied; later rows with the same id
                ' are ignored.
                Exit Function
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- updating Company GridView operation failed: " & idCompany & "|" & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Builds the company columns in a fixed order: class labels 26–28, then 23–25, then Tags, id
    ''' and hash. That order fixes the position of every cell written into this grid. Without
    ''' emptyIt, the columns are appended to any that already exist, so a second call duplicates
    ''' them.
    ''' </summary>
    Public Function SetDefaultCompanyTable(ByRef theGrid As DataGridView, Optional ByVal emptyIt As Boolean = False) As Boolean

        Dim idx As Integer

        SetDefaultCompanyTable = False
        Try
            If theGrid Is Nothing Then Exit Function
            If emptyIt Then
                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()
                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()
            End If

            For idx = 26 To 28
                GridViewMgnt.AddColumn(theGrid, LanguageMgnt.GetClassLabel(XmlAddressBook, idx))
            Next
            For idx = 23 To 25
                GridViewMgnt.AddColumn(theGrid, LanguageMgnt.GetClassLabel(XmlAddressBook, idx))
            Next
            ' Tags, id and hash are added with the same flag set, unlike the labelled columns
            ' above.
            GridViewMgnt.AddColumn(theGrid, "Tags", , True)

            ' add hidden columns for sort
            GridViewMgnt.AddColumn(theGrid, "id", , True)
            GridViewMgnt.AddColumn(theGrid, "hash", , True)

            SetDefaultCompanyTable = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- default Company table operation failed.|" & ex.Message)
        End Try

    End Function

End Module
