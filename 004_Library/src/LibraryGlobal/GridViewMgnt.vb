<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Library.Tests")>

Namespace LibraryGlobal

    ''' <summary>
    ''' DataGridView toolkit: columns and rows, style, kept sort, search (dialog, quick and type-ahead), CSV export and import,
    ''' printing, conversions with lists, collections and tables, and the grid dialogs.
    ''' </summary>
    Public Module GridViewMgnt

        ''' <summary>Separator of the cells of a row kept as one text (collections, DialogDGV result).</summary>
        Private Const cCellTag As String = "]|["

        ''' <summary>Text typed so far by the type-ahead search, its grid and the time of the last key.</summary>
        Private typedText As String = ""
        Private typedGrid As DataGridView = Nothing
        Private typedTime As Date = Date.MinValue

#Region "Cells"

        ''' <summary>Text of a cell value (empty for Nothing and DBNull).</summary>
        Private Function CellText(theValue As Object) As String
            If theValue Is Nothing OrElse IsDBNull(theValue) Then Return ""
            Return theValue.ToString
        End Function

        ''' <summary>Visible columns in the order shown.</summary>
        Private Function VisibleColumns(theGrid As DataGridView) As List(Of DataGridViewColumn)
            Return theGrid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        End Function

        ''' <summary>Brings a row into view when the grid is shown.</summary>
        Private Sub ShowRow(theGrid As DataGridView, rowIndex As Integer)
            If theGrid.IsHandleCreated AndAlso theGrid.Rows(rowIndex).Visible AndAlso Not theGrid.Rows(rowIndex).Displayed Then
                theGrid.FirstDisplayedScrollingRowIndex = rowIndex
            End If
        End Sub

        ''' <summary>True when a text matches the searched value (whole text or part of it).</summary>
        Private Function TextMatches(theText As String, theValue As String, wholeText As Boolean, matchCase As Boolean) As Boolean
            Dim theComparison As StringComparison = If(matchCase, StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
            If wholeText Then Return String.Equals(theText.Trim, theValue.Trim, theComparison)
            Return theText.IndexOf(theValue, theComparison) >= 0
        End Function

#End Region

#Region "Columns and rows"

        ''' <summary>Adds a text column named theName (the header is theHeader, or the name); returns nothing.</summary>
        ''' <param name="isHidden">Column kept for the program only (id, hash...).</param>
        Public Sub AddColumn(theGrid As DataGridView, theName As String, Optional theHeader As String = Nothing, Optional isHidden As Boolean = False,
                             Optional isReadOnly As Boolean = False, Optional theAlignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft,
                             Optional autoSize As Boolean = False)
            Try
                If theGrid Is Nothing OrElse theName Is Nothing Then Exit Sub
                Dim theColumn As New DataGridViewTextBoxColumn With {.Name = theName, .HeaderText = If(Len(theHeader) > 0, theHeader, theName),
                                                                     .Visible = Not isHidden, .ReadOnly = isReadOnly, .SortMode = DataGridViewColumnSortMode.Automatic}
                theColumn.DefaultCellStyle.Alignment = theAlignment
                If autoSize Then theColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                theGrid.Columns.Add(theColumn)
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- adding column operation failed: " & theName & "|" & ex.Message)
            End Try
        End Sub

        ''' <summary>Adds a row of values; returns its index, -1 on failure.</summary>
        ''' <param name="selectIt">Selects the new row alone and brings it into view.</param>
        Public Function AddRow(theGrid As DataGridView, theValues As String(), Optional selectIt As Boolean = False) As Integer
            Try
                If theGrid Is Nothing OrElse theValues Is Nothing Then Return -1
                ' The cells get their values before the row joins the grid, so a selection handler
                ' that runs on the first row (Mono) reads them.
                Dim theRow As DataGridViewRow = CType(theGrid.RowTemplate.Clone(), DataGridViewRow)
                theRow.CreateCells(theGrid, theValues.Take(theGrid.ColumnCount).Cast(Of Object).ToArray)
                Dim theIndex As Integer = theGrid.Rows.Add(theRow)
                If selectIt Then SelectOnly(theGrid, theIndex)
                Return theIndex
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- adding row operation failed: " & theGrid.Name & "|" & ex.Message)
            End Try
            Return -1
        End Function

        ''' <summary>Selects one row alone and brings it into view.</summary>
        Private Sub SelectOnly(theGrid As DataGridView, theIndex As Integer)
            theGrid.ClearSelection()
            theGrid.Rows(theIndex).Selected = True
            ShowRow(theGrid, theIndex)
        End Sub

        ''' <summary>Adds a row of values whose background is the colour named theColor (e.g. "LightGreen"; Nothing keeps the default).</summary>
        Public Sub AddRowColor(theGrid As DataGridView, theValues As String(), theColor As String, selectIt As Boolean)
            Dim theIndex As Integer = AddRow(theGrid, theValues, selectIt)
            If theIndex >= 0 AndAlso Len(theColor) > 0 Then
                Dim theBack As Color = Color.FromName(theColor)
                If theBack.IsKnownColor Then theGrid.Rows(theIndex).DefaultCellStyle.BackColor = theBack
            End If
        End Sub

        ''' <summary>Adds a row object (e.g. from CloneRow); returns its index, -1 on failure.</summary>
        Public Function AddRowDGV(theGrid As DataGridView, theRow As DataGridViewRow, selectIt As Boolean) As Integer
            Try
                If theGrid Is Nothing OrElse theRow Is Nothing Then Return -1
                Dim theIndex As Integer = theGrid.Rows.Add(theRow)
                If selectIt Then SelectOnly(theGrid, theIndex)
                Return theIndex
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- adding row object operation failed.|" & ex.Message)
            End Try
            Return -1
        End Function

        ''' <summary>Copy of a row with its cell values, not yet in a grid.</summary>
        Public Function CloneRow(theRow As DataGridViewRow) As DataGridViewRow
            If theRow Is Nothing Then Return Nothing
            Dim theCopy As DataGridViewRow = CType(theRow.Clone(), DataGridViewRow)
            For i As Integer = 0 To theRow.Cells.Count - 1
                theCopy.Cells(i).Value = theRow.Cells(i).Value
            Next
            Return theCopy
        End Function

        ''' <summary>Writes the cells of a row; returns its index, -1 on failure.</summary>
        Public Function ChangeRowDGV(theRow As DataGridViewRow, ByRef theCells As String(), Optional theOwner As Object = Nothing) As Integer
            Try
                If theRow Is Nothing OrElse theCells Is Nothing Then Return -1
                theRow.SetValues(theCells.Take(theRow.Cells.Count).Cast(Of Object).ToArray)
                Return theRow.Index
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- changing row operation failed.|" & ex.Message)
            End Try
            Return -1
        End Function

        ''' <summary>True when a column has theName as name or header text (case ignored).</summary>
        Public Function ExistInHeaders(theName As String, theGrid As DataGridView) As Boolean
            If theGrid Is Nothing OrElse Len(theName) <= 0 Then Return False
            Return theGrid.Columns.Cast(Of DataGridViewColumn).Any(Function(c) String.Equals(c.Name, theName, StringComparison.OrdinalIgnoreCase) OrElse
                                                                               String.Equals(c.HeaderText, theName, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Default look of a grid: alternate rows shaded.</summary>
        Public Sub SetGridViewStyle(theGrid As DataGridView)
            SetGridViewStyle(theGrid, SystemColors.Window, Color.FromArgb(240, 244, 250), SystemColors.AppWorkspace, SystemColors.WindowText)
        End Sub

        ''' <summary>Look of a grid: colour of the rows, of the alternate rows, of the background and of the text (an empty colour is left as it is).</summary>
        Public Sub SetGridViewStyle(theGrid As DataGridView, rowColor As Color, alternateColor As Color, backColor As Color, textColor As Color)
            If theGrid Is Nothing Then Exit Sub
            If Not rowColor.IsEmpty Then theGrid.RowsDefaultCellStyle.BackColor = rowColor
            If Not alternateColor.IsEmpty Then theGrid.AlternatingRowsDefaultCellStyle.BackColor = alternateColor
            If Not backColor.IsEmpty Then theGrid.BackgroundColor = backColor
            If Not textColor.IsEmpty Then theGrid.DefaultCellStyle.ForeColor = textColor
            theGrid.EnableHeadersVisualStyles = False
            theGrid.ColumnHeadersDefaultCellStyle.Font = New Font(theGrid.Font, FontStyle.Bold)
        End Sub

        ''' <summary>
        ''' Handles a data error of a grid instead of its own error window: a value missing from a combo column joins its items,
        ''' any other error is listed.
        ''' </summary>
        Public Sub DataErrorDGV(theGrid As DataGridView, e As DataGridViewDataErrorEventArgs)
            If e Is Nothing Then Exit Sub
            e.ThrowException = False
            Try
                If theGrid Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
                Dim theColumn As DataGridViewComboBoxColumn = TryCast(theGrid.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
                Dim theValue As Object = theGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                If theColumn IsNot Nothing AndAlso theColumn.DataSource Is Nothing AndAlso Len(CellText(theValue)) > 0 Then
                    CheckTypeValue(theColumn, CellText(theValue))
                Else
                    ErrorListMgnt.AddError("GridViewMgnt- grid data error: " & theGrid.Name & " (" & e.RowIndex & "," & e.ColumnIndex & ")|" &
                                           If(e.Exception Is Nothing, e.Context.ToString, e.Exception.Message))
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- handling grid data error operation failed.|" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Value of a combo column for theValue: the item equal to it (case ignored), the value itself added to the items when
        ''' missing, the first item when empty. Other columns return the value unchanged.
        ''' </summary>
        Public Function CheckTypeValue(theColumn As DataGridViewColumn, theValue As String) As String
            Dim theCombo As DataGridViewComboBoxColumn = TryCast(theColumn, DataGridViewComboBoxColumn)
            If theCombo Is Nothing OrElse theCombo.DataSource IsNot Nothing Then Return theValue
            For Each theItem As Object In theCombo.Items
                If String.Equals(CellText(theItem), If(theValue, ""), StringComparison.CurrentCultureIgnoreCase) Then Return CellText(theItem)
            Next
            If Len(theValue) <= 0 Then Return If(theCombo.Items.Count > 0, CellText(theCombo.Items(0)), theValue)
            theCombo.Items.Add(theValue)
            Return theValue
        End Function

        ''' <summary>Items of a combo column as a collection of texts.</summary>
        Public Function GetCollFromDGVcombo(theColumn As DataGridViewComboBoxColumn) As Collection
            Dim theList As New Collection
            If theColumn IsNot Nothing Then
                For Each theItem As Object In theColumn.Items
                    theList.Add(CellText(theItem))
                Next
            End If
            Return theList
        End Function

        ''' <summary>Unselects every row and cell of a grid.</summary>
        Public Sub UnselectedRowsToFalse(theGrid As DataGridView, Optional traceActivity As Boolean = False)
            If theGrid IsNot Nothing Then theGrid.ClearSelection()
        End Sub

        ''' <summary>
        ''' Enables the tool buttons (or controls) of a collection when the grid holds a value, disables them otherwise; True when it holds one.
        ''' </summary>
        Public Function EnableToolButtonFromGrid(theGrid As DataGridView, theButtons As Collection) As Boolean
            Dim hasContent As Boolean = False
            Try
                If theGrid Is Nothing OrElse theButtons Is Nothing Then Return False
                hasContent = theGrid.Rows.Cast(Of DataGridViewRow).Any(Function(r) Not r.IsNewRow AndAlso r.Cells.Cast(Of DataGridViewCell).Any(Function(c) c.Value IsNot Nothing))
                For Each theButton As Object In theButtons
                    If TypeOf theButton Is ToolStripItem Then CType(theButton, ToolStripItem).Enabled = hasContent
                    If TypeOf theButton Is Control Then CType(theButton, Control).Enabled = hasContent
                Next
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- enabling buttons from grid operation failed: " & hasContent & "|" & ex.Message)
            End Try
            Return hasContent
        End Function

        ''' <summary>
        ''' Text of the selected rows, e.g. for a confirmation: cells joined by theSeparator, one row a line.
        ''' </summary>
        ''' <param name="withHeader">Starts with a line of the column headers.</param>
        ''' <param name="withHidden">Includes the hidden columns.</param>
        ''' <param name="lineByRow">One line a row; otherwise rows follow each other on one line.</param>
        ''' <param name="maxRows">Most rows given (-1: all).</param>
        Public Function GetSelectedRowsContent(theGrid As DataGridView, Optional withHeader As Boolean = False, Optional withHidden As Boolean = False,
                                               Optional theSeparator As String = " ", Optional lineByRow As Boolean = True, Optional maxRows As Integer = -1) As String
            Try
                If theGrid Is Nothing Then Return ""
                Dim theColumns As List(Of DataGridViewColumn) = theGrid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) withHidden OrElse c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
                Dim theLines As New List(Of String)
                If withHeader Then theLines.Add(String.Join(theSeparator, theColumns.Select(Function(c) c.HeaderText)))
                Dim theRows As IEnumerable(Of DataGridViewRow) = theGrid.SelectedRows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).OrderBy(Function(r) r.Index)
                If maxRows >= 0 Then theRows = theRows.Take(maxRows)
                For Each theRow As DataGridViewRow In theRows
                    theLines.Add(String.Join(theSeparator, theColumns.Select(Function(c) CellText(theRow.Cells(c.Index).Value)).Where(Function(t) Len(t) > 0)))
                Next
                Return String.Join(If(lineByRow, Environment.NewLine, theSeparator), theLines)
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- getting selected rows content operation failed.|" & ex.Message)
            End Try
            Return ""
        End Function

        ''' <summary>Cell texts of the first selected row (SelectedRows(0)), Nothing when none is selected.</summary>
        Public Function GetFirstSelectedRowToTable(theGrid As DataGridView) As String()
            If theGrid Is Nothing OrElse theGrid.SelectedRows.Count <= 0 Then Return Nothing
            Return theGrid.SelectedRows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) CellText(c.Value)).ToArray
        End Function

#End Region

#Region "Lists, collections and tables"

        ''' <summary>Fills a two-column grid with the names and values of a dictionary.</summary>
        Public Sub SetGridFromList(theGrid As DataGridView, theList As Dictionary(Of String, String), Optional clearIt As Boolean = False)
            Try
                If theGrid Is Nothing Then Exit Sub
                If clearIt Then theGrid.Rows.Clear()
                If theList Is Nothing OrElse theGrid.ColumnCount < 2 Then Exit Sub
                For Each theItem As KeyValuePair(Of String, String) In theList
                    theGrid.Rows.Add(theItem.Key, theItem.Value)
                Next
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- setting grid from list operation failed.|" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Fills a dictionary (made when Nothing) with the first two columns of a grid, rows without a name skipped; True when it holds an entry.
        ''' </summary>
        Public Function SetListFromTwoCols(theGrid As DataGridView, ByRef theList As Dictionary(Of String, String)) As Boolean
            Try
                If theGrid Is Nothing OrElse theGrid.ColumnCount < 2 Then Return False
                If theList Is Nothing Then theList = New Dictionary(Of String, String)
                theList.Clear()
                For Each theRow As DataGridViewRow In theGrid.Rows
                    If theRow.IsNewRow Then Continue For
                    Dim theName As String = CellText(theRow.Cells(0).Value).Trim
                    If Len(theName) > 0 Then theList(theName) = CellText(theRow.Cells(1).Value)
                Next
                Return theList.Count > 0
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- setting list from grid operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>Adds a row for each item of a collection, whose text holds the cells joined by "]|[" (as DGVtoCollection makes them).</summary>
        Public Sub CollectionToDGV(theGrid As DataGridView, theList As Collection, clearIt As Boolean)
            Try
                If theGrid Is Nothing Then Exit Sub
                If clearIt Then theGrid.Rows.Clear()
                If theList Is Nothing Then Exit Sub
                For Each theItem As Object In theList
                    AddRow(theGrid, Split(CellText(theItem), cCellTag))
                Next
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- setting grid from collection operation failed.|" & ex.Message)
            End Try
        End Sub

        ''' <summary>Adds to a collection one text a row of the grid, its cells joined by "]|["; True when done.</summary>
        Public Function DGVtoCollection(theList As Collection, theGrid As DataGridView) As Boolean
            Try
                If theList Is Nothing OrElse theGrid Is Nothing Then Return False
                For Each theRow As DataGridViewRow In theGrid.Rows
                    If Not theRow.IsNewRow Then theList.Add(String.Join(cCellTag, theRow.Cells.Cast(Of DataGridViewCell).Select(Function(c) CellText(c.Value))))
                Next
                Return True
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- setting collection from grid operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Replaces the rows of a grid with those of a table: each grid column takes the table column of its name, or else the one of its position.
        ''' False when there is no table.
        ''' </summary>
        Public Function SetGridViewFromTable(theGrid As DataGridView, theTable As DataTable) As Boolean
            Try
                If theGrid Is Nothing OrElse theTable Is Nothing Then Return False
                theGrid.Rows.Clear()
                For Each theDataRow As DataRow In theTable.Rows
                    If theDataRow.RowState = DataRowState.Deleted Then Continue For
                    Dim theValues(theGrid.ColumnCount - 1) As Object
                    For Each theColumn As DataGridViewColumn In theGrid.Columns
                        Dim theIndex As Integer = theTable.Columns.IndexOf(theColumn.Name)
                        If theIndex < 0 AndAlso theColumn.Index < theTable.Columns.Count Then theIndex = theColumn.Index
                        If theIndex >= 0 AndAlso Not IsDBNull(theDataRow(theIndex)) Then theValues(theColumn.Index) = theDataRow(theIndex)
                    Next
                    theGrid.Rows.Add(theValues)
                Next
                Return True
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- setting grid from table operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Writes the rows of a grid to a table (made when Nothing) whose columns follow those of the grid, by name, in the grid's order.
        ''' </summary>
        ''' <param name="appendRows">Adds the rows to those of the table instead of replacing them.</param>
        Public Function SetTableFromGridView(ByRef theTable As DataTable, theGrid As DataGridView, appendRows As Boolean) As Boolean
            Try
                If theGrid Is Nothing Then Return False
                If theTable Is Nothing Then theTable = New DataTable(theGrid.Name)
                Dim theNames As New List(Of String)
                For Each theColumn As DataGridViewColumn In theGrid.Columns
                    Dim theName As String = If(Len(theColumn.Name) > 0, theColumn.Name, If(Len(theColumn.HeaderText) > 0, theColumn.HeaderText, "Column" & (theColumn.Index + 1)))
                    If Not theTable.Columns.Contains(theName) Then theTable.Columns.Add(theName, If(theColumn.ValueType Is Nothing OrElse theColumn.ValueType Is GetType(Object), GetType(String), theColumn.ValueType))
                    theNames.Add(theName)
                Next
                If Not appendRows Then theTable.Rows.Clear()
                For Each theRow As DataGridViewRow In theGrid.Rows
                    If theRow.IsNewRow Then Continue For
                    Dim theDataRow As DataRow = theTable.NewRow
                    For i As Integer = 0 To theNames.Count - 1
                        Dim theValue As Object = theRow.Cells(i).Value
                        If theValue Is Nothing OrElse (TypeOf theValue Is String AndAlso Len(theValue) = 0 AndAlso theTable.Columns(theNames(i)).DataType IsNot GetType(String)) Then
                            theDataRow(theNames(i)) = DBNull.Value
                        Else
                            theDataRow(theNames(i)) = theValue
                        End If
                    Next
                    theTable.Rows.Add(theDataRow)
                Next
                Return True
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- setting table from grid operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

#End Region

#Region "Sort kept in the preferences"

        ''' <summary>Preferences section of the sort of a grid: theSection, else the name of its window.</summary>
        Private Function SortSection(theGrid As DataGridView, theSection As String) As String
            If Len(theSection) > 0 Then Return theSection
            Dim theForm As Form = theGrid.FindForm()
            Return If(theForm IsNot Nothing AndAlso Len(theForm.Name) > 0, theForm.Name, "Global")
        End Function

        ''' <summary>
        ''' Keeps in the preferences the sort of a grid after a click on the header of column columnIndex: its name and direction.
        ''' </summary>
        Public Sub SaveSortConfDGV(theGrid As DataGridView, columnIndex As Integer, Optional theSection As String = Nothing)
            Try
                If theGrid Is Nothing OrElse columnIndex < 0 OrElse columnIndex >= theGrid.ColumnCount Then Exit Sub
                Dim theColumn As DataGridViewColumn = theGrid.Columns(columnIndex)
                If theColumn.SortMode = DataGridViewColumnSortMode.NotSortable Then Exit Sub
                Dim theOrder As SortOrder = If(theGrid.SortedColumn Is theColumn AndAlso theGrid.SortOrder <> SortOrder.None, theGrid.SortOrder, SortOrder.Ascending)
                PreferencesMgnt.SetPreferences(theGrid.Name & "Sort", theColumn.Name & cCellTag & theOrder.ToString, SortSection(theGrid, theSection))
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- saving grid sort operation failed: " & theGrid.Name & "|" & ex.Message)
            End Try
        End Sub

        ''' <summary>Sorts a grid as kept in the preferences by SaveSortConfDGV (nothing kept: left as it is).</summary>
        Public Sub ReadSortConfDGV(theGrid As DataGridView, Optional theSection As String = Nothing, Optional traceActivity As Boolean = False)
            Try
                If theGrid Is Nothing OrElse theGrid.ColumnCount <= 0 Then Exit Sub
                Dim theParts() As String = Split(CellText(PreferencesMgnt.GetPreferences(theGrid.Name & "Sort", Nothing, SortSection(theGrid, theSection))), cCellTag)
                If theParts.Length < 2 OrElse Not theGrid.Columns.Contains(theParts(0)) Then Exit Sub
                Dim theColumn As DataGridViewColumn = theGrid.Columns(theParts(0))
                If theColumn.SortMode = DataGridViewColumnSortMode.NotSortable Then Exit Sub
                theGrid.Sort(theColumn, If(theParts(1) = SortOrder.Descending.ToString, ComponentModel.ListSortDirection.Descending, ComponentModel.ListSortDirection.Ascending))
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- reading grid sort operation failed: " & theGrid.Name & "|" & ex.Message)
            End Try
        End Sub

#End Region

#Region "Search"

        ''' <summary>
        ''' Selects the rows (shown) holding theValue in column columnIndex (below 0: any shown column), the others unselected,
        ''' and brings the first into view; returns the number of rows selected.
        ''' </summary>
        Private Function SelectMatchingRows(theGrid As DataGridView, theValue As String, columnIndex As Integer, wholeText As Boolean, matchCase As Boolean) As Integer
            theGrid.ClearSelection()
            If Len(theValue) <= 0 Then Return 0
            Dim theColumns As List(Of DataGridViewColumn) = If(columnIndex >= 0, New List(Of DataGridViewColumn) From {theGrid.Columns(columnIndex)}, VisibleColumns(theGrid))
            Dim theCount As Integer = 0
            For Each theRow As DataGridViewRow In theGrid.Rows
                If theRow.IsNewRow OrElse Not theRow.Visible Then Continue For
                If theColumns.Any(Function(c) TextMatches(CellText(theRow.Cells(c.Index).Value), theValue, wholeText, matchCase)) Then
                    theRow.Selected = True
                    If theCount = 0 Then ShowRow(theGrid, theRow.Index)
                    theCount += 1
                End If
            Next
            Return theCount
        End Function

        ''' <summary>
        ''' Asks a value (the last one searched offered) and selects the rows holding it in a shown column; True when a row was found.
        ''' </summary>
        ''' <param name="wholeText">The whole cell must equal the value, otherwise holding it is enough.</param>
        ''' <param name="ignoreCase">Upper and lower case are the same.</param>
        Public Function SearchInTable(theGrid As DataGridView, Optional wholeText As Boolean = False, Optional ignoreCase As Boolean = True,
                                      Optional theOwner As Object = Nothing, Optional traceActivity As Boolean = False) As Boolean
            Try
                If theGrid Is Nothing Then Return False
                Dim isDone As Boolean = False
                Dim theValue As String = DialogMgnt.DialogText(DialogMgnt.GuiLabel(11, "Search"), Nothing, DialogMgnt.SearchValueStored, False, Nothing, False, False, isDone)
                If Not isDone OrElse Len(theValue) <= 0 Then Return False
                DialogMgnt.SearchValueStored = theValue
                Return SelectMatchingRows(theGrid, theValue, -1, wholeText, Not ignoreCase) > 0
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- searching in grid operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Search window of a grid: the value (theValue offered), the column (or all), whole text and case; selects the rows found
        ''' and tells when there is none.
        ''' </summary>
        Public Sub DialogSearchDGV(theGrid As DataGridView, theValue As String, theOwner As Object, wholeText As Boolean, traceActivity As Boolean)
            Try
                If theGrid Is Nothing Then Exit Sub
                Using theWindow As New DialogMgnt.DialogWindow(Nothing, DialogMgnt.GuiLabel(11, "Search"))
                    Dim theText As New TextBox With {.Name = "TextValue", .Width = 360, .Text = theValue}
                    Dim theColumns As New ComboBox With {.Name = "ComboColumn", .Width = 360, .DropDownStyle = ComboBoxStyle.DropDownList}
                    theColumns.Items.Add(DialogMgnt.GuiLabel(16, "(All the columns)"))
                    Dim theShown As List(Of DataGridViewColumn) = VisibleColumns(theGrid)
                    theColumns.Items.AddRange(theShown.Select(Function(c) CObj(c.HeaderText)).ToArray)
                    theColumns.SelectedIndex = 0
                    Dim theWhole As New CheckBox With {.Name = "CheckWholeText", .AutoSize = True, .Text = DialogMgnt.GuiLabel(17, "Whole value"), .Checked = wholeText}
                    Dim theCase As New CheckBox With {.Name = "CheckMatchCase", .AutoSize = True, .Text = DialogMgnt.GuiLabel(18, "Match case")}
                    theWindow.AddRow(theText)
                    theWindow.AddRow(theColumns)
                    theWindow.AddRow(theWhole)
                    theWindow.AddRow(theCase)
                    Dim theOk As Button = theWindow.AddOkCancel()
                    theOk.Enabled = Len(theText.Text) > 0
                    AddHandler theText.TextChanged, Sub() theOk.Enabled = Len(theText.Text) > 0
                    If theWindow.Ask() <> DialogResult.OK Then Exit Sub
                    DialogMgnt.SearchValueStored = theText.Text
                    Dim theColumn As Integer = If(theColumns.SelectedIndex > 0, theShown(theColumns.SelectedIndex - 1).Index, -1)
                    If SelectMatchingRows(theGrid, theText.Text, theColumn, theWhole.Checked, theCase.Checked) <= 0 Then
                        DialogMgnt.DialogMessage(DialogMgnt.GuiLabel(19, "No row found."))
                    End If
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- search dialog of grid operation failed.|" & ex.Message)
            End Try
        End Sub

        ''' <summary>Index of the first row holding theValue in column columnIndex, -1 when none.</summary>
        ''' <param name="onlyVisible">Skips the hidden rows.</param>
        ''' <param name="exceptRow">Index of a row to skip (-1: none), e.g. the row whose value is looked for elsewhere.</param>
        Public Function SearchRowFromColumn(theValue As String, columnIndex As Integer, theGrid As DataGridView, Optional wholeText As Boolean = True,
                                            Optional matchCase As Boolean = True, Optional onlyVisible As Boolean = True, Optional exceptRow As Integer = -1) As Integer
            If theGrid Is Nothing OrElse theValue Is Nothing OrElse columnIndex < 0 OrElse columnIndex >= theGrid.ColumnCount Then Return -1
            For Each theRow As DataGridViewRow In theGrid.Rows
                If theRow.IsNewRow OrElse theRow.Index = exceptRow OrElse (onlyVisible AndAlso Not theRow.Visible) Then Continue For
                If TextMatches(CellText(theRow.Cells(columnIndex).Value), theValue, wholeText, matchCase) Then Return theRow.Index
            Next
            Return -1
        End Function

        ''' <summary>Index of the row whose column columnName equals theValue, -1 when none.</summary>
        Public Function DGVcellSearch(theValue As String, theGrid As DataGridView, columnName As String) As Integer
            If theGrid Is Nothing OrElse Not theGrid.Columns.Contains(columnName) Then Return -1
            Return SearchRowFromColumn(theValue, theGrid.Columns(columnName).Index, theGrid, True, True, False)
        End Function

        ''' <summary>
        ''' Type-ahead search: letters and digits typed in a grid (within a second of each other) select the first row whose sorted
        ''' column, or else current column, starts with them.
        ''' </summary>
        Public Sub DGVkeyUpSearch(theGrid As DataGridView, e As KeyEventArgs)
            Try
                If theGrid Is Nothing OrElse e Is Nothing OrElse e.Control OrElse e.Alt Then Exit Sub
                Dim theChar As String
                Select Case e.KeyCode
                    Case Keys.A To Keys.Z : theChar = ChrW(CInt(e.KeyCode)).ToString
                    Case Keys.D0 To Keys.D9 : theChar = ChrW(CInt(e.KeyCode)).ToString
                    Case Keys.NumPad0 To Keys.NumPad9 : theChar = CStr(CInt(e.KeyCode) - CInt(Keys.NumPad0))
                    Case Keys.Space : theChar = " "
                    Case Keys.Escape
                        typedText = ""
                        Exit Sub
                    Case Else : Exit Sub
                End Select
                If theGrid IsNot typedGrid OrElse Now.Subtract(typedTime).TotalMilliseconds > 1000 Then typedText = ""
                typedGrid = theGrid
                typedTime = Now
                typedText &= theChar
                Dim theColumn As DataGridViewColumn = If(theGrid.SortedColumn, If(theGrid.CurrentCell IsNot Nothing, theGrid.Columns(theGrid.CurrentCell.ColumnIndex), VisibleColumns(theGrid).FirstOrDefault))
                If theColumn Is Nothing Then Exit Sub
                For Each theRow As DataGridViewRow In theGrid.Rows
                    If theRow.IsNewRow OrElse Not theRow.Visible Then Continue For
                    If CellText(theRow.Cells(theColumn.Index).Value).TrimStart.StartsWith(typedText, StringComparison.CurrentCultureIgnoreCase) Then
                        If theColumn.Visible Then theGrid.CurrentCell = theRow.Cells(theColumn.Index)
                        SelectOnly(theGrid, theRow.Index)
                        Exit For
                    End If
                Next
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- type-ahead search operation failed.|" & ex.Message)
            End Try
        End Sub

#End Region

#Region "CSV export and import"

        ''' <summary>
        ''' Asks a file (theName offered) and writes the shown columns of the grid to it as CSV separated by ";", with a header line.
        ''' </summary>
        ''' <param name="splitCells">Values are written as they are, so a separator inside a value splits it into cells; otherwise such values are quoted.</param>
        Public Sub ExportGridToCSV(theGrid As DataGridView, theName As String, splitCells As Boolean, Optional traceActivity As Boolean = False)
            Try
                If theGrid Is Nothing Then Exit Sub
                Dim theFile As String = DialogMgnt.DialogFileSave("CSV (*.csv)|*.csv|" & DialogMgnt.GuiLabel(3, "All files") & " (*.*)|*.*", "csv", theName & ".csv")
                If Len(theFile) <= 0 Then Exit Sub
                WriteGridCSV(theGrid, theFile, ";", splitCells)
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- exporting grid to CSV operation failed: " & theName & "|" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Asks a CSV file (theName offered) and adds its lines to the grid, field by field in the order of the shown columns.
        ''' A first line equal to the headers is skipped. True when the file was read.
        ''' </summary>
        ''' <param name="splitCells">Cuts the lines at every separator (quotes are text); otherwise quoted values may hold separators and line breaks.</param>
        ''' <param name="hasHeader">The first line is a header line.</param>
        ''' <param name="skipEmpty">Skips the empty lines.</param>
        ''' <param name="noDouble">Skips a line equal to a row already in the grid.</param>
        Public Function ImportGridFromCSV(theGrid As DataGridView, theName As String, splitCells As Boolean, Optional theSeparator As String = ";",
                                          Optional hasHeader As Boolean = False, Optional skipEmpty As Boolean = True, Optional noDouble As Boolean = False,
                                          Optional traceActivity As Boolean = False) As Boolean
            Return ImportGrid(theGrid, theName, "CSV (*.csv;*.txt)|*.csv;*.txt", "csv", splitCells, theSeparator, hasHeader, skipEmpty, noDouble)
        End Function

        ''' <summary>Asks a file of tab separated values (theName offered) and adds its lines to the grid, as ImportGridFromCSV.</summary>
        Public Function ImportGridFromTSV(theGrid As DataGridView, theName As String, splitCells As Boolean, traceActivity As Boolean) As Boolean
            Return ImportGrid(theGrid, theName, "TSV (*.tsv;*.txt)|*.tsv;*.txt", "tsv", splitCells, vbTab, False, True, False)
        End Function

        ''' <summary>File question and reading of both imports.</summary>
        Private Function ImportGrid(theGrid As DataGridView, theName As String, theFilter As String, theExtension As String, splitCells As Boolean,
                                    theSeparator As String, hasHeader As Boolean, skipEmpty As Boolean, noDouble As Boolean) As Boolean
            Try
                If theGrid Is Nothing Then Return False
                Dim theFile As String = DialogMgnt.DialogFileOpen(theFilter & "|" & DialogMgnt.GuiLabel(3, "All files") & " (*.*)|*.*", theExtension, theName & "." & theExtension)
                If Len(theFile) <= 0 Then Return False
                ReadGridCSV(theGrid, theFile, If(Len(theSeparator) > 0, theSeparator, ";"), splitCells, hasHeader, skipEmpty, noDouble)
                Return True
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- importing grid from file operation failed: " & theName & "|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>One CSV field: as it is when splitting, quoted when it holds a separator, a quote or a line break.</summary>
        Private Function CsvField(theText As String, theSeparator As String, splitCells As Boolean) As String
            If splitCells Then Return theText.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
            If theText.Contains(theSeparator) OrElse theText.Contains("""") OrElse theText.Contains(vbCr) OrElse theText.Contains(vbLf) Then
                Return """" & theText.Replace("""", """""") & """"
            End If
            Return theText
        End Function

        ''' <summary>Writes the header and the rows of the shown columns of a grid to a CSV file (UTF-8, lines ended by CR LF).</summary>
        Friend Sub WriteGridCSV(theGrid As DataGridView, theFile As String, theSeparator As String, splitCells As Boolean)
            Dim theColumns As List(Of DataGridViewColumn) = VisibleColumns(theGrid)
            Using theWriter As New StreamWriter(theFile, False, New Text.UTF8Encoding(True)) With {.NewLine = vbCrLf}
                theWriter.WriteLine(String.Join(theSeparator, theColumns.Select(Function(c) CsvField(c.HeaderText, theSeparator, splitCells))))
                For Each theRow As DataGridViewRow In theGrid.Rows
                    If theRow.IsNewRow Then Continue For
                    theWriter.WriteLine(String.Join(theSeparator, theColumns.Select(Function(c) CsvField(CellText(theRow.Cells(c.Index).Value), theSeparator, splitCells))))
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Records of a CSV text: lines cut at every separator (splitCells), or fields that may be quoted ("" is a quote) and then hold
        ''' separators and line breaks.
        ''' </summary>
        Friend Function ReadCSVRecords(theContent As String, theSeparator As String, splitCells As Boolean) As List(Of List(Of String))
            Dim theRecords As New List(Of List(Of String))
            If splitCells Then
                For Each theLine As String In theContent.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
                    theRecords.Add(Split(theLine, theSeparator).ToList)
                Next
            Else
                Dim theRecord As New List(Of String)
                Dim theField As New Text.StringBuilder
                Dim inQuotes As Boolean = False
                Dim i As Integer = 0
                While i < theContent.Length
                    Dim c As Char = theContent(i)
                    If inQuotes Then
                        If c = """"c AndAlso i + 1 < theContent.Length AndAlso theContent(i + 1) = """"c Then
                            theField.Append(""""c)
                            i += 1
                        ElseIf c = """"c Then
                            inQuotes = False
                        Else
                            theField.Append(c)
                        End If
                    ElseIf c = """"c AndAlso theField.Length = 0 Then
                        inQuotes = True
                    ElseIf String.CompareOrdinal(theContent, i, theSeparator, 0, theSeparator.Length) = 0 Then
                        theRecord.Add(theField.ToString)
                        theField.Clear()
                        i += theSeparator.Length - 1
                    ElseIf c = vbCr OrElse c = vbLf Then
                        If c = vbCr AndAlso i + 1 < theContent.Length AndAlso theContent(i + 1) = vbLf Then i += 1
                        theRecord.Add(theField.ToString)
                        theRecords.Add(theRecord)
                        theRecord = New List(Of String)
                        theField.Clear()
                    Else
                        theField.Append(c)
                    End If
                    i += 1
                End While
                theRecord.Add(theField.ToString)
                theRecords.Add(theRecord)
            End If
            If theRecords.Count > 0 AndAlso theRecords(theRecords.Count - 1).Count = 1 AndAlso theRecords(theRecords.Count - 1)(0).Length = 0 Then theRecords.RemoveAt(theRecords.Count - 1)
            Return theRecords
        End Function

        ''' <summary>Adds the records of a CSV file to the shown columns of a grid; returns the number of rows added.</summary>
        Friend Function ReadGridCSV(theGrid As DataGridView, theFile As String, theSeparator As String, splitCells As Boolean, hasHeader As Boolean,
                                    skipEmpty As Boolean, noDouble As Boolean) As Integer
            Dim theColumns As List(Of DataGridViewColumn) = VisibleColumns(theGrid)
            Dim theRecords As List(Of List(Of String)) = ReadCSVRecords(File.ReadAllText(theFile, Text.Encoding.UTF8), theSeparator, splitCells)
            If theRecords.Count > 0 AndAlso (hasHeader OrElse (theRecords(0).Count >= theColumns.Count AndAlso
                theColumns.Select(Function(c, i) String.Equals(c.HeaderText.Trim, theRecords(0)(i).Trim, StringComparison.CurrentCultureIgnoreCase)).All(Function(b) b))) Then
                theRecords.RemoveAt(0)
            End If
            Dim theAdded As Integer = 0
            For Each theRecord As List(Of String) In theRecords
                If skipEmpty AndAlso theRecord.All(Function(t) Len(t.Trim) = 0) Then Continue For
                Dim theTexts As List(Of String) = theColumns.Select(Function(c, i) If(i < theRecord.Count, theRecord(i), "")).ToList
                If noDouble AndAlso theGrid.Rows.Cast(Of DataGridViewRow).Any(Function(r) Not r.IsNewRow AndAlso
                        theColumns.Select(Function(c, i) CellText(r.Cells(c.Index).Value) = theTexts(i)).All(Function(b) b)) Then Continue For
                Dim theRow As DataGridViewRow = theGrid.Rows(theGrid.Rows.Add())
                For i As Integer = 0 To theColumns.Count - 1
                    Dim theColumn As DataGridViewColumn = theColumns(i)
                    If TypeOf theColumn Is DataGridViewCheckBoxColumn Then
                        Dim isChecked As Boolean = False
                        theRow.Cells(theColumn.Index).Value = Boolean.TryParse(theTexts(i), isChecked) AndAlso isChecked OrElse theTexts(i).Trim = "1"
                    ElseIf TypeOf theColumn Is DataGridViewComboBoxColumn Then
                        theRow.Cells(theColumn.Index).Value = CheckTypeValue(theColumn, theTexts(i))
                    Else
                        theRow.Cells(theColumn.Index).Value = theTexts(i)
                    End If
                Next
                theAdded += 1
            Next
            Return theAdded
        End Function

#End Region

#Region "Printing"

        ''' <summary>Prints the shown columns and rows of a grid under theTitle, after a preview; tells when no printer is installed.</summary>
        Public Sub PrintTheGrid(theGrid As DataGridView, theTitle As String, traceActivity As Boolean)
            Try
                If theGrid Is Nothing OrElse Not DialogMgnt.CanShowDialog() Then Exit Sub
                If Printing.PrinterSettings.InstalledPrinters.Count <= 0 Then
                    DialogMgnt.DialogMessage(DialogMgnt.GuiLabel(24, "No printer is installed."), theTitle)
                    Exit Sub
                End If
                Using theDocument As New GridPrintDocument(theGrid, theTitle), thePreview As New PrintPreviewDialog With {.Document = theDocument, .Width = 900, .Height = 700}
                    thePreview.ShowDialog()
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- printing grid operation failed: " & theTitle & "|" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Print document of a grid: the title, the headers repeated on each page, the rows, and the page number; the columns share the
        ''' width of the page in proportion to their width on screen.
        ''' </summary>
        Friend Class GridPrintDocument
            Inherits Printing.PrintDocument

            Private ReadOnly theTitle As String
            Private ReadOnly theHeaders As List(Of String)
            Private ReadOnly theWidths As List(Of Integer)
            Private ReadOnly theRows As New List(Of String())
            Private nextRow As Integer = 0
            Private pageNumber As Integer = 0

            ''' <summary>Document of the content of a grid at the time of the call.</summary>
            Friend Sub New(theGrid As DataGridView, theTitle As String)
                Me.theTitle = If(theTitle, "")
                DocumentName = If(Len(theTitle) > 0, theTitle, Application.ProductName)
                Dim theColumns As List(Of DataGridViewColumn) = VisibleColumns(theGrid)
                theHeaders = theColumns.Select(Function(c) c.HeaderText).ToList
                theWidths = theColumns.Select(Function(c) Math.Max(c.Width, 20)).ToList
                For Each theRow As DataGridViewRow In theGrid.Rows
                    If theRow.IsNewRow OrElse Not theRow.Visible Then Continue For
                    theRows.Add(theColumns.Select(Function(c) CellText(theRow.Cells(c.Index).FormattedValue)).ToArray)
                Next
            End Sub

            ''' <summary>Starts again from the first row.</summary>
            Friend Sub Restart()
                nextRow = 0
                pageNumber = 0
            End Sub

            ''' <summary>Draws the next page in theBounds; True while rows are left for another page.</summary>
            Friend Function PrintNextPage(g As Graphics, theBounds As Rectangle) As Boolean
                pageNumber += 1
                Using theFont As New Font(FontFamily.GenericSansSerif, 9.0F), theBold As New Font(FontFamily.GenericSansSerif, 9.0F, FontStyle.Bold),
                      theTitleFont As New Font(FontFamily.GenericSansSerif, 13.0F, FontStyle.Bold),
                      theFormat As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap, .LineAlignment = StringAlignment.Center}
                    Dim y As Single = theBounds.Top
                    g.DrawString(theTitle, theTitleFont, Brushes.Black, theBounds.Left, y)
                    y += theTitleFont.GetHeight(g) + 8
                    Dim theTotal As Integer = Math.Max(theWidths.Sum, 1)
                    Dim theLefts As New List(Of Single)
                    Dim x As Single = theBounds.Left
                    For Each theWidth As Integer In theWidths
                        theLefts.Add(x)
                        x += CSng(theBounds.Width * theWidth / theTotal)
                    Next
                    Dim theLine As Single = theFont.GetHeight(g) + 6
                    DrawLine(g, theHeaders.ToArray, theLefts, theBounds, y, theLine, theBold, theFormat)
                    y += theLine
                    g.DrawLine(Pens.Black, theBounds.Left, y, theBounds.Right, y)
                    Dim theFooter As Single = theFont.GetHeight(g) + 6
                    While nextRow < theRows.Count AndAlso (y + theLine <= theBounds.Bottom - theFooter OrElse y <= theBounds.Top + 3 * theLine + 20)
                        DrawLine(g, theRows(nextRow), theLefts, theBounds, y, theLine, theFont, theFormat)
                        y += theLine
                        nextRow += 1
                    End While
                    g.DrawString(pageNumber.ToString, theFont, Brushes.Black, New RectangleF(theBounds.Left, theBounds.Bottom - theFooter, theBounds.Width, theFooter),
                                 New StringFormat With {.Alignment = StringAlignment.Far})
                End Using
                Return nextRow < theRows.Count
            End Function

            ''' <summary>One line of cells.</summary>
            Private Sub DrawLine(g As Graphics, theCells As String(), theLefts As List(Of Single), theBounds As Rectangle, y As Single, theHeight As Single, theFont As Font, theFormat As StringFormat)
                For i As Integer = 0 To theLefts.Count - 1
                    Dim theRight As Single = If(i + 1 < theLefts.Count, theLefts(i + 1), theBounds.Right)
                    g.DrawString(theCells(i), theFont, Brushes.Black, New RectangleF(theLefts(i) + 2, y, theRight - theLefts(i) - 4, theHeight), theFormat)
                Next
            End Sub

            Protected Overrides Sub OnBeginPrint(e As Printing.PrintEventArgs)
                Restart()
                MyBase.OnBeginPrint(e)
            End Sub

            Protected Overrides Sub OnPrintPage(e As Printing.PrintPageEventArgs)
                MyBase.OnPrintPage(e)
                e.HasMorePages = PrintNextPage(e.Graphics, e.MarginBounds)
            End Sub

        End Class

#End Region

#Region "Grid dialogs"

        ''' <summary>
        ''' Shows the rows of a table to pick one; returns the values of the picked row in the order of the table columns joined by "]|[",
        ''' an empty string when cancelled.
        ''' </summary>
        ''' <param name="hiddenColumns">Names of columns not shown.</param>
        ''' <param name="multiSelect">Several rows may be selected (the first is returned).</param>
        ''' <param name="allowEdit">The cells may be changed (the table follows).</param>
        ''' <param name="markColumn">Boolean column whose True rows are shaded (e.g. private records).</param>
        ''' <param name="sortSection">Preferences section where the sort chosen by the user is kept.</param>
        Public Function DialogDGV(theTable As DataTable, Optional theTitle As String = Nothing, Optional hiddenColumns As String() = Nothing,
                                  Optional multiSelect As Boolean = False, Optional allowEdit As Boolean = False, Optional markColumn As String = Nothing,
                                  Optional theMode As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells,
                                  Optional traceActivity As Boolean = False, Optional sortSection As String = Nothing) As String
            Try
                If theTable Is Nothing Then Return ""
                Using theDialog As New GridViewDialog(traceActivity, multiSelect)
                    theDialog.Text = If(Len(theTitle) > 0, theTitle, If(Len(theTable.TableName) > 0, theTable.TableName, Application.ProductName))
                    Dim theGrid As DataGridView = theDialog.DataGVlist
                    theGrid.ReadOnly = Not allowEdit
                    theGrid.AutoSizeColumnsMode = theMode
                    theGrid.DataSource = theTable
                    AddHandler theGrid.DataBindingComplete, Sub()
                                                                For Each theColumn As DataGridViewColumn In theGrid.Columns
                                                                    If hiddenColumns IsNot Nothing AndAlso hiddenColumns.Contains(theColumn.Name) Then theColumn.Visible = False
                                                                Next
                                                                If Len(markColumn) > 0 AndAlso theGrid.Columns.Contains(markColumn) Then
                                                                    For Each theRow As DataGridViewRow In theGrid.Rows
                                                                        Dim isMarked As Boolean = False
                                                                        If Boolean.TryParse(CellText(theRow.Cells(markColumn).Value), isMarked) AndAlso isMarked Then theRow.DefaultCellStyle.BackColor = Color.LightGreen
                                                                    Next
                                                                End If
                                                            End Sub
                    AddHandler theDialog.Shown, Sub() ReadSortConfDGV(theGrid, sortSection)
                    AddHandler theGrid.ColumnHeaderMouseClick, Sub(sender As Object, e As DataGridViewCellMouseEventArgs) SaveSortConfDGV(theGrid, e.ColumnIndex, sortSection)
                    If theDialog.ShowDialog() <> DialogResult.OK OrElse theGrid.SelectedRows.Count <= 0 Then Return ""
                    Dim theView As DataRowView = TryCast(theGrid.SelectedRows(0).DataBoundItem, DataRowView)
                    If theView Is Nothing Then Return ""
                    Return String.Join(cCellTag, theView.Row.ItemArray.Select(Function(v) CellText(v)))
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("GridViewMgnt- grid dialog operation failed.|" & ex.Message)
            End Try
            Return ""
        End Function

        ''' <summary>Window showing a grid of rows to pick one (double-click or OK).</summary>
        Public Class GridViewDialog
            Inherits Form

            ''' <summary>The grid, filled by the caller.</summary>
            Public ReadOnly Property DataGVlist As DataGridView
            ''' <summary>The OK button (its text may be changed by the caller).</summary>
            Public ReadOnly Property OK_Button As Button

            ''' <summary>New window; multiSelect lets several rows be selected.</summary>
            Public Sub New(traceActivity As Boolean, multiSelect As Boolean)
                Text = Application.ProductName
                StartPosition = FormStartPosition.CenterScreen
                ShowInTaskbar = False
                MinimizeBox = False
                ClientSize = New Size(760, 460)
                DataGVlist = New DataGridView With {.Name = "DataGVlist", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                                    .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                                                    .MultiSelect = multiSelect, .RowHeadersVisible = False,
                                                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells}
                SetGridViewStyle(DataGVlist)
                OK_Button = New Button With {.Name = "OK_Button", .Text = DialogMgnt.GuiLabel(1, "OK"), .DialogResult = DialogResult.OK, .Size = New Size(90, 26)}
                Dim theCancel As New Button With {.Name = "Cancel_Button", .Text = DialogMgnt.GuiLabel(2, "Cancel"), .DialogResult = DialogResult.Cancel, .Size = New Size(90, 26)}
                Dim theButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36, .Padding = New Padding(4)}
                theButtons.Controls.AddRange({theCancel, OK_Button})
                Controls.Add(DataGVlist)
                Controls.Add(theButtons)
                AcceptButton = OK_Button
                CancelButton = theCancel
                AddHandler DataGVlist.CellDoubleClick, Sub(sender As Object, e As DataGridViewCellEventArgs)
                                                           If e.RowIndex >= 0 Then DialogResult = DialogResult.OK
                                                       End Sub
            End Sub

            ''' <summary>Shows the window modal; Cancel without a display.</summary>
            Public Shadows Function ShowDialog() As DialogResult
                If Not DialogMgnt.CanShowDialog() Then Return DialogResult.Cancel
                Return MyBase.ShowDialog()
            End Function

        End Class

#End Region

    End Module

End Namespace
