Namespace LibraryGlobal

    ''' <summary>
    ''' DataTable and DataSet export to CSV and XML files.
    ''' </summary>
    Public Module DataExport

        ''' <summary>
        ''' Writes theTable to theFile as CSV (UTF-8): a header line with addHeader, values in
        ''' double quotes with addQuote, theSeparator between values (";" by default), without
        ''' the columns named in excludedColumns.
        ''' </summary>
        Public Function DataTableToCSV(ByVal theFile As String, ByVal theTable As DataTable, Optional ByVal addHeader As Boolean = True, Optional ByVal addQuote As Boolean = True,
                                       Optional ByVal theSeparator As String = ";", Optional ByVal excludedColumns As String() = Nothing) As Boolean
            Try
                If theTable Is Nothing OrElse Len(theFile) <= 0 Then Return False
                If Len(theSeparator) <= 0 Then theSeparator = ";"
                Dim columns As List(Of DataColumn) = theTable.Columns.Cast(Of DataColumn).Where(Function(c) excludedColumns Is Nothing OrElse Not excludedColumns.Contains(c.ColumnName)).ToList
                Dim cell = Function(v As String) If(addQuote, """" & If(v, "").Replace("""", """""") & """", If(v, ""))
                Using writer As New StreamWriter(theFile, False, Encoding.UTF8)
                    If addHeader Then writer.WriteLine(String.Join(theSeparator, columns.Select(Function(c) cell(c.ColumnName))))
                    For Each theRow As DataRow In theTable.Rows
                        If theRow.RowState = DataRowState.Deleted Then Continue For
                        writer.WriteLine(String.Join(theSeparator, columns.Select(Function(c) cell(Convert.ToString(theRow(c))))))
                    Next
                End Using
                Return True
            Catch ex As Exception
                AddError("DataExport- exporting table to CSV operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Writes theDataSet to theFile as XML, with its schema when writeSchema.
        ''' </summary>
        Public Function DataSetToXML(ByVal theFile As String, ByVal theDataSet As DataSet, Optional ByVal writeSchema As Boolean = True) As Boolean
            Try
                If theDataSet Is Nothing OrElse Len(theFile) <= 0 Then Return False
                theDataSet.WriteXml(theFile, If(writeSchema, XmlWriteMode.WriteSchema, XmlWriteMode.IgnoreSchema))
                Return True
            Catch ex As Exception
                AddError("DataExport- exporting data set to Xml operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Writes theTable to theFile as XML, with its schema when writeSchema.
        ''' </summary>
        Public Function DataTableToXML(ByVal theFile As String, ByVal theTable As DataTable, Optional ByVal writeSchema As Boolean = True) As Boolean
            Try
                If theTable Is Nothing OrElse Len(theFile) <= 0 Then Return False
                If Len(theTable.TableName) <= 0 Then theTable.TableName = Path.GetFileNameWithoutExtension(theFile)
                theTable.WriteXml(theFile, If(writeSchema, XmlWriteMode.WriteSchema, XmlWriteMode.IgnoreSchema))
                Return True
            Catch ex As Exception
                AddError("DataExport- exporting table to Xml operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

    End Module

End Namespace
