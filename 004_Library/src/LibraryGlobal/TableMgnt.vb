Namespace LibraryGlobal

    ''' <summary>
    ''' DataTable helpers.
    ''' </summary>
    Public Module TableMgnt

        ''' <summary>
        ''' MD5 (hex) of the values of theRow: of the columns in theColumns, or of all the others
        ''' with excludeColumns; without theColumns, of every column but "hash". Two rows with
        ''' the same values give the same hash.
        ''' </summary>
        Public Function RowHashCode(ByVal theRow As DataRow, Optional ByVal theColumns As List(Of String) = Nothing, Optional ByVal excludeColumns As Boolean = False) As String
            Try
                If theRow Is Nothing Then Return Nothing
                Dim content As New StringBuilder
                For Each col As DataColumn In theRow.Table.Columns
                    Dim listed As Boolean = theColumns IsNot Nothing AndAlso theColumns.Contains(col.ColumnName)
                    Dim used As Boolean = If(theColumns Is Nothing, col.ColumnName <> "hash", listed <> excludeColumns)
                    If used Then content.Append(col.ColumnName).Append("=").Append(Convert.ToString(theRow(col))).Append(ChrW(30))
                Next
                Return GetHashDataMD5(content.ToString)
            Catch ex As Exception
                AddError("TableMgnt- computing row hash operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
            Return Nothing
        End Function

    End Module

End Namespace
