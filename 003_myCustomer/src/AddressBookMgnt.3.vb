' Fills and relabels a company grid from the "Companies" table of a DataSet, finds grid rows by
' their "id" cell, and refreshes a single invoice row in place. SetCompanyGridView first registers
' upper-case localized labels under fixed keys. It then filters each company row by category and
' the Personal flag, turns the row into a string array with SetCompanyTableRowContent, appends it
' through GridViewMgnt.AddRow, colours it and finally selects and scrolls to a requested company.
' Columns are recognised only by header text, which may be a French literal, an English literal or
' one of the registered labels. Failures are passed to ErrorListMgnt and the functions return
' False or Nothing instead of throwing.
Imports System.Data.SQLite
Imports System.Net.WebRequestMethods
Imports LibraryGlobal

Partial Public Module AddressBookMgnt

#Region "XML Sheet"

#End Region
#Region "Invoice"

    ''' <summary>
    ''' set language table labels
    ''' </summary>
    Public Function CompanyTableSwitchLanguage(ByRef theGrid As DataGridView) As Boolean
        ' Stays False when the grid is Nothing or has no columns; those cases return without
        ' logging anything.
        Dim result As Boolean = False

        Try
            If theGrid Is Nothing Then Exit Try
            If theGrid.ColumnCount <= 0 Then Exit Try

            For Each oCol As DataGridViewColumn In theGrid.Columns
                ' The upper-cased header is compared against literals and against the upper-case
                ' labels that SetCompanyGridView registers, so the match ignores case; the first
                ' matching Case wins and unmatched headers keep their text.
                Select Case oCol.HeaderText.ToUpper
                    Case "GROUPE", "GROUP", LanguageMgnt.GetOptimizedLabel("GroupName")
                        ' Each header gets the same label class and index that SetCompanyGridView
                        ' registers under the matching key, so a relabelled header still matches
                        ' its Case in SetCompanyTableRowContent.
                        oCol.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 26)


                    Case "SOCIÉTÉ", NetCOMPANY, LanguageMgnt.GetOptimizedLabel("CompanyName")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 27)

                    Case "SITE WEB", "WEB SITE", LanguageMgnt.GetOptimizedLabel("Web")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 28)

                    Case "EMAIL", "MAIL", LanguageMgnt.GetOptimizedLabel("Email")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 23)

                    Case "TELEPHONE", "TÉLÉPHONE", "PHONE", "MAIN PHONE", LanguageMgnt.GetOptimizedLabel("Phone")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 24)

                    Case "PAYS", "COUNTRY", LanguageMgnt.GetOptimizedLabel("Country")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 29)

                    Case "VILLE", "CITY", LanguageMgnt.GetOptimizedLabel("City")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 25)

                    Case "RAPPEL", "REMINDER", LanguageMgnt.GetOptimizedLabel("Reminder")
                        ' Reminder, changed, created, category and tags take their labels from the
                        ' "Contact" class instead of XmlAddressBook, matching the registrations in
                        ' SetCompanyGridView.
                        oCol.HeaderText = LanguageMgnt.GetClassLabel("Contact", 29)

                    Case "MODIFIÉ", "CHANGED", LanguageMgnt.GetOptimizedLabel("changed")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel("Contact", 15)

                    Case "CRÉÉ", "CRÉÉ LE", "CREATED", LanguageMgnt.GetOptimizedLabel("created")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel("Contact", 27)

                    Case "CATÉGORIE", NetCATEGORY, LanguageMgnt.GetOptimizedLabel("Category")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel("Contact", 30)

                    Case "TAGS", "Tags", LanguageMgnt.GetOptimizedLabel("Tags")
                        oCol.HeaderText = LanguageMgnt.GetClassLabel("Contact", 47)
                End Select
            Next

            result = True

        Catch ex As Exception
            ' Any exception is logged and the function returns False, even if some headers were
            ' already renamed.
            ErrorListMgnt.AddError("AddressBook- switching company table language operation failed." & "|" & ex.Message, , , True)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' get company row from grid view
    ''' </summary>
    Public Function GetGridRowCompany(ByVal theGridCompany As DataGridView, idCompany As String) As DataGridViewRow
        Dim result As DataGridViewRow = Nothing

        Try
            ' An empty id or a grid with no rows returns Nothing.
            If Len(idCompany) <= 0 Or theGridCompany.RowCount <= 0 Then Exit Try

            ' Selected rows are checked first, so a selected company is found without the full
            ' scan; Exit Try leaves the loops at the first match.
            If theGridCompany.SelectedRows.Count > 0 Then
                For Each oRow As DataGridViewRow In theGridCompany.SelectedRows
                    If oRow.Cells("id").Value.ToString = idCompany Then
                        result = oRow
                        Exit Try
                    End If
                Next
            End If

            ' Falls back to scanning every row, comparing the string form of the "id" cell
            ' exactly, so the grid needs a column named "id".
            For Each oRow As DataGridViewRow In theGridCompany.Rows
                If oRow.Cells("id").Value.ToString = idCompany Then
                    result = oRow
                    Exit Try
                End If
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- getting company row operation failed: " & idCompany & "|" & ex.Message, , , True)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' setting table of companys
    ''' </summary>
    Public Function SetCompanyTableRowContent(ByRef theDataRow As DataRow, ByRef theRow As String(), ByVal theColumns As DataGridViewColumnCollection, ByVal srcData As DataSet) As Boolean
        Dim result As Boolean = False
        ' Slot in theRow that pairs with the current column in collection order; it also goes into
        ' the error message to show which column failed.
        Dim ind As Integer = 0

        Try
            If theDataRow Is Nothing Then Exit Try
            If theColumns Is Nothing Then Exit Try
            If theColumns.Count <= 0 Then Exit Try
            ' The target array needs one slot per grid column, e.g. 12 columns need at least 12
            ' elements; the callers size it from Columns.Count.
            If theRow.Length < theColumns.Count Then Exit Try
            If srcData Is Nothing Then Exit Try

            For Each oColumn As DataGridViewColumn In theColumns
                ' Each slot starts as a single space, so a value from the previous data row can't
                ' carry over when a field is missing or a header matches nothing.
                theRow(ind) = " "
                ' The cases mirror CompanyTableSwitchLanguage, so a column is recognised both
                ' before and after its header is relabelled.
                Select Case oColumn.HeaderText.ToUpper

                    Case "GROUPE", "GROUP", LanguageMgnt.GetOptimizedLabel("GroupName")
                        If theDataRow.Table.Columns.Contains("GroupName") Then
                            theRow(ind) = theDataRow("GroupName").ToString
                        End If

                    Case "SOCIÉTÉ", NetCOMPANY, LanguageMgnt.GetOptimizedLabel("CompanyName")
                        If theDataRow.Table.Columns.Contains("CompanyName") Then
                            theRow(ind) = theDataRow("CompanyName").ToString
                        End If

                    Case "VILLE", "CITY", LanguageMgnt.GetOptimizedLabel("City")
                        If theDataRow.Table.Columns.Contains("City") Then
                            theRow(ind) = theDataRow("City").ToString
                        End If

                    Case "PAYS", "COUNTRY", LanguageMgnt.GetOptimizedLabel("Country")
                        If theDataRow.Table.Columns.Contains("Country") Then
                            theRow(ind) = theDataRow("Country").ToString
                        End If

                    Case "TÉLÉPHONE", "TELEPHONE", "PHONE", "MAIN PHONE", LanguageMgnt.GetOptimizedLabel("Phone")
                        If theDataRow.Table.Columns.Contains("Phone") Then
                            theRow(ind) = theDataRow("Phone").ToString
                            ' Renames the column so it can be addressed by the fixed name "Phone"
                            ' whatever language its header is in.
                            If oColumn.Name <> "Phone" Then oColumn.Name = "Phone"
                        End If

                    Case "SITE WEB", "WEB SITE", LanguageMgnt.GetOptimizedLabel("Web")
                        If theDataRow.Table.Columns.Contains("Web") Then
                            theRow(ind) = theDataRow("Web").ToString
                        End If

                    Case "EMAIL", "MAIL", LanguageMgnt.GetOptimizedLabel("Email")
                        If theDataRow.Table.Columns.Contains("Email") Then
                            theRow(ind) = theDataRow("Email").ToString
                        End If

                    Case "TAGS", "Tags".ToUpper, LanguageMgnt.GetOptimizedLabel("Tags")
                        If theDataRow.Table.Columns.Contains("Tags") Then
                            theRow(ind) = theDataRow("Tags").ToString
                        End If

                    Case "RAPPEL", "REMINDER", LanguageMgnt.GetOptimizedLabel("Reminder")
                        If theDataRow.Table.Columns.Contains("Reminder") Then
                            ' The flag is shown as one of two localized messages; a DBNull value
                            ' makes CBool throw, so the row ends in the Catch with False.
                            theRow(ind) = If(CBool(theDataRow("Reminder")), LanguageMgnt.GetMessage(70), LanguageMgnt.GetMessage(71))
                        End If

                    Case "CATÉGORIE", NetCATEGORY, LanguageMgnt.GetOptimizedLabel("Category")
                        If theDataRow.Table.Columns.Contains("Category") Then
                            theRow(ind) = theDataRow("Category").ToString
                        End If

                    Case "CRÉÉ", "CRÉÉ LE", "CREATED", LanguageMgnt.GetOptimizedLabel("created")
                        If theDataRow.Table.Columns.Contains("created") Then
                            ' Dates are written as yyyy-MM-dd, dropping the time part; text that
                            ' doesn't parse as a date leaves the space.
                            If IsDate(theDataRow("created").ToString) Then
                                theRow(ind) = Format(CDate(theDataRow("created")), "yyyy-MM-dd")
                            End If
                        End If

                    Case "MODIFIÉ", "CHANGED", LanguageMgnt.GetOptimizedLabel("changed")
                        If theDataRow.Table.Columns.Contains("changed") Then
                            If IsDate(theDataRow("changed").ToString) Then
                                theRow(ind) = Format(CDate(theDataRow("changed")), "yyyy-MM-dd")
                            End If
                        End If

                    ' The upper-cased header is compared with "ID" and "HASH", so these columns
                    ' are matched in any case.
                    Case "id".ToUpper
                        If theDataRow.Table.Columns.Contains("id") Then
                            theRow(ind) = theDataRow("id").ToString
                        End If

                    Case "hash".ToUpper
                        theRow(ind) = theDataRow("hash").ToString

                    Case Else
                        ' Any other header is treated as a custom field. If the Customs table has
                        ' a column named like the upper-case header, the value comes from the
                        ' child rows of the "customID" relation. With several child rows the last
                        ' non-null value wins; with none the space stays.
                        If srcData.Tables.Contains("Customs") Then
                            If srcData.Tables("Customs").Columns.Contains(oColumn.HeaderText.ToUpper) Then
                                For Each customRow As DataRow In theDataRow.GetChildRows("customID")
                                    If Not IsDBNull(customRow(oColumn.HeaderText.ToUpper)) Then theRow(ind) = customRow(oColumn.HeaderText.ToUpper).ToString
                                Next
                            End If
                        End If

                End Select

                ind += 1
            Next

            result = True

        Catch ex As Exception
            ' Reports the column index reached, then returns False.
            ErrorListMgnt.AddError("AddressBook- setting Company table row content operation failed: " & ind & "|" & ex.Message, , , True)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' show all companies
    ''' </summary>
    Public Function SetCompanyGridView(ByRef theGrid As DataGridView,
                                            theCategories As List(Of String),
                                            theTables As DataSet,
                                            Optional addPrivate As Boolean = True,
                                            Optional idCompany As String = Nothing) As Boolean
        ' iStep records how far the fill got and is reported as ERR-#n, so a logged failure shows
        ' the stage.
        Dim result As Boolean = False

        Dim iStep As Integer = 0

        Try
            ' The same title is reused for the percentage updates in the loop.
            Dim busyTitle As String = LanguageMgnt.GetClassLabel(XmlAddressBook, 9) & " " & LanguageMgnt.GetClassTitle("Company") & " "

            BusyMgnt.Busy(busyTitle & "...")

            'optimiser le texte pour ne pas avoir à le stocker à chaque
            LanguageMgnt.SetOptimizedLabel("GroupName", LanguageMgnt.GetClassLabel(XmlAddressBook, 26).ToUpper)
            ' The keys registered here are the ones the Select Case blocks look up. They must be
            ' set before rows are filled, or localized headers fall through to the custom-field
            ' branch.
            LanguageMgnt.SetOptimizedLabel("CompanyName", LanguageMgnt.GetClassLabel(XmlAddressBook, 27).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Web", LanguageMgnt.GetClassLabel(XmlAddressBook, 28).ToUpper)
            iStep = 10

            LanguageMgnt.SetOptimizedLabel("Email", LanguageMgnt.GetClassLabel(XmlAddressBook, 23).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Phone", LanguageMgnt.GetClassLabel(XmlAddressBook, 24).ToUpper)
            LanguageMgnt.SetOptimizedLabel("City", LanguageMgnt.GetClassLabel(XmlAddressBook, 25).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Country", LanguageMgnt.GetClassLabel(XmlAddressBook, 29).ToUpper)
            iStep = 20

            LanguageMgnt.SetOptimizedLabel("changed", LanguageMgnt.GetClassLabel("Contact", 15).ToUpper)
            LanguageMgnt.SetOptimizedLabel("created", LanguageMgnt.GetClassLabel("Contact", 27).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Reminder", LanguageMgnt.GetClassLabel("Contact", 29).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Category", LanguageMgnt.GetClassLabel("Contact", 30).ToUpper)
            LanguageMgnt.SetOptimizedLabel("Tags", LanguageMgnt.GetClassLabel("Contact", 47).ToUpper)
            iStep = 30

            ' One buffer with a slot per grid column, refilled for each data row.
            Dim ll(theGrid.Columns.Count - 1) As String

            Dim mBackColor As String = Nothing
            Dim mIndex As Integer = -1

            Dim iRow As Integer = 0
            Dim pc As Double = 0
            Dim rowCount As Integer = 0

            ' rowCount drives the progress display; with zero rows no percentage is shown.
            If theTables.Tables("Companies").Rows IsNot Nothing Then rowCount = theTables.Tables("Companies").Rows.Count

            iStep = 40
            For Each ttc As DataRow In theTables.Tables("Companies").Rows
                If rowCount > 0 Then
                    iRow += 1
                    ' Counts every row examined, including ones filtered out later; e.g. row 3 of
                    ' 8 gives 37.5, shown as 38%.
                    pc = Math.Round((iRow / rowCount) * 100, 0)
                    BusyMgnt.Busy(busyTitle & pc & "%")
                End If

                iStep = 45
                If theCategories IsNot Nothing Then
                    If theCategories.Count > 0 Then
                        iStep = 46
                        ' A row is kept only when ListContainsList accepts the selected categories
                        ' against the row's parsed "Categories" list; a Nothing or empty filter
                        ' keeps every company.
                        If Not ListMgnt.ListContainsList(theCategories, ListMgnt.StringToList(ttc("Categories").ToString)) Then
                            Continue For
                        End If
                    End If
                End If

                iStep = 47
                ' Personal companies are skipped only when addPrivate is False.
                If CBool(ttc("Personal")) Then
                    If Not addPrivate Then
                        Continue For
                    End If
                End If

                iStep = 49
                ' The colour is computed before the content and applied only once the row is
                ' added.
                mBackColor = GetDefaultBackColor(ttc, Nothing)

                iStep = 60
                ' If building the content fails, the row is left out and the loop moves on.
                If SetCompanyTableRowContent(ttc, ll, theGrid.Columns, theTables) Then
                    iStep = 80
                    mIndex = GridViewMgnt.AddRow(theGrid, ll)
                    ' A negative index means the add failed; it is logged with the progress
                    ' counter and no colour is applied.
                    If mIndex < 0 Then
                        LogEventManagement.WriteTheLog("AddressBook- Unable to add Company row: " & iRow)
                        Continue For
                    End If

                    iStep = 83
                    If Len(mBackColor) > 0 Then theGrid.Rows(mIndex).DefaultCellStyle.BackColor = Drawing.Color.FromArgb(mBackColor)
                End If
            Next

            ' After the fill, the company with this id is selected, and the grid scrolls to it
            ' only if it isn't already visible; other selections are left as they are.
            If Len(idCompany) > 0 Then
                For Each oRow As DataGridViewRow In theGrid.Rows
                    If oRow.Cells("id").Value.ToString = idCompany Then
                        oRow.Selected = True
                        If oRow.Displayed Then
                            Exit For
                        Else
                            theGrid.FirstDisplayedScrollingRowIndex = oRow.Index
                            Exit For
                        End If
                    End If
                Next
            End If

            result = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBook- setting Company GridView operation failed: ERR-#" & iStep & "|" & ex.Message, , , True)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' update Invoice row in GridView
    ''' </summary>
    Public Function UpdateInvoiceGridRow(ByRef theGrid As DataGridView,
                                         ByRef theRow As DataGridViewRow,
                                         theTables As DataSet,
                                         idInvoice As String,
                                         Optional addPrivate As Boolean = True
                                         ) As Boolean
        ' Rewrites one existing grid row in place instead of rebuilding the grid. theRow is ByRef,
        ' so when it comes in as Nothing the row found by GetGridRowInvoice is handed back to the
        ' caller.
        Dim result As Boolean = False

        Try
            If theGrid Is Nothing Then Exit Try
            If theTables Is Nothing Then Exit Try
            If Len(idInvoice) <= 0 Then Exit Try

            If theRow Is Nothing Then
                theRow = GetGridRowInvoice(theGrid, idInvoice)
                If theRow Is Nothing Then Exit Try
            End If

            ' display information
            BusyMgnt.Busy(LanguageMgnt.GetClassLabel(XmlAddressBook, 9) & " " & LanguageMgnt.GetClassTitle("Invoice") & " ...")

            Dim ll(theGrid.Columns.Count - 1) As String

            Dim mBackColor As String = Nothing
            Dim mIndex As Integer = -1

            ' Linear search of the Invoices table for the matching id; the first match ends the
            ' method.
            For Each ttc As DataRow In theTables.Tables("Invoices").Rows
                If ttc("id").ToString = idInvoice Then
                    ' Non-personal invoices always pass; personal ones pass only when addPrivate
                    ' is True. Otherwise the loop finishes and the result stays False.
                    If Not CBool(ttc("Personal")) Or (CBool(ttc("Personal")) AndAlso addPrivate) Then
                        mBackColor = GetDefaultBackColor(ttc, theRow)

                        ' If building the content fails, the loop is left without changing the
                        ' row.
                        If Not SetInvoiceTableRowContent(ttc, ll, theGrid.Columns, theTables) Then Exit For

                        ' The cells of the existing row are overwritten, and its index is returned
                        ' for styling and selection.
                        mIndex = GridViewMgnt.ChangeRowDGV(theRow, ll)

                        If mIndex >= 0 Then
                            If Len(mBackColor) > 0 Then theGrid.Rows(mIndex).DefaultCellStyle.BackColor = Drawing.Color.FromArgb(mBackColor)

                            ' The row is selected and scrolled into view only when it still
                            ' carries the requested id after the change.
                            If theGrid.Rows(mIndex).Cells("id").Value.ToString = idInvoice Then
                                theGrid.Rows(mIndex).Selected = True
                                If Not theGrid.Rows(mIndex).Displayed Then theGrid.FirstDisplayedScrollingRowIndex = mIndex
                            End If

                            result = True
                            Exit Try
                        Else
                            ' A negative index is logged and returns False.
                            LogEventManagement.WriteTheLog("AddressBook- updating Invoice row operation failed: " & idInvoice)
                            Exit Try
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' Exceptions, such as a missing "Invoices" table or "Personal" column, are logged with
            ' the invoice id and return False.
            ErrorListMgnt.AddError("AddressBook- updating Invoice GridView operation failed: " & idInvoice & "|" & ex.Message, , , True)
        End Try

        Return result
    End Function

#End Region
End Module
