Namespace LibraryGlobal

    ''' <summary>
    ''' CSV file import.
    ''' </summary>
    Public Module DataImport

        ''' <summary>
        ''' Reads a CSV file (values separated by theSeparator, ";" by default; a value in double
        ''' quotes may hold the separator, line breaks and doubled quotes) into a table of text
        ''' columns. The first line names the columns with firstLineHeader, else theColumns (or
        ''' Column1, Column2...) do. keepQuotes keeps the quotes of the values. Nothing on failure.
        ''' </summary>
        Public Function ImportCSVfileToDataTable(ByVal theFile As String, Optional ByVal firstLineHeader As Boolean = True, Optional ByVal keepQuotes As Boolean = False,
                                                 Optional ByVal theSeparator As String = ";", Optional ByVal theColumns As String() = Nothing) As DataTable
            Try
                If Len(theSeparator) <= 0 Then theSeparator = ";"
                ' The whole file is read at once as UTF-8, and only the first character of
                ' theSeparator splits values.
                Dim lines As List(Of List(Of String)) = ParseCSV(File.ReadAllText(theFile, Encoding.UTF8), theSeparator(0), keepQuotes)
                Dim theTable As New DataTable(Path.GetFileNameWithoutExtension(theFile))
                ' The table is as wide as the longest line. A shorter line fills only its first
                ' cells, and the other cells keep the column default.
                Dim width As Integer = If(lines.Count > 0, lines.Max(Function(l) l.Count), 0)
                ' With firstLineHeader, theColumns is ignored and the first parsed line names the
                ' columns.
                Dim names As List(Of String) = If(firstLineHeader AndAlso lines.Count > 0, lines(0), If(theColumns IsNot Nothing, theColumns.ToList, New List(Of String)))
                For i As Integer = 0 To width - 1
                    ' An empty or missing name becomes "Column" plus its position. A repeated name
                    ' gets "_" added until it is unique, so the header "id;id;" gives id, id_ and
                    ' Column3.
                    Dim theName As String = If(i < names.Count AndAlso Len(names(i)) > 0, names(i), "Column" & (i + 1))
                    Do While theTable.Columns.Contains(theName)
                        theName &= "_"
                    Loop
                    theTable.Columns.Add(theName, GetType(String))
                Next
                ' The header line is skipped. If the file holds no lines, this loop runs zero
                ' times and an empty table is returned.
                For i As Integer = If(firstLineHeader, 1, 0) To lines.Count - 1
                    theTable.Rows.Add(lines(i).Cast(Of Object).ToArray)
                Next
                Return theTable
            Catch ex As Exception
                AddError("DataImport- importing CSV file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' A character-by-character state machine: inQuotes decides whether the separator and line
        ''' breaks end a value or are kept in it.
        ''' </summary>
        Private Function ParseCSV(ByVal theText As String, ByVal theSeparator As Char, ByVal keepQuotes As Boolean) As List(Of List(Of String))
            Dim lines As New List(Of List(Of String))
            Dim current As New List(Of String)
            Dim value As New StringBuilder
            Dim inQuotes As Boolean = False
            Dim i As Integer = 0
            Do While i < theText.Length
                Dim c As Char = theText(i)
                If inQuotes Then
                    ' A doubled quote inside quotes adds one quote, or both with keepQuotes, and i
                    ' skips the second one.
                    If c = """"c AndAlso i + 1 < theText.Length AndAlso theText(i + 1) = """"c Then
                        value.Append(If(keepQuotes, """""", """"))
                        i += 1
                    ElseIf c = """"c Then
                        ' The closing quote only leaves quote mode, so any characters after it
                        ' still join the same value.
                        inQuotes = False
                        If keepQuotes Then value.Append(c)
                    Else
                        value.Append(c)
                    End If
                ElseIf c = """"c Then
                    inQuotes = True
                    If keepQuotes Then value.Append(c)
                ElseIf c = theSeparator Then
                    current.Add(value.ToString)
                    value.Clear()
                ElseIf c = vbCr OrElse c = vbLf Then
                    ' CRLF counts as one break, and a lone CR or LF also ends the line.
                    If c = vbCr AndAlso i + 1 < theText.Length AndAlso theText(i + 1) = vbLf Then i += 1
                    current.Add(value.ToString)
                    value.Clear()
                    ' A blank line gives one empty value and is dropped, so empty lines make no
                    ' rows.
                    If current.Count > 1 OrElse current(0).Length > 0 Then lines.Add(current)
                    current = New List(Of String)
                Else
                    value.Append(c)
                End If
                i += 1
            Loop
            ' Adds a last line that has no final break. Text ending in a break leaves nothing
            ' pending here, while "a;" gives ["a", ""].
            If value.Length > 0 OrElse current.Count > 0 Then
                current.Add(value.ToString)
                lines.Add(current)
            End If
            Return lines
        End Function

    End Module

End Namespace
