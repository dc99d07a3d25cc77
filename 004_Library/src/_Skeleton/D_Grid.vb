' Scaffold (group D, grid / list / string helpers): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryGlobal

    ''' <summary>DataGridView helpers.</summary>
    Public Module GridViewMgnt

        ''' <summary>Adds a column.</summary>
        Public Sub AddColumn(theGrid As DataGridView, headerText As String, Optional columnName As String = Nothing, Optional isReadOnly As Boolean = False,
                             Optional isHidden As Boolean = False, Optional theAlignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft,
                             Optional autoSize As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Adds a row; returns its index.</summary>
        Public Function AddRow(theGrid As DataGridView, theValues As String(), Optional selectIt As Boolean = False) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Adds a coloured row.</summary>
        Public Sub AddRowColor(theGrid As DataGridView, theValues As String(), theColor As String, selectIt As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Adds a row object; returns its index.</summary>
        Public Function AddRowDGV(theGrid As DataGridView, theRow As DataGridViewRow, selectIt As Boolean) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Copy of a row.</summary>
        Public Function CloneRow(theRow As DataGridViewRow) As DataGridViewRow
            Throw New NotImplementedException()
        End Function

        ''' <summary>Changes the cells of a row; returns its index.</summary>
        Public Function ChangeRowDGV(theRow As DataGridViewRow, ByRef theCells As String(), Optional theOwner As Object = Nothing) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Default grid style.</summary>
        Public Sub SetGridViewStyle(theGrid As DataGridView)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Grid style with colours.</summary>
        Public Sub SetGridViewStyle(theGrid As DataGridView, backColor As Color, foreColor As Color, alternateColor As Color, selectionColor As Color)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Handles a data error of a grid.</summary>
        Public Sub DataErrorDGV(theGrid As DataGridView, e As DataGridViewDataErrorEventArgs)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Exports a grid to a CSV file.</summary>
        Public Sub ExportGridToCSV(theGrid As DataGridView, theName As String, splitCells As Boolean, Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Imports a CSV file into a grid.</summary>
        Public Function ImportGridFromCSV(theGrid As DataGridView, theName As String, splitCells As Boolean, Optional theSeparator As String = ";",
                                          Optional hasHeader As Boolean = False, Optional clearIt As Boolean = False, Optional checkColumns As Boolean = False,
                                          Optional traceActivity As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Imports a TSV file into a grid.</summary>
        Public Function ImportGridFromTSV(theGrid As DataGridView, theName As String, splitCells As Boolean, traceActivity As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Restores the sort of a grid.</summary>
        Public Sub ReadSortConfDGV(theGrid As DataGridView, Optional theOwner As Object = Nothing, Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Stores the sort of a grid.</summary>
        Public Sub SaveSortConfDGV(theGrid As DataGridView, columnIndex As Integer, Optional theSection As String = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Items of a combo column.</summary>
        Public Function GetCollFromDGVcombo(theColumn As DataGridViewComboBoxColumn) As Collection
            Throw New NotImplementedException()
        End Function

        ''' <summary>Unselects the rows that are not selected.</summary>
        Public Sub UnselectedRowsToFalse(theGrid As DataGridView, Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Enables tool buttons from the selection; True when the grid has rows.</summary>
        Public Function EnableToolButtonFromGrid(theGrid As DataGridView, theButtons As Collection) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Text of the selected rows.</summary>
        Public Function GetSelectedRowsContent(theGrid As DataGridView, Optional withHeader As Boolean = False, Optional onlyVisible As Boolean = False,
                                               Optional theSeparator As String = ";", Optional addQuote As Boolean = False, Optional theColumn As Integer = -1) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Shows a table in a grid dialog; returns the chosen values.</summary>
        Public Function DialogDGV(theTable As DataTable, Optional theTitle As String = Nothing, Optional hiddenColumns As String() = Nothing,
                                  Optional multiSelect As Boolean = False, Optional allowEdit As Boolean = False, Optional theColumn As String = Nothing,
                                  Optional theMode As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells,
                                  Optional traceActivity As Boolean = False, Optional helpLink As String = Nothing) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when a header has the name.</summary>
        Public Function ExistInHeaders(theName As String, theGrid As DataGridView) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Cells of the first selected row.</summary>
        Public Function GetFirstSelectedRowToTable(theGrid As DataGridView) As String()
            Throw New NotImplementedException()
        End Function

        ''' <summary>Fills a two-column grid from a dictionary.</summary>
        Public Sub SetGridFromList(theGrid As DataGridView, theList As Dictionary(Of String, String), Optional clearIt As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Fills a dictionary from a two-column grid.</summary>
        Public Function SetListFromTwoCols(theGrid As DataGridView, theList As Dictionary(Of String, String)) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a value and selects the rows holding it.</summary>
        Public Function SearchInTable(theGrid As DataGridView, Optional wholeText As Boolean = False, Optional matchCase As Boolean = False,
                                      Optional theOwner As Object = Nothing, Optional traceActivity As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Index of the row holding a value in a column.</summary>
        Public Function SearchRowFromColumn(theValue As String, columnIndex As Integer, theGrid As DataGridView, Optional wholeText As Boolean = True,
                                            Optional matchCase As Boolean = True, Optional selectIt As Boolean = False, Optional startRow As Integer = -1) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Index of the row whose column holds a value.</summary>
        Public Function DGVcellSearch(theValue As String, theGrid As DataGridView, columnName As String) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Search with the keyboard.</summary>
        Public Sub DGVkeyUpSearch(theGrid As DataGridView, e As KeyEventArgs)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Checks a value against a combo column.</summary>
        Public Function CheckTypeValue(theColumn As DataGridViewColumn, theValue As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Search dialog of a grid.</summary>
        Public Sub DialogSearchDGV(theGrid As DataGridView, theValue As String, theOwner As Object, wholeText As Boolean, traceActivity As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Prints a grid.</summary>
        Public Sub PrintTheGrid(theGrid As DataGridView, theTitle As String, traceActivity As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Fills a grid from a collection.</summary>
        Public Sub CollectionToDGV(theGrid As DataGridView, theList As Collection, clearIt As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Fills a collection from a grid.</summary>
        Public Function DGVtoCollection(theList As Collection, theGrid As DataGridView) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Fills a grid from a table.</summary>
        Public Function SetGridViewFromTable(theGrid As DataGridView, theTable As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Fills a table from a grid.</summary>
        Public Function SetTableFromGridView(ByRef theTable As DataTable, theGrid As DataGridView, withHidden As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Window showing a grid to pick rows.</summary>
        Public Class GridViewDialog
            Inherits Form
            ''' <summary>The grid.</summary>
            Public Property DataGVlist As New DataGridView
            ''' <summary>The OK button.</summary>
            Public Property OK_Button As New Button
            ''' <summary>New window.</summary>
            Public Sub New(multiSelect As Boolean, traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub
        End Class

    End Module

    ''' <summary>ListView helpers.</summary>
    Public Module ListViewMgnt

        ''' <summary>Index of the item holding a value.</summary>
        Public Function SearchListVPositionValue(theList As ListView, theValue As String, theColumn As Integer, wholeText As Boolean, matchCase As Boolean,
                                                 Optional startIndex As Integer = -1, Optional theOwner As Object = Nothing, Optional theGroup As String = Nothing) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Items of a column joined.</summary>
        Public Function ListVtoString(theList As ListView, theSeparator As String, Optional theColumn As Integer = 0) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Items of a column as a list.</summary>
        Public Function ListVtoList(theList As ListView, Optional theColumn As Integer = 0, Optional onlyChecked As Boolean = False) As List(Of String)
            Throw New NotImplementedException()
        End Function

        ''' <summary>Reads the values of a column.</summary>
        Public Sub GetListVColumns(ByRef theValues As List(Of String), theList As ListView, Optional theColumn As Integer = 0, Optional onlyChecked As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Fills a list view from a list.</summary>
        Public Sub SetListVfromList(theList As ListView, theValues As List(Of String), Optional clearIt As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Fills a list view from a joined text.</summary>
        Public Sub SetListVfromString(theList As ListView, theValue As String, theSeparator As String, Optional clearIt As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Clears a list view.</summary>
        Public Sub InititializeLV(theList As ListView, clearGroups As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Copies the items of a list view.</summary>
        Public Sub CopyToLV(theSource As ListView, theDestination As ListView)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Edits an item.</summary>
        Public Function EditListViewItem(theItem As ListViewItem, labelColumn As Integer, valueColumn As Integer, theTitle As String, allowEmpty As Boolean, traceActivity As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when an item holds the value.</summary>
        Public Function IsExistItemString(theList As ListView, theValue As String, theColumn As Integer, wholeText As Boolean, matchCase As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Sorts a list view by a column.</summary>
        Public Class ListViewItemComparer
            Implements IComparer
            ''' <summary>New comparer of a column.</summary>
            Public Sub New(theColumn As Integer)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>Compares two items.</summary>
            Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
                Throw New NotImplementedException()
            End Function
        End Class

        ''' <summary>Items of a list view kept apart.</summary>
        Public Class ListViewStore
            ''' <summary>Empty store.</summary>
            Public Sub New()
            End Sub
            ''' <summary>Empty store.</summary>
            Public Sub New(traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>Store of a list view.</summary>
            Public Sub New(theList As ListView, theTag As String, traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>Tag of the store.</summary>
            Public Property Tag As String
            ''' <summary>Stored items.</summary>
            Public Property Items As List(Of ListViewItem)
            ''' <summary>Name of the store whose content is the same.</summary>
            Public Property equalContentThan As String
            ''' <summary>Copies the items to a list view.</summary>
            Public Function SetTo(theList As ListView) As Boolean
                Throw New NotImplementedException()
            End Function
            ''' <summary>Reads the store from a node.</summary>
            Public Function SetFromXmlNode(theXml As XmlDataMgnt.XmlMgnt, theNode As XmlNode) As Boolean
                Throw New NotImplementedException()
            End Function
        End Class

    End Module

    ''' <summary>List conversions.</summary>
    Public Module ListMgnt

        ''' <summary>Joins a list.</summary>
        Public Function ListToString(theList As IEnumerable(Of String), theSeparator As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Splits a text.</summary>
        Public Function StringToList(theValue As String, Optional theSeparator As String = ";", Optional removeEmpty As Boolean = False) As List(Of String)
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when a list holds an item of the other.</summary>
        Public Function ListContainsList(theList As List(Of String), theOther As List(Of String)) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when an array holds the value.</summary>
        Public Function ListContainsString(theList As String(), ByRef theValue As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Copies a list into a collection.</summary>
        Public Sub ListToCollection(theList As List(Of String), theCollection As Collection, clearIt As Boolean, Optional sortIt As Boolean = False, Optional theSuffix As String = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Writes a dictionary to a file.</summary>
        Public Sub ExportDictionaryLng(theList As Dictionary(Of String, String), theFile As String, Optional theSeparator As String = ";",
                                       Optional addHeader As Boolean = False, Optional openIt As Boolean = False, Optional theSuffix As String = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Items of the first list missing from the second.</summary>
        Public Function ListDiffList(theList As List(Of String), theOther As List(Of String)) As List(Of String)
            Throw New NotImplementedException()
        End Function

        ''' <summary>Merges two lists.</summary>
        Public Function ListToList(theList As List(Of String), theOther As List(Of String), removeDouble As Boolean, sortIt As Boolean) As List(Of String)
            Throw New NotImplementedException()
        End Function

    End Module

    ''' <summary>String helpers.</summary>
    Public Module StringMgnt

        ''' <summary>Text after a separator.</summary>
        Public Function StrAfter(theValue As String, theSeparator As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Text before a separator.</summary>
        Public Function StrBefore(theValue As String, theSeparator As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Text after the last separator.</summary>
        Public Function StrLast(theValue As String, theSeparator As Char) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when the value holds the text.</summary>
        Public Function StrIn(theValue As String, theText As String, Optional ignoreCase As Boolean = False, Optional maxPosition As Integer = 0) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when the value holds one of the texts.</summary>
        Public Function StrIn(theValue As String, theTexts As String(), Optional ignoreCase As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Title case.</summary>
        Public Function TitleCase(theValue As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Replaces the extra characters.</summary>
        Public Function ReplaceExtraChar(theValue As String, theReplacement As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Long text of a duration.</summary>
        Public Function FormatDurationLong(theDuration As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>A text repeated.</summary>
        Public Function StringChar(theText As String, theCount As Integer) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Position of a pattern.</summary>
        Public Function InStrRegex(startIndex As Integer, theValue As String, thePattern As String, theOptions As Text.RegularExpressions.RegexOptions) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when the text is letters only.</summary>
        Public Function IsLetter(theValue As String) As Boolean
            Throw New NotImplementedException()
        End Function

    End Module

End Namespace
