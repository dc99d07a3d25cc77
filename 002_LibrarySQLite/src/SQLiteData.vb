Imports System.Text
Imports System.IO

Imports System.Data
Imports System.Data.SQLite

Imports LibraryGlobal
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.StringMgnt
Imports LibraryGlobal.AppMgnt
Imports LibraryGlobal.DataExport
Imports LibraryGlobal.DataImport
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.DialogMgnt

''' <summary>
''' Shared SQLite helpers. Methods that take a file name open and close their own connection.
''' Methods that take a SQLiteConnection leave it open for the caller. Most failures are logged
''' through AddError and reported as False, -1 or Nothing rather than thrown.
''' </summary>
Public Module SQLiteData

    ''' <summary>
    ''' Default column names SetSQListRecords accepts for a two-column label/value table. Its INSERT
    ''' binds by position, so these names are only checked for being non-empty.
    ''' </summary>
    Public Const ColumnLabel As String = "columnlabel"
    Public Const ColumnValue As String = "columnvalue"
    Private Const InfoLabel As String = "SQLite"

    ''' <summary>
    ''' Save the content of a SQLite database in multiple XML file, 
    ''' where each file matchs a SQLite Table.
    ''' </summary>
    ''' <param name="theDBfile">SQLite file to import</param>
    ''' <param name="thePassword">Password access to the database</param>
    ''' <param name="theDirectory">Directory where the content is to save in XML files</param>
    ''' <param name="excludedTables">List of Table name to exclude for exporting</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteExportXML(ByVal theDBfile As String, ByVal thePassword As String, ByVal theDirectory As String,
                                        Optional ByVal excludedTables As String() = Nothing,
                                        Optional ByVal oneXmlFile As Boolean = False) As Boolean

        Dim myOutputfile As String = String.Empty

        Dim theDataSet As DataSet = Nothing

        Dim mySQLdbConnection As SQLiteConnection = Nothing
        Dim mySQLcmd As SQLiteCommand = Nothing

        Dim functionReturnValue As Boolean = False

        Try

            If Not Directory.Exists(theDirectory) Then
                AddError("SQLite- Unable to export database. Directory does not exist.|" & theDirectory, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            If oneXmlFile Then
                theDataSet = New DataSet
            End If

            ' Create the connection and open a new connection
            mySQLdbConnection = GetSQLiteConnection(theDBfile, thePassword)
            If mySQLdbConnection Is Nothing Then
                AddError("SQLite- Unable to open the database. Exporting database to XML files operation stopped.|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLdbConnection)
            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating SQLite command operation failed. Exporting database to XML files operation stopped.|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            mySQLcmd.CommandText = "SELECT * FROM sqlite_master WHERE type='table'"
            ' One entry per table row, with all fields joined by "]|[".
            Dim tablesListDict As Dictionary(Of Integer, String) = ReadSQLtoList(mySQLcmd, True)
            For Each TableContentRow As String In tablesListDict.Values

                Dim tableName As String = Split(TableContentRow, "]|[")(1)
                Dim primary As String = String.Empty

                ' check excluded tables
                If excludedTables IsNot Nothing AndAlso excludedTables.Contains(tableName) Then
                    Continue For
                End If

                ' get records list
                mySQLcmd.CommandText = "SELECT * FROM " & QuoteSQLiteName(tableName)
                ' Values come back as strings in default-named columns. The loop below renames and
                ' retypes them from the CREATE text.
                Dim myDatatable As DataTable = ReadSQLtoTable(mySQLcmd)
                If myDatatable Is Nothing Then
                    AddError("SQLite- Unable to get Table content. Exporting Table operation stopped: " & tableName & "|" & theDirectory, False, False, True, True, TypeOfLog.Error)
                    Continue For
                Else
                    ' set table Name
                    myDatatable.TableName = tableName

                    ' Header export
                    Dim theHeader As String = Split(TableContentRow, "]|[")(4)
                    ' The column list is cut from the CREATE text between parentheses and then
                    ' split on commas. It expects backtick-quoted names and types without
                    ' parentheses or commas.
                    Dim theValueheader As String = StrBefore(StrAfter(theHeader, "("), ")")
                    Dim theColumns As String() = Split(theValueheader.Replace(vbCrLf, "").Replace(vbTab, ""), ",")

                    ' A column can change its type only while its table has no rows: the copy is typed
                    ' below, then the rows are added to it.
                    Dim theRecords As DataTable = myDatatable
                    myDatatable = theRecords.Clone()

                    ' create columns from header
                    For c As Integer = 0 To myDatatable.Columns.Count - 1
                        ' Relies on SELECT * returning columns in declaration order. The unnamed
                        ' column c takes the name of the c-th declared column. For a part
                        ' `label`TEXT, Split gives "", "label" and "TEXT". With no rows there are
                        ' no columns, and this loop does not run.
                        myDatatable.Columns(c).ColumnName = Split(theColumns(c), "`")(1)
                        Dim Typefield As String = Split(theColumns(c), "`")(2)

                        ' convert Typefield to object (default: string)
                        Select Case Typefield
                            Case "TEXT"
                                myDatatable.Columns(c).DataType = Type.GetType("System.String")
                            Case "DATE"
                                myDatatable.Columns(c).DataType = Type.GetType("System.DateTime")
                            Case "BOOL"
                                myDatatable.Columns(c).DataType = Type.GetType("System.Boolean")
                            Case Else
                                myDatatable.Columns(c).DataType = Type.GetType("System.String")
                        End Select
                    Next
                    ' An empty text (NULL) goes into a DATE or BOOL column as DBNull.
                    For Each theRecord As DataRow In theRecords.Rows
                        myDatatable.Rows.Add(theRecord.ItemArray.Select(Function(v, i) If(CStr(v) = "" AndAlso myDatatable.Columns(i).DataType IsNot GetType(String), DBNull.Value, v)).ToArray)
                    Next

                    ' In single-file mode each table is collected into one DataSet, and the file
                    ' is named after the database file instead of the table.
                    If oneXmlFile Then
                        theDataSet.Tables.Add(myDatatable)
                    Else
                        ' build Outputfile XML name
                        Dim theOutputFile As String = CheckPath(theDirectory, False, Nothing) & tableName & ".xml"

                        ' launch export
                        If Not DataTableToXML(theOutputFile, myDatatable, True) Then
                            AddError("SQLite- exporting Table content operation failed: " & tableName & "|" & theDirectory, False, False, True, True, TypeOfLog.Error)
                        Else
                            WriteTheLog("SQLite- exporting Table content to Xml operation successed: " & theOutputFile, TypeOfLog.Info, False, False)
                        End If
                    End If

                End If

            Next

            If oneXmlFile Then
                ' build Outputfile XML name
                Dim theOutputFile As String = CheckPath(theDirectory, False, Nothing) & Path.GetFileNameWithoutExtension(theDBfile) & ".xml"

                ' launch export
                If Not DataSetToXML(theOutputFile, theDataSet, True) Then
                    AddError("SQLite- exporting Database content operation failed.|" & theOutputFile, False, False, True, True, TypeOfLog.Error)
                Else
                    WriteTheLog("SQLite- exporting Database content to Xml operation successed: " & theOutputFile, TypeOfLog.Info, False, False)
                End If
            End If

            ' True once every table was visited. A table that failed to export is only logged.
            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- exporting database to XML files operation failed: " & theDirectory & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' clear dataset
            If theDataSet IsNot Nothing Then
                ' Detaches the tables from the DataSet before the reference is dropped.
                theDataSet.Tables.Clear()
                theDataSet = Nothing
            End If

            If mySQLcmd IsNot Nothing Then
                mySQLcmd.Dispose()
            End If
            mySQLcmd = Nothing

            If mySQLdbConnection IsNot Nothing Then
                mySQLdbConnection.Dispose()
            End If
            mySQLdbConnection = Nothing
        End Try
        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Save the content of a SQLite database in multiple CSV file, 
    ''' where each file matchs a SQLite Table.
    ''' </summary>
    ''' <param name="theDBfile">SQLite file to import</param>
    ''' <param name="thePassword">Password access to the database</param>
    ''' <param name="theDirectory">Directory where the content is to save in CSV files</param>
    ''' <param name="theSeparator">CSV separator</param>
    ''' <param name="excludedTables">List of Table name to exclude for exporting</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteExportCSV(ByVal theDBfile As String, ByVal thePassword As String, ByVal theDirectory As String,
                                    Optional ByVal theSeparator As String = ";",
                                    Optional ByVal excludedTables As String() = Nothing) As Boolean

        Dim functionReturnValue As Boolean = False

        Dim mySQLdbConnection As SQLiteConnection = Nothing
        Dim mySQLcmd As SQLiteCommand = Nothing

        Dim theXMLfile As StringBuilder = Nothing

        Try

            If Not Directory.Exists(theDirectory) Then
                AddError("SQLite- Unable to export database. Directory does not exist.|" & theDirectory, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' alllocate memory buffer
            theXMLfile = New StringBuilder()
            If theXMLfile Is Nothing Then
                AddError("SQLite- Unable to allocate string buffer. Exporting database to CSV operation stopped.|" & theDirectory, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' Create the connection and open a new connection to the file
            mySQLdbConnection = GetSQLiteConnection(theDBfile, thePassword)
            If mySQLdbConnection Is Nothing Then
                AddError("SQLite- Unable to open access from the database. Exporting database to CSV operation stopped.|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLdbConnection)
            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating SQLite command operation failed. Exporting database to CSV operation stopped.|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            mySQLcmd.CommandText = "SELECT * FROM sqlite_master WHERE type='table'"
            Dim tablesListDict As Dictionary(Of Integer, String) = ReadSQLtoList(mySQLcmd, True)
            For Each TableContentRow As String In tablesListDict.Values

                Dim tableName As String = Split(TableContentRow, "]|[")(1)
                Dim primary As String = String.Empty

                ' check excluded tables
                If excludedTables IsNot Nothing AndAlso excludedTables.Contains(tableName) Then
                    Continue For
                End If

                ' Header content
                Dim theHeader As String = Split(TableContentRow, "]|[")(4)
                ' The header is taken from the CREATE text, not from the query, so it lists
                ' declared columns in declaration order. This matches the column order of SELECT
                ' *.
                Dim theValueheader As String = StrBefore(StrAfter(theHeader.Replace(vbCrLf, "").Replace(vbTab, ""), "("), ")")
                Dim theColumns As String() = Split(theValueheader, ",")

                For Each theColumnName As String In theColumns
                    primary &= StrBefore(StrAfter(theColumnName, "`"), "`") & theSeparator
                Next
                ' remove last separator
                primary = primary.Remove(primary.LastIndexOf(theSeparator), 1)

                ' add header content to buffer
                theXMLfile.AppendLine(primary)

                ' get records list
                For Each theRecord As String In GetSQLiteTableContent(mySQLdbConnection, tableName, "*", True, theSeparator).Values
                    theXMLfile.AppendLine(theRecord)
                Next

                ' save file
                File.WriteAllText(CheckPath(theDirectory, False, Nothing) & tableName & ".csv", theXMLfile.ToString, Encoding.Default)
                ' The buffer is reused for the next table, so it must be emptied after each file.
                theXMLfile.Clear()

            Next ' Next table name
            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- exporting database to CSV operation failed: " & theDirectory & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' clear file buffer
            theXMLfile = Nothing

            If mySQLcmd IsNot Nothing Then
                mySQLcmd.Dispose()
            End If
            mySQLcmd = Nothing

            If mySQLdbConnection IsNot Nothing Then
                mySQLdbConnection.Close()
            End If
            mySQLdbConnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Import a series of CSV/TXT files to a SQLite Dabavase.
    ''' The separtor must be the same for all the CSV files.
    ''' There is no merging of the SQLite Database content following the files.
    ''' </summary>
    ''' <param name="theDBfile">SQLite file to receive the importation</param>
    ''' <param name="thePassword">DB password to open the Database</param>
    ''' <param name="theDirectory">Directory that receive the importation</param>
    ''' <param name="theSeparator">content separator of the CSV/TX files</param>
    ''' <param name="excludedTables">filename list to exclude for importing</param>
    ''' <param name="idColumns">Array of the SQLite Table name of the column Primary Id. This column is renumbered</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteImportCSV(ByVal theDBfile As String,
                                    ByVal thePassword As String,
                                    ByVal theDirectory As String,
                                    Optional ByVal theSeparator As String = ";",
                                    Optional ByVal excludedTables As String() = Nothing,
                                    Optional ByVal idColumns As String() = Nothing,
                                    Optional ByVal relColTable As String() = Nothing) As Boolean

        ' Declared outside the loop so the catch block can report which table was being imported
        ' when the exception hit.
        Dim tableName As String = String.Empty

        ' Maps "old id & table name" to the new id given to that row. It lives across all tables
        ' of one import, so a foreign key read in a later table can be rewritten to an id
        ' renumbered in an earlier one. An empty value means the id has not been changed yet.
        Dim consolidedIdList As Dictionary(Of String, String) = Nothing

        Dim mySQLdbConnection As SQLiteConnection = Nothing
        Dim mySQLcmd As SQLiteCommand = Nothing

        Dim functionReturnValue As Boolean = False

        Try

            If Not Directory.Exists(theDirectory) Then
                AddError("SQLite- Unable to import database. Directory does not exist.|" & theDirectory, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' Create the connection and open a new connection to the file
            mySQLdbConnection = GetSQLiteConnection(theDBfile, thePassword)
            If mySQLdbConnection Is Nothing Then
                AddError("SQLite- Unable to open access from the database. Unable to import files content.|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLdbConnection)
            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating SQLite command operation failed. Unable to import database.|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            mySQLcmd.CommandText = "SELECT * FROM sqlite_master WHERE type='table'"
            Dim tablesListDict As Dictionary(Of Integer, String) = ReadSQLtoList(mySQLcmd, True)
            ' Tables are visited in sqlite_master order. A foreign key can only be remapped if its
            ' referenced table comes earlier in this order.
            For Each TableContentRow As String In tablesListDict.Values

                ' get the Table name (stored in second field) :
                'for CREATE, TYPE='table', NAME='bookmark', TBL_NAME='bookmark', ROOTPAGE='3', SQL='"bookmark" ("columnid"	BIGINT, "columnlabel"	TEXT, PRIMARY KEY("columnid"))'
                tableName = Split(TableContentRow, "]|[")(1)

                ' check excluded tables
                If excludedTables IsNot Nothing AndAlso excludedTables.Contains(tableName) Then
                    ' Excluded names are matched exactly and case-sensitively against the table
                    ' name.
                    Continue For
                End If

                ' check file
                Dim theFilepath As String = CheckPath(theDirectory, False, Nothing) & tableName & ".csv"
                ' A table with no matching "<table>.csv" in the directory is skipped without a log
                ' entry.
                If Not File.Exists(theFilepath) Then
                    Continue For
                End If

                ' get file table content
                Dim myDatatable As DataTable = ImportCSVfileToDataTable(theFilepath, True, False, theSeparator, Nothing)
                If myDatatable Is Nothing Then
                    AddError("SQLite- laoding CSV content operation failed.|" & theFilepath, False, False, True, True, TypeOfLog.Error)
                    Continue For
                End If

                ' get array of SQlite columns
                Dim DBfields As String = Split(TableContentRow, "]|[")(4).Replace(vbCrLf, "").Replace(vbTab, "")
                Dim columnList As String() = Split((StrBefore(StrAfter(DBfields, "("), ")")), ",")

                ' clean Database columns list
                For x As Integer = 0 To columnList.Count - 1
                    'format `columnid`	INTEGER into columnid
                    columnList(x) = StrBefore(StrAfter(columnList(x), "`"), "`")

                    ' check if table content has the database column
                    If Not myDatatable.Columns.Contains(columnList(x)) Then
                        ' create new string column in Table DB
                        myDatatable.Columns.Add(New DataColumn(columnList(x), GetType(String)))
                    End If
                Next

                ' check if some columns are automatic indexes in Table DB
                Dim consolidedIdDict As Dictionary(Of Integer, String) = Nothing
                ' Only the first idColumns entry found in the CSV is loaded from the database, one
                ' value per dictionary entry. When none is found, consolidedIdDict stays Nothing
                ' and no renumbering happens for this table.
                If idColumns IsNot Nothing Then
                    ' get the content of the idcolumn DB column
                    For Each item As String In idColumns
                        If myDatatable.Columns.Contains(item) Then
                            ' No OneLineOneRecord argument, so each existing id is its own
                            ' dictionary entry and ContainsValue can test single ids.
                            consolidedIdDict = GetSQLiteTableContent(mySQLdbConnection, tableName, item, , "]|[")
                            Exit For
                        End If
                    Next
                End If

                ' insert row per row
                For Each myrow As DataRow In myDatatable.Rows

                    Dim fields As String = String.Empty
                    For y As Integer = 0 To myrow.Table.Columns.Count - 1
                        ' test if the CSV file column exists in the Database Table
                        If Not columnList.Contains(myrow.Table.Columns(y).ColumnName) Then
                            AddError("SQLite- inserting value column operation failed. Column Database Table does not exist: " & myrow.Table.Columns(y).ColumnName & "/" & myrow(y).ToString & "|" & tableName, False, False, True, True, TypeOfLog.Error)
                            ' A CSV column the table lacks is logged and left out of both the
                            ' value list and the parameters for this row.
                            Continue For
                        End If
                        ' The INSERT has no column list, so SQLite binds these parameters by
                        ' position. The CSV columns must be in table column order, and the columns
                        ' appended above come last.
                        fields &= If(Len(fields) > 0, ",", "") & "@" & myrow.Table.Columns(y).ColumnName

                        ' check if column is ID SQLite table column
                        ' if some record ID DB already exist, rebuild a ID number avoiding duplication
                        If idColumns IsNot Nothing And consolidedIdDict IsNot Nothing AndAlso idColumns.Contains(myrow.Table.Columns(y).ColumnName) Then

                            ' pointer to add the associated ID in the merged DB list
                            Dim addToConsolidedDB As Boolean = True

                            Dim isKeyColumn As Boolean = False

                            ' When relColTable is defined with values
                            ' check if Datatable column content EXIST in consolidated DB or not when ID column is foreign Key
                            ' if is foreign Key, prepare replacement
                            Dim newIdConsolidedDB As String = Nothing
                            ' Each relColTable entry is "columnName]|[tableName". If tableName is
                            ' the table being imported, the column is that table's own key: its
                            ' ids are recorded and renumbered. If it names another table, the
                            ' column is a foreign key into that table: it is not renumbered, only
                            ' replaced from consolidedIdList.
                            If relColTable IsNot Nothing Then
                                For Each colName_tableName As String In relColTable
                                    If Split(colName_tableName, "]|[")(0) = myrow.Table.Columns(y).ColumnName Then
                                        ' add ID to the consolidedDB only for the own Table primary Key 
                                        addToConsolidedDB = If(Split(colName_tableName, "]|[")(1) = tableName, True, False)
                                        isKeyColumn = If(Split(colName_tableName, "]|[")(1) = tableName, True, False)

                                        ' to replace with the new ID in the merged DB in case of foreign key
                                        newIdConsolidedDB = If(isKeyColumn, Nothing, Split(colName_tableName, "]|[")(1))
                                        Exit For
                                    End If
                                Next
                            End If

                            ' build the consolidated Database Key Number list
                            Dim valueColumnId As String = myrow(y).ToString & tableName
                            If isKeyColumn Then
                                If consolidedIdList Is Nothing Then
                                    consolidedIdList = New Dictionary(Of String, String)
                                End If
                                ' Dictionary.Add throws on a repeated key. A key id appearing
                                ' twice in one table's CSV ends the whole import through the outer
                                ' catch.
                                consolidedIdList.Add(valueColumnId, String.Empty)
                            End If

                            ' If Key Number exist in DB do a new ID
                            If addToConsolidedDB Then
                                ' check if a new ID must be got
                                Do While consolidedIdDict.ContainsValue(myrow(y).ToString)
                                    myrow(y) = BuildSQLiteId()
                                Loop
                            End If

                            ' add ID number to Database id list
                            If Not consolidedIdDict.ContainsValue(myrow(y).ToString) Then
                                ' Recording the id here keeps later rows of the same CSV from
                                ' reusing it. The keys from ReadSQLtoList run 1..Count, so Count +
                                ' 1 stays unique.
                                consolidedIdDict.Add(consolidedIdDict.Count + 1, myrow(y).ToString)
                            End If

                            ' Add the key Id to the consolidedDB
                            If isKeyColumn Then
                                If consolidedIdList.ContainsKey(valueColumnId) Then
                                    ' valueColumnId still holds the original id. If the current
                                    ' value equals it, the row kept its id and no mapping is
                                    ' needed. Otherwise, old id maps to new id for foreign keys
                                    ' read later.
                                    If valueColumnId = myrow(y).ToString & tableName Then
                                        ' no renumbering then removing is enough
                                        consolidedIdList.Remove(valueColumnId)
                                    Else
                                        consolidedIdList.Item(valueColumnId) = myrow(y).ToString
                                    End If
                                End If
                            Else
                                ' This part is necessary when a foreign is found in another table before the ID column has been renumbered
                                ' Replace the foreign ID key
                                Dim key As String = myrow(y).ToString & newIdConsolidedDB
                                If consolidedIdList IsNot Nothing AndAlso consolidedIdList.ContainsKey(key) Then
                                    myrow(y) = consolidedIdList.Item(key)
                                End If
                            End If
                        End If

                        ' add parameter value
                        mySQLcmd.Parameters.AddWithValue("@" & myrow.Table.Columns(y).ColumnName, myrow(y))

                    Next

                    ' build the SQLite add row command
                    mySQLcmd.CommandText = String.Format("BEGIN TRANSACTION; INSERT INTO {0} VALUES ({1}); COMMIT;", QuoteSQLiteName(tableName), fields)

                    ' insert the record to the SQLiteTable
                    mySQLcmd.ExecuteNonQuery()

                Next

            Next

            ' True means the loop finished. Rows skipped or columns left out along the way were
            ' only logged.
            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- importing CSV content to current database operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally

            If mySQLcmd IsNot Nothing Then
                mySQLcmd.Dispose()
            End If
            mySQLcmd = Nothing

            If mySQLdbConnection IsNot Nothing Then
                mySQLdbConnection.Close()
            End If
            mySQLdbConnection = Nothing

            ' clear ID list
            If consolidedIdList IsNot Nothing Then
                consolidedIdList.Clear()
            End If
            consolidedIdList = Nothing

        End Try

        Return functionReturnValue

    End Function

#Region "SQLite build id"

    ''' <summary>
    ''' Build an new ID number using the current date.
    ''' the build elements are YYYYMMDDhhmmss
    ''' </summary>
    ''' <returns>String</returns>
    Public Function BuildSQLiteId() As String

        Dim functionReturnValue As String = Nothing
        Dim NewID As Long = Nothing

        Try
            ' The parts are concatenated without zero padding, then parsed as a number. Month 1
            ' day 12 and month 11 day 2 both give "112", so ids from different moments can match
            ' and their length varies. Year 4 digits, five 2-digit parts and 3-digit milliseconds
            ' make at most 17 digits, which fits in a Long. Uniqueness is left to callers that
            ' check against existing ids.
            NewID = CLng(Val(Microsoft.VisualBasic.Now.Year & Microsoft.VisualBasic.Now.Month & Microsoft.VisualBasic.Now.Day & Microsoft.VisualBasic.Now.Hour & Microsoft.VisualBasic.Now.Minute & Microsoft.VisualBasic.Now.Second & Microsoft.VisualBasic.Now.Millisecond))
            functionReturnValue = NewID.ToString
        Catch ex As Exception
            AddError("SQLite- building ID number operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Build unique ID number using the current date compared with the list of ID numbers.
    ''' </summary>
    ''' <param name="theDBfile">SQLite file to read</param>
    ''' <param name="passwordDB">Password access to the database</param>
    ''' <param name="tableName">Table Name to check ID</param>
    ''' <param name="columnId">Column with the ID number list</param>
    ''' <returns>String/Nothing</returns>
    Public Function BuildSQLiteUniqId(ByVal theDBfile As String, ByVal passwordDB As String, ByVal tableName As String, ByVal columnId As String) As String

        Dim functionReturnValue As String = Nothing

        Try
            ' build ID
            functionReturnValue = BuildSQLiteId()

            ' get id list
            Dim myList As Dictionary(Of Integer, String) = GetSQLiteColumnContent(theDBfile, passwordDB, tableName, columnId)
            ' If the column cannot be read, the first generated id is returned unchecked.
            If myList IsNot Nothing Then
                ' Calls within the same millisecond return the same id. This loop spins until the
                ' time changes enough to produce a value not in the list.
                Do While myList.ContainsValue(functionReturnValue)
                    functionReturnValue = BuildSQLiteId()
                Loop
            End If

        Catch ex As Exception
            AddError("SQLite- building ID number operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Check if a Table ID number exists in DB
    ''' </summary>
    ''' <param name="idValue">ID to check</param>
    ''' <param name="theDBfile">SQLite file to read</param>
    ''' <param name="passwordDB">Password access to the database</param>
    ''' <param name="tableName">DB Table name to check ID</param>
    ''' <param name="columnId">Column in the DB Table with the ID number list</param>
    ''' <returns>Boolean</returns>
    Public Function CheckUniqIdFromSQLiteTable(ByVal idValue As String, ByVal theDBfile As String, ByVal passwordDB As String, ByVal tableName As String, ByVal columnId As String) As Boolean

        Dim functionReturnValue As Boolean = False

        Try
            ' get id list from DB
            Dim myList As Dictionary(Of Integer, String) = GetSQLiteColumnContent(theDBfile, passwordDB, tableName, columnId)
            ' Nothing also comes back when the file or table cannot be read, and that case is
            ' treated as unique too. An empty table gives an empty dictionary, so it reaches the
            ' ContainsValue test and is unique as well.
            If myList Is Nothing Then
                ' if DB Table is empty it is unique on this Table
                functionReturnValue = True
                Exit Try
            End If

            ' String comparison, so "012" and "12" count as different ids.
            functionReturnValue = Not myList.ContainsValue(idValue)

        Catch ex As Exception
            AddError("SQLite- checking ID from Table operation failed: " & tableName & "/" & columnId & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

#End Region

#Region "SQLite set"

    ''' <summary>
    ''' DELETE a record in SQLite table
    ''' </summary>
    ''' <param name="mySQLconnection">DB connection</param>
    ''' <param name="tableName">DB table name</param>
    ''' <param name="columnID">Unique column name</param>
    ''' <param name="recordID">Unique value</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteDeleteRecord(ByRef mySQLconnection As SQLiteConnection,
                                       ByVal tableName As String,
                                       ByVal columnID As String,
                                       ByVal recordID As String) As Boolean

        Dim functionReturnValue As Boolean = False

        Try
            If mySQLconnection Is Nothing Then Exit Try
            ' All three values must be non-empty. recordID is passed as a parameter, and table and
            ' column names are quoted by QuoteSQLiteName.
            If Len(tableName) <= 0 Or Len(columnID) <= 0 Or Len(recordID) <= 0 Then Exit Try

            ' delete item
            Dim commandParameters As New Dictionary(Of String, Object) From {{"@recordID", recordID}}
            ' True only if at least one row was deleted. A missing record and a failed command
            ' (-1) both give False.
            If ExecSQLiteCommand(mySQLconnection, "BEGIN TRANSACTION; DELETE FROM " & QuoteSQLiteName(tableName) & " WHERE " & QuoteSQLiteName(columnID) & " = @recordID; COMMIT;", commandParameters) > 0 Then
                functionReturnValue = True
            End If

        Catch ex As Exception
            AddError("SQLite- deleting SQLite record value operation failed: " & tableName & "/" & columnID & "/" & recordID & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function
    ''' <summary>
    ''' DELETE a record in SQLite table
    ''' </summary>
    ''' <param name="theDBfile">DB file name to open</param>
    ''' <param name="passwordDB">DB password to open the file, if necessary</param>
    ''' <param name="tableName">DB table name</param>
    ''' <param name="columnName">DB column name to delete record read access</param>
    ''' <param name="recordID">Unique record identifier</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteDeleteRecord(ByVal theDBfile As String,
                                       ByVal passwordDB As String,
                                       ByVal tableName As String,
                                       ByVal columnName As String,
                                       ByVal recordID As String) As Boolean

        Dim functionReturnValue As Boolean = False

        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            If Len(theDBfile) <= 0 Then Exit Try
            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            functionReturnValue = SQLiteDeleteRecord(mySQLconnection, tableName, columnName, recordID)

        Catch ex As Exception
            AddError("SQLite- deleting SQLite record operation failed: " & tableName & "/" & columnName & "/" & recordID & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' UPDATE a record in SQLite table
    ''' </summary>
    ''' <param name="mySQLconnection">Pointer to SQLite Database access</param>
    ''' <param name="tableName">SQLite Database table name</param>
    ''' <param name="columnName">SQLite Database column name to update record read access</param>
    ''' <param name="newValue">New value of the pointed SQLite Database column</param>
    ''' <param name="columnID">Unique column name to identify the record to update</param>
    ''' <param name="recordID">Unique record identifier</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteUpdateRecord(ByRef mySQLconnection As SQLiteConnection,
                                       ByVal tableName As String,
                                       ByVal columnName As String,
                                       ByVal newValue As String,
                                       ByVal columnID As String,
                                       ByVal recordID As String) As Boolean

        Dim functionReturnValue As Boolean = False

        Try
            If mySQLconnection Is Nothing Then Exit Try
            If Len(tableName) <= 0 Or Len(columnName) <= 0 Then Exit Try

            ' update one value
            ' "BEGIN TRANSACTION; UPDATE table SET field_name = value WHERE  record_id = this_record; COMMIT;"
            Dim commandParameters As New Dictionary(Of String, Object) From {{"@newValue", If(newValue, String.Empty)}}
            ' The WHERE clause is added only when both columnID and recordID are non-empty. If
            ' either is missing, the new value is written to every row of the column.
            If Len(columnID) > 0 And Len(recordID) > 0 Then
                commandParameters.Add("@recordID", recordID)
            End If
            If ExecSQLiteCommand(mySQLconnection, "BEGIN TRANSACTION; UPDATE " & QuoteSQLiteName(tableName) & " SET " & QuoteSQLiteName(columnName) & " = @newValue" & _
                                 If(Len(columnID) > 0 And Len(recordID) > 0, " WHERE " & QuoteSQLiteName(columnID) & " = @recordID;", ";") & " COMMIT;", commandParameters) > 0 Then
                ' True only if at least one row changed. A WHERE that matches nothing gives False.
                functionReturnValue = True
            End If

        Catch ex As Exception
            AddError("SQLite- updating SQLite record value operation failed: " & tableName & "/" & columnName & " - " & recordID & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function
    ''' <summary>
    ''' UPDATE a record in SQLite table
    ''' </summary>
    ''' <param name="mySQLconnection">Pointer to SQLite Database access</param>
    ''' <param name="tableName">SQLite Database table name</param>
    ''' <param name="columnsName">SQLite Database Dictionary column name(s) to update record read access</param>
    ''' <param name="columnID">Unique column name to identify the record to update</param>
    ''' <param name="recordID">Unique record identifier</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteUpdateRecord(ByRef mySQLconnection As SQLiteConnection,
                                       ByVal tableName As String,
                                       ByVal columnsName As Dictionary(Of String, String),
                                       ByVal columnID As String,
                                       ByVal recordID As String) As Boolean

        Dim functionReturnValue As Boolean = False

        Try
            If mySQLconnection Is Nothing Or columnsName Is Nothing Then Exit Try
            ' Unlike the single-column overload, this one refuses to run without columnID and
            ' recordID, so it never updates a whole table.
            If Len(tableName) <= 0 Or columnsName.Count <= 0 Or Len(columnID) <= 0 Or Len(recordID) <= 0 Then Exit Try

            ' update one or more value
            ' build columns
            Dim columns As String = Nothing
            Dim commandParameters As New Dictionary(Of String, Object)
            For Each columnName As String In columnsName.Keys
                ' The parameter index is read from commandParameters.Count before the Add on the
                ' next line, so the SQL name and the parameter name match. For keys a and b: "a" =
                ' @value0,"b" = @value1.
                columns &= If(Len(columns) > 0, ",", "") & QuoteSQLiteName(columnName) & " = @value" & commandParameters.Count
                commandParameters.Add("@value" & commandParameters.Count, If(columnsName.Item(columnName), String.Empty))
            Next
            ' Added after the loop so it does not shift the @valueN numbering.
            commandParameters.Add("@recordID", recordID)

            ' "BEGIN TRANSACTION; UPDATE table SET field_name = value WHERE  record_id = this_record; COMMIT;"
            If ExecSQLiteCommand(mySQLconnection, "BEGIN TRANSACTION; UPDATE " & QuoteSQLiteName(tableName) & " SET " & columns & " WHERE " & QuoteSQLiteName(columnID) & " = @recordID; COMMIT;", commandParameters) > 0 Then
                functionReturnValue = True
            End If

        Catch ex As Exception
            AddError("SQLite- updating SQLite record values operation failed: " & tableName & " - " & recordID & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' UPDATE a record in SQLite table
    ''' </summary>
    ''' <param name="theDBfile">SQLite database file</param>
    ''' <param name="passwordDB">SQLite database file password</param>
    ''' <param name="tableName">SQLite Database table name</param>
    ''' <param name="columnName">SQLite Database column name to update record read access</param>
    ''' <param name="newValue">New value of the pointed SQLite Database column</param>
    ''' <param name="columnID">Unique column name to identify the record to update</param>
    ''' <param name="recordID">Unique record identifier</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteUpdateRecord(ByVal theDBfile As String,
                                       ByVal passwordDB As String,
                                       ByVal tableName As String,
                                       ByVal columnName As String,
                                       ByVal newValue As String,
                                       ByVal columnID As String,
                                       ByVal recordID As String) As Boolean

        ' to operate on all others database file operation
        Dim functionReturnValue As Boolean = False

        ' this is the one open based on file name link to read it
        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            If Len(theDBfile) <= 0 Then Exit Try

            ' open the connection
            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            functionReturnValue = SQLiteUpdateRecord(mySQLconnection, tableName, columnName, newValue, columnID, recordID)

        Catch ex As Exception
            AddError("SQLite- updating SQLite record operation failed: " & tableName & "/" & columnName & " - " & recordID & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function
    ''' <summary>
    ''' UPDATE a record in SQLite table
    ''' </summary>
    ''' <param name="theDBfile">SQLite database file</param>
    ''' <param name="passwordDB">SQLite database file password</param>
    ''' <param name="tableName">SQLite Database table name</param>
    ''' <param name="columnsName">SQLite Database Dictionary column name(s) to update record read access</param>
    ''' <param name="columnID">Unique column name to identify the record to update</param>
    ''' <param name="recordID">Unique record identifier</param>
    ''' <returns>Boolean</returns>
    Public Function SQLiteUpdateRecord(ByVal theDBfile As String,
                                       ByVal passwordDB As String,
                                       ByVal tableName As String,
                                       ByVal columnsName As Dictionary(Of String, String),
                                       ByVal columnID As String,
                                       ByVal recordID As String) As Boolean

        ' to operate on all others database file operation
        Dim functionReturnValue As Boolean = False

        ' this is the one open based on file name link to read it
        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            If Len(theDBfile) <= 0 Then Exit Try

            ' open the connection
            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            functionReturnValue = SQLiteUpdateRecord(mySQLconnection, tableName, columnsName, columnID, recordID)

        Catch ex As Exception
            AddError("SQLite- updating SQLite record values operation failed: " & tableName & " - " & recordID & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Get the SQLite column content following a ID column and a record ID.
    ''' </summary>
    ''' <param name="theDBfile">Pointer to the SQLite file Name</param>
    ''' <param name="passwordDB">DB password if necessary</param>
    ''' <param name="tableName">SQLite Database table name</param>
    ''' <param name="columnName">SQLite Database column name to get read access to the whole column</param>
    ''' <param name="columnID">Existing SQLite Database Name to read access the pointed value</param>
    ''' <param name="recordID">Unique SQLite Database Value to read access the pointed value</param>
    ''' <returns>Dictionary(Of Integer, String) / Nothing</returns>
    Public Function GetSQLiteColumnContent(ByVal theDBfile As String, ByVal passwordDB As String, ByVal tableName As String, ByVal columnName As String, ByVal columnID As String, ByVal recordID As String) As Dictionary(Of Integer, String)

        Dim functionReturnValue As Dictionary(Of Integer, String) = Nothing

        ' this is the one open based on file name link to read it
        Dim mySQLconnection As SQLiteConnection = Nothing

        Try

            If Len(theDBfile) <= 0 Then Exit Try
            If Len(tableName) <= 0 Then Exit Try

            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            ' Result is one dictionary entry per column per matching row, numbered from 1.
            functionReturnValue = GetSQLiteRecordContent(mySQLconnection, tableName, columnName, columnID, recordID)

        Catch ex As Exception
            AddError("SQLite- getting SQLite columns content from id operation failed: " & tableName & " - " & recordID & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' close connection before exit
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Read the content in a SQLite table
    ''' </summary>
    ''' <param name="theDBfile">SQLite database file</param>
    ''' <param name="passwordDB">SQLite database password if necessary</param>
    ''' <param name="tableName">SQLite table name to read</param>
    ''' <param name="columnName">SQLite column name to read, all columns if *</param>
    ''' <param name="OneLineOneRecord">Return one Dictionary value per record</param>
    ''' <returns>Dictionary(Of Integer, String) / Nothing</returns>
    Public Function GetSQLiteColumnContent(ByVal theDBfile As String,
                                           ByVal passwordDB As String,
                                           ByVal tableName As String,
                                           Optional ByVal columnName As String = "*",
                                           Optional ByVal OneLineOneRecord As Boolean = False) As Dictionary(Of Integer, String)

        Dim functionReturnValue As Dictionary(Of Integer, String) = Nothing

        ' this is the one open based on file name link to read it
        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            If Len(theDBfile) <= 0 Then Exit Try
            If Len(tableName) <= 0 Then Exit Try

            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            ' Uses one value per entry unless OneLineOneRecord is True, in which case each row is
            ' one entry with values joined by "]|[".
            functionReturnValue = GetSQLiteTableContent(mySQLconnection, tableName, columnName, OneLineOneRecord, "]|[")

        Catch ex As Exception
            AddError("SQLite- getting SQLite column content operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' close connection before exit
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Opens the file, reads columnName, or every column with "*", optionally filtered by columnID
    ''' = recordID, and returns each row as a list of string values keyed 1..n.
    ''' </summary>
    Public Function GetSQLiteColumnContentList(ByVal theDBfile As String,
                                               ByVal passwordDB As String,
                                               ByVal tableName As String,
                                               ByVal columnName As String,
                                               Optional ByVal columnID As String = Nothing,
                                               Optional ByVal recordID As String = Nothing) As Dictionary(Of Integer, List(Of Object))

        Dim functionReturnValue As Dictionary(Of Integer, List(Of Object)) = Nothing

        ' this is the one open based on file name link to read it
        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            If Len(theDBfile) <= 0 Then Exit Try
            If Len(tableName) <= 0 Then Exit Try

            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            functionReturnValue = GetSQLiteTableContentList(mySQLconnection, tableName, columnName, columnID, recordID)

        Catch ex As Exception
            AddError("SQLite- getting SQLite column content list operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' close connection before exit
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Read the content in a SQLite table
    ''' </summary>
    ''' <param name="theDBfile">SQLite database file</param>
    ''' <param name="passwordDB">SQLite database password if necessary</param>
    ''' <param name="tableName">SQLite table name to read</param>
    ''' <param name="OneLineOneRecord">Return one Dictionary value per record</param>
    ''' <returns>Dictionary(Of String, String) / Nothing</returns>
    Public Function GetSQLiteTableContentList(ByRef theDBfile As String,
                                              ByVal passwordDB As String,
                                              ByVal tableName As String,
                                              Optional ByVal OneLineOneRecord As Boolean = True) As Dictionary(Of String, String)

        Dim functionReturnValue As Dictionary(Of String, String) = Nothing

        Try
            If Len(theDBfile) <= 0 Or Len(tableName) <= 0 Then Exit Try

            ' get the list from the table
            Dim sqldialog As Dictionary(Of Integer, String) = GetSQLiteTableContent(theDBfile, passwordDB, tableName, OneLineOneRecord)
            If sqldialog Is Nothing Then Exit Try

            ' reorder dictionary
            functionReturnValue = New Dictionary(Of String, String)
            For Each item As String In sqldialog.Values
                Dim label As String = Split(item, "]|[")(0)
                Dim content As String = Split(item, "]|[")(1)
                ' When a label repeats, the first row wins and later ones are dropped.
                If Not functionReturnValue.ContainsKey(label) Then
                    functionReturnValue.Add(label, content)
                End If
            Next

        Catch ex As Exception
            AddError("SQLite- getting SQLite table content list operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Opens the file, reads every column of the table and closes the connection again. The row
    ''' format follows OneLineOneRecord as in ReadSQLtoList.
    ''' </summary>
    Public Function GetSQLiteTableContent(ByRef theDBfile As String,
                                          ByVal passwordDB As String,
                                          ByVal tableName As String,
                                          Optional ByVal OneLineOneRecord As Boolean = False) As Dictionary(Of Integer, String)

        Dim functionReturnValue As Dictionary(Of Integer, String) = Nothing

        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            ' get the content of the record # for the table name
            If Len(theDBfile) <= 0 Or Len(tableName) <= 0 Then Exit Try

            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            functionReturnValue = GetSQLiteTableContent(mySQLconnection, tableName, OneLineOneRecord)

        Catch ex As Exception
            AddError("SQLite- getting SQLite table content operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
                mySQLconnection.Dispose()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function
    ''' <summary>
    ''' Reads every column of the table on an already open connection, with "]|[" as the value
    ''' separator.
    ''' </summary>
    Public Function GetSQLiteTableContent(ByRef mySQLconnection As SQLiteConnection,
                                          ByVal tableName As String,
                                          Optional ByVal OneLineOneRecord As Boolean = False) As Dictionary(Of Integer, String)

        Dim functionReturnValue As Dictionary(Of Integer, String) = Nothing

        Try
            ' get the content of the record # for the table name
            If mySQLconnection Is Nothing Or Len(tableName) <= 0 Then Exit Try

            ' get the whole of the record content
            functionReturnValue = GetSQLiteTableContent(mySQLconnection, tableName, "*", OneLineOneRecord, "]|[")

        Catch ex As Exception
            AddError("SQLite- selecting SQLite table content operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Get a SQLite Table Row record content for a defined column.
    ''' </summary>
    ''' <param name="mySQLconnection">SQLite Database access</param>
    ''' <param name="tableName">Pointed SQLite Table name</param>
    ''' <param name="columnName">SQLite Table column name to get access. If Nothing, all columns</param>
    ''' <param name="columnID">Existing SQLite Table column name to read access the pointed value</param>
    ''' <param name="recordID">Unique SQLite Table column value to read access the pointed value </param>
    ''' <returns>Dictionary(Of Integer, String) / Nothing</returns>
    Public Function GetSQLiteRecordContent(ByRef mySQLconnection As SQLiteConnection,
                                           ByVal tableName As String, ByVal columnName As String,
                                           ByVal columnID As String, ByVal recordID As String) As Dictionary(Of Integer, String)

        Dim functionReturnValue As Dictionary(Of Integer, String) = Nothing

        Dim mySQLcmd As SQLiteCommand = Nothing

        Try
            If mySQLconnection Is Nothing Then Exit Try
            If Len(tableName) <= 0 Or Len(columnName) <= 0 Then Exit Try
            If Len(columnID) <= 0 Then Exit Try

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLconnection)

            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating SQLite command operation failed: " & tableName & " - " & recordID, False, False, True, True, TypeOfLog.Error)
            End If

            ' recordID Nothing is compared as an empty string, so it matches rows whose id is ''
            ' rather than NULL.
            mySQLcmd.CommandText = "SELECT " & QuoteSQLiteColumns(columnName) & " FROM " & QuoteSQLiteName(tableName) & " WHERE " & QuoteSQLiteName(columnID) & " = @recordID"
            mySQLcmd.Parameters.AddWithValue("@recordID", If(recordID, String.Empty))
            ' Always one value per entry. Entries 1..n run column by column, then row by row.
            functionReturnValue = ReadSQLtoList(mySQLcmd, False)

        Catch ex As Exception
            AddError("SQLite- selecting SQLite record content operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' dispose command
            If mySQLcmd IsNot Nothing Then
                mySQLcmd.Dispose()
            End If
            mySQLcmd = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Get a SQLite Table Row record content List for a defined column.
    ''' </summary>
    ''' <param name="mySQLconnection">SQLite Database access</param>
    ''' <param name="tableName">Pointed SQLite Table name</param>
    ''' <param name="columnID">Existing SQLite Table column name to read access the pointed value</param>
    ''' <param name="recordID">Unique SQLite Table Value to read access the pointed value </param>
    ''' <returns>Dictionary(Of Integer, List(Of Object)) / Nothing</returns>
    Public Function GetSQLiteTableContentList(ByRef mySQLconnection As SQLiteConnection,
                                              ByVal tableName As String,
                                              Optional ByVal columnID As String = Nothing,
                                              Optional ByVal recordID As String = Nothing) As Dictionary(Of Integer, List(Of Object))

        Dim functionReturnValue As Dictionary(Of Integer, List(Of Object)) = Nothing

        Try
            ' get the content of the record # for the table name
            If mySQLconnection Is Nothing Then Exit Try
            If Len(tableName) <= 0 Then Exit Try

            ' get the whole of the record content
            functionReturnValue = GetSQLiteTableContentList(mySQLconnection, tableName, "*", columnID, recordID)

        Catch ex As Exception
            AddError("SQLite- selecting SQLite table content list operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Reads one column, or all with "*", of every row. theSeparator only matters when
    ''' OneLineOneRecord is True. The connection is left open for the caller.
    ''' </summary>
    Public Function GetSQLiteTableContent(ByRef mySQLconnection As SQLiteConnection,
                                          ByVal tableName As String, ByVal columnName As String,
                                          Optional ByVal OneLineOneRecord As Boolean = False,
                                          Optional ByVal theSeparator As String = "]|[") As Dictionary(Of Integer, String)

        Dim functionReturnValue As Dictionary(Of Integer, String) = Nothing

        Dim mySQLcmd As SQLiteCommand = Nothing

        Try
            ' get the content of the records for the table name
            If mySQLconnection Is Nothing Then Exit Try
            If Len(tableName) <= 0 Or Len(columnName) <= 0 Then Exit Try

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLconnection)

            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating SQLite command operation failed: " & tableName & "/" & columnName, False, False, True, True, TypeOfLog.Error)
            End If

            mySQLcmd.CommandText = "BEGIN TRANSACTION; SELECT " & QuoteSQLiteColumns(columnName) & " FROM " & QuoteSQLiteName(tableName) & "; COMMIT;"

            ' execute the command and read the result
            functionReturnValue = ReadSQLtoList(mySQLcmd, OneLineOneRecord, theSeparator)

        Catch ex As Exception
            AddError("SQLite- selecting SQLite column content operation failed: " & tableName & "/" & columnName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' dispose command
            If mySQLcmd IsNot Nothing Then
                mySQLcmd.Dispose()
            End If
            mySQLcmd = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Reads one column, or all with "*", as lists of values. The filter applies only when columnID
    ''' is given, and a Nothing recordID then matches ''.
    ''' </summary>
    Public Function GetSQLiteTableContentList(ByRef mySQLconnection As SQLiteConnection,
                                              ByVal tableName As String, ByVal columnName As String,
                                              Optional ByVal columnID As String = Nothing,
                                              Optional ByVal recordID As String = Nothing) As Dictionary(Of Integer, List(Of Object))

        Dim functionReturnValue As Dictionary(Of Integer, List(Of Object)) = Nothing

        Dim mySQLcmd As SQLiteCommand = Nothing

        Try
            ' get the content of the record # for the table name
            If mySQLconnection Is Nothing Then Exit Try
            If Len(tableName) <= 0 Or Len(columnName) <= 0 Then Exit Try

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLconnection)

            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating SQLite command list operation failed: " & tableName & "/" & columnName, False, False, True, True, TypeOfLog.Error)
            End If

            ' Without columnID the whole table is returned and recordID is ignored.
            mySQLcmd.CommandText = "SELECT " & QuoteSQLiteColumns(columnName) & " FROM " & QuoteSQLiteName(tableName) & If(Len(columnID) > 0, " WHERE " & QuoteSQLiteName(columnID) & " = @recordID", "")
            If Len(columnID) > 0 Then
                mySQLcmd.Parameters.AddWithValue("@recordID", If(recordID, String.Empty))
            End If
            functionReturnValue = ReadSQLtoListList(mySQLcmd)

        Catch ex As Exception
            AddError("SQLite- selecting SQLite column content list operation failed: " & tableName & "/" & columnName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' dispose command
            If mySQLcmd IsNot Nothing Then
                mySQLcmd.Dispose()
            End If
            mySQLcmd = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Read the whole content following the SQLite command.
    ''' </summary>
    ''' <param name="mySQLcmd">SQLite command for the DB name</param>
    ''' <param name="OneLineOneRecord">return one line per record</param>
    ''' <param name="theSeparator">separator if records in the same line</param>
    ''' <returns>Dictionary (Of Integer, String) / Nothing</returns>
    Public Function ReadSQLtoList(ByVal mySQLcmd As SQLiteCommand,
                                  Optional ByVal OneLineOneRecord As Boolean = False,
                                  Optional ByVal theSeparator As String = "]|[") As Dictionary(Of Integer, String)

        Dim functionReturnValue As Dictionary(Of Integer, String) = Nothing

        Dim rs As SQLiteDataReader = Nothing

        Try
            If mySQLcmd Is Nothing Then Exit Try
            If Len(mySQLcmd.CommandText) <= 0 Then Exit Try

            ' execute the command and read the result
            rs = mySQLcmd.ExecuteReader()
            If rs Is Nothing Then
                AddError("SQLite- executing SQLite read request operation failed.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' allocate memory
            functionReturnValue = New Dictionary(Of Integer, String)
            If functionReturnValue Is Nothing Then
                AddError("SQLite- allocating SQL list destination operation failed.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' read lines on SQLite result by record and column
            Dim rowcount As Integer = 0
            ' An empty result gives an empty dictionary, not Nothing. Nothing means the command
            ' could not run.
            While rs.Read()
                ' Cell mode numbers every value, not every row. With 2 rows of 3 columns the keys
                ' run 1..6, and row 2 column 1 is key 4.
                If Not OneLineOneRecord Then
                    ' One content value per line of record and column Item
                    For colomn As Integer = 0 To rs.FieldCount - 1
                        rowcount += 1
                        functionReturnValue.Add(rowcount, rs(colomn).ToString)
                    Next
                Else
                    ' one record per line
                    Dim fullrecord As String = Nothing
                    rowcount += 1
                    ' get content by colomn
                    For colomn As Integer = 0 To rs.FieldCount - 1
                        ' Row mode joins columns with theSeparator and no trailing separator, for
                        ' example "a]|[b]|[c". NULL becomes an empty string through ToString, so
                        ' it cannot be told apart from ''.
                        fullrecord &= rs(colomn).ToString & If(colomn = rs.FieldCount - 1, "", theSeparator)
                    Next
                    functionReturnValue.Add(rowcount, fullrecord)
                End If
            End While

        Catch ex As Exception
            AddError("SQLite- reading SQLite content operation failed: " & OneLineOneRecord & If(mySQLcmd IsNot Nothing, " - " & mySQLcmd.CommandText, "") & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' close reader
            If rs IsNot Nothing Then
                rs.Close()
            End If
            rs = Nothing
        End Try

        Return functionReturnValue

    End Function
    ''' <summary>
    ''' Copies the reader into a DataTable. Columns are created unnamed and untyped, which gives
    ''' DataTable's default names Column1..N as strings. Every value is stored as its ToString text.
    ''' </summary>
    Public Function ReadSQLtoTable(ByVal mySQLcmd As SQLiteCommand) As DataTable

        Dim functionReturnValue As DataTable = Nothing

        Dim rs As SQLiteDataReader = Nothing

        Try
            If mySQLcmd Is Nothing Then Exit Try
            If Len(mySQLcmd.CommandText) <= 0 Then Exit Try

            ' execute the command and read the result
            rs = mySQLcmd.ExecuteReader()
            If rs Is Nothing Then
                AddError("SQLite- executing SQLite read resquest operation failed.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' allocate memory
            functionReturnValue = New DataTable
            If functionReturnValue Is Nothing Then
                AddError("SQLite- allocating SQL list destination operation failed.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' read lines on SQLite result by record and column
            While rs.Read()
                ' Create the firt emply column
                If functionReturnValue.Columns.Count <= 0 Then
                    For i As Integer = 1 To rs.FieldCount
                        Dim myColumn As New DataColumn
                        functionReturnValue.Columns.Add(myColumn)
                    Next
                End If
                ' create the first empty row
                Dim myrow As DataRow = functionReturnValue.NewRow
                If myrow IsNot Nothing Then
                    For colomn As Integer = 0 To rs.FieldCount - 1
                        ' get content by colomn
                        myrow(colomn) = rs(colomn).ToString
                    Next
                    ' Add the row in the dataset
                    functionReturnValue.Rows.Add(myrow)
                End If
            End While

        Catch ex As Exception
            AddError("SQLite- setting DataSet from SQLite Table operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' close reader
            If rs IsNot Nothing Then
                rs.Close()
            End If
            rs = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Wraps ReadSQLtoTable. Each row's values become a List(Of Object) keyed 1..n in row order.
    ''' Values are the strings ReadSQLtoTable stored.
    ''' </summary>
    Public Function ReadSQLtoListList(ByVal mySQLcmd As SQLiteCommand) As Dictionary(Of Integer, List(Of Object))

        Dim functionReturnValue As Dictionary(Of Integer, List(Of Object)) = Nothing

        Try
            ' allocate memory
            functionReturnValue = New Dictionary(Of Integer, List(Of Object))
            If functionReturnValue Is Nothing Then
                AddError("SQLite- allocating SQL list-list destination operation failed.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' read Datatable from SQLite command
            Dim myDatatable As DataTable = ReadSQLtoTable(mySQLcmd)
            If myDatatable Is Nothing Then
                AddError("SQLite- executing SQLite read list resquest operation failed.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            Dim rowcount As Integer = 0
            For Each myRow As DataRow In myDatatable.Rows
                rowcount += 1
                functionReturnValue.Add(rowcount, myRow.ItemArray.ToList)
            Next

        Catch ex As Exception
            AddError("SQLite- reading SQLite content list operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' CREATES a SQLite Table
    ''' </summary>
    ''' <param name="theDBfile">DB file name to open</param>
    ''' <param name="tableName">DB table name</param>
    ''' <param name="itemList">Dictionary(Of columnName, ColumnType)</param>
    ''' <param name="passwordDB">Password if necessary</param>
    ''' <returns>Boolean</returns>
    Public Function BuildSQLiteTable(ByVal theDBfile As String,
                                     ByVal tableName As String, ByVal itemList As Dictionary(Of String, String),
                                     Optional ByVal passwordDB As String = Nothing) As Boolean

        Dim functionReturnValue As Boolean = False

        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            ' Build the connection and open the file
            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            If mySQLconnection Is Nothing Then
                AddError("SQLite- building new SQLite DB operation failed: " & tableName & "|No DB file.", False, False, True, True, TypeOfLog.Error)
            Else
                functionReturnValue = BuildSQLiteTable(mySQLconnection, tableName, itemList)
            End If

        Catch ex As Exception
            AddError("SQLite- building SQLite table from DB operation failed: " & theDBfile & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' Close the file and release memory
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
                mySQLconnection.Dispose()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function
    ''' <summary>
    ''' CREATES a SQLite Table
    ''' </summary>
    ''' <param name="theDBaccess">DB accessed file</param>
    ''' <param name="tableName">DB table name</param>
    ''' <param name="itemList">Dictionary(Of columnName, ColumnType)</param>
    ''' <returns>Boolean</returns>
    Public Function BuildSQLiteTable(ByRef theDBaccess As SQLiteConnection,
                                     ByVal tableName As String, ByVal itemList As Dictionary(Of String, String)) As Boolean

        Dim functionReturnValue As Boolean = False

        Try
            If theDBaccess Is Nothing Then Exit Try
            If Len(tableName) <= 0 Then Exit Try
            If itemList Is Nothing Then Exit Try
            If itemList.Count <= 0 Then Exit Try

            ' build DB Table
            Dim commandString As String = "BEGIN TRANSACTION; CREATE TABLE " & QuoteSQLiteName(tableName) & " ("
            For Each item As String In itemList.Keys
                ' Names are wrapped in backticks, with embedded backticks doubled, and a tab
                ' separates name and type. This is the layout the XML and CSV export and the CSV
                ' import parse back. The type text is inserted as given.
                commandString &= vbCrLf & vbTab & "`" & item.Replace("`", "``") & "`" & vbTab & itemList(item).ToString & ", "
            Next
            ' cut the last character
            commandString = Left(commandString, Len(commandString) - Len(", ")) & vbCrLf & "); COMMIT;"

            ' Create the table
            If ExecSQLiteCommand(theDBaccess, commandString) <= -1 Then
                AddError("SQLite- creating new SQLite resquest operation failed." & "|" & tableName, False, False, True, True, TypeOfLog.Error)
            Else
                functionReturnValue = True
            End If

        Catch ex As Exception
            AddError("SQLite- building SQLite table operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    '''  CREATES a SQLite DB file
    ''' </summary>
    ''' <param name="theDBfile">SQLite file name</param>
    ''' <param name="DBscheme">DB columns scheme. could be Nothing but to stop the main purpose</param>
    ''' <param name="passwordDB">Password if necessary</param>
    ''' <returns>Boolean</returns>
    Public Function BuildSQLiteDB(ByVal theDBfile As String,
                                  ByVal DBscheme As String,
                                  Optional ByVal passwordDB As String = Nothing) As Boolean

        Dim functionReturnValue As Boolean = False

        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            If Len(theDBfile) <= 0 Then
                AddError("SQLite- building new SQLite database operation failed.|No file.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            If Len(DBscheme) <= 0 Then
                AddError("SQLite- building new SQLite database operation failed: no DB Scheme" & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' Create the new file
            mySQLconnection = New SQLiteConnection("Data Source=" & theDBfile)
            If mySQLconnection Is Nothing Then
                AddError("SQLite- allocating SQLite database access operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' open file
            mySQLconnection.Open()
            ' DBscheme goes between BEGIN and COMMIT as is, so it must end with its own ";".
            If ExecSQLiteCommand(mySQLconnection, "BEGIN TRANSACTION;" & DBscheme & "COMMIT;") <= -1 Then
                AddError("SQLite- building SQLite content operation failed. DB scheme is empty!" & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- building SQLite database operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' Close the file and release memory
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
                mySQLconnection.Dispose()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' UPDATE value in SQLite database
    ''' </summary>
    ''' <param name="theDBfile">DB file name to open</param>
    ''' <param name="passwordDB">DB password if necessary</param>
    ''' <param name="tableName">DB table name</param>
    ''' <param name="columnName">DB column name to delete record read access</param>
    ''' <param name="newValue">New column value of the pointed pointed SQLite Database column</param>
    ''' <param name="columnID">Unique SQLite Database Name to read access the pointed value. Could be nothing for the whole of the column</param>
    ''' <param name="recordID">Unique SQLite Database Value to read access the pointed value. Could be nothing for the whole of the column</param>
    ''' <returns>Boolean</returns>
    Function SetSQListValuesUpdate(ByVal theDBfile As String,
                                   ByVal passwordDB As String,
                                   ByVal tableName As String, ByVal columnName As String,
                                   ByVal newValue As String,
                                   Optional ByVal columnID As String = Nothing,
                                   Optional ByVal recordID As String = Nothing) As Boolean

        Dim functionReturnValue As Boolean = False

        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            If Len(tableName) <= 0 Or Len(columnName) <= 0 Then Exit Try

            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            If mySQLconnection Is Nothing Then
                AddError("SQLite- opening SQLite DB operation failed: " & tableName & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' update values
            If Not SQLiteUpdateRecord(mySQLconnection, tableName, columnName, newValue, columnID, recordID) Then
                AddError("SQLite- updating SQLite DB value operation failed: " & tableName & "|" & columnName, False, False, True, True, TypeOfLog.Error)
            End If

            ' The result reports only that the file opened. A failed update is logged but still
            ' returns True.
            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- adding SQLite values from DB operation failed: " & tableName & "-" & columnName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' Close the file and release memory
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' INSERT value in SQLite database
    ''' </summary>
    ''' <param name="theDBfile">File DB Name</param>
    ''' <param name="passwordDB">DB Password</param>
    ''' <param name="tableName">Table DB Name</param>
    ''' <param name="itemList">Item Dictionary(Of String (columnID), String(Value))</param>
    ''' <param name="deleteRecordsBefore">For DB reset</param>
    ''' <returns>Boolean</returns>
    Function SetSQListValues(ByVal theDBfile As String, ByVal passwordDB As String, ByVal tableName As String, ByVal itemList As Dictionary(Of String, String), Optional ByVal deleteRecordsBefore As Boolean = False) As Boolean

        Dim functionReturnValue As Boolean = False

        Dim mySQLconnection As SQLiteConnection = Nothing
        Dim mySQLcmd As SQLiteCommand = Nothing

        Try
            If Len(tableName) <= 0 Then Exit Try
            If itemList Is Nothing Then Exit Try
            If itemList.Count <= 0 Then Exit Try

            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            If mySQLconnection Is Nothing Then
                AddError("SQLite- opening SQLite DB operation failed: " & tableName & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLconnection)
            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating new SQLite resquest operation failed: " & tableName & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' The delete commits on its own before the insert runs. If the insert then fails, the
            ' table is left empty.
            If deleteRecordsBefore Then
                mySQLcmd.CommandText = "BEGIN TRANSACTION; DELETE FROM " & QuoteSQLiteName(tableName) & "; COMMIT;"
                mySQLcmd.ExecuteNonQuery()
            End If

            Dim fields As String = Nothing
            For x As Integer = 0 To itemList.Count - 1
                ' One placeholder per item. Three items give "@value0,@value1,@value2" once Left
                ' drops the final comma.
                fields &= "@value" & x & ","
            Next
            mySQLcmd.CommandText = "BEGIN TRANSACTION; INSERT INTO " & QuoteSQLiteName(tableName) & " VALUES (" & Left(fields, Len(fields) - 1) & "); COMMIT;"

            'insert values
            Dim valueIndex As Integer = 0
            ' The keys are not used as column names. Values bind in the order the dictionary
            ' enumerates them, and the INSERT without a column list matches them to table columns
            ' by position. itemList must hold one entry per column, in table order.
            For Each item As String In itemList.Keys
                mySQLcmd.Parameters.AddWithValue("@value" & valueIndex, itemList(item))
                valueIndex += 1
            Next

            mySQLcmd.ExecuteNonQuery()
            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- adding SQLite values from DB operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            mySQLcmd = Nothing
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' ADD a SQLite record in pointed table. items are added in the first and the second columns
    ''' </summary>
    ''' <param name="theDBfile">DB file name to open</param>
    ''' <param name="passwordDB">DB password to open the file, if necessary</param>
    ''' <param name="tableName">DB table name</param>
    ''' <param name="itemList">Item Dictionary(Of String, String) to add to the table</param>
    ''' <param name="firstColumnName">SQLite first column name</param>
    ''' <param name="secondColumnName">SQLite second column name</param>
    ''' <param name="deleteRecordsBefore">For Sqlite Table reset</param>
    ''' <returns>Boolean</returns>
    Public Function SetSQListRecords(ByVal theDBfile As String, ByVal passwordDB As String, ByVal tableName As String, ByVal itemList As Dictionary(Of String, String),
                                     Optional ByVal firstColumnName As String = ColumnLabel, Optional ByVal secondColumnName As String = ColumnValue,
                                     Optional ByVal deleteRecordsBefore As Boolean = True) As Boolean

        Dim functionReturnValue As Boolean = False

        Dim mySQLconnection As SQLiteConnection = Nothing
        Dim mySQLcmd As SQLiteCommand = Nothing

        Try
            If Len(tableName) <= 0 Or Len(firstColumnName) <= 0 Or Len(secondColumnName) <= 0 Then Exit Try
            If itemList Is Nothing Then Exit Try
            If itemList.Count <= 0 Then Exit Try

            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            If mySQLconnection Is Nothing Then
                AddError("SQLite- opening SQLite DB operation failed: " & tableName & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLconnection)
            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating new SQLite resquest operation failed: " & tableName & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' reset each value before to write
            If deleteRecordsBefore Then
                mySQLcmd.CommandText = "BEGIN TRANSACTION; DELETE FROM " & QuoteSQLiteName(tableName) & "; COMMIT;"
                mySQLcmd.ExecuteNonQuery()
            End If

            ' there are different columnName and value
            For Each item As String In itemList.Keys
                ' The table must have exactly two columns. The key goes to the first and the value
                ' to the second, whatever firstColumnName and secondColumnName say.
                mySQLcmd.CommandText = "BEGIN TRANSACTION; INSERT INTO " & QuoteSQLiteName(tableName) & " VALUES (@firstValue,@secondValue); COMMIT;"
                mySQLcmd.Parameters.AddWithValue("@firstValue", item)
                mySQLcmd.Parameters.AddWithValue("@secondValue", itemList(item))
                mySQLcmd.ExecuteNonQuery()
            Next
            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- adding SQLite labels and values from DB operation failed: " & tableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' delete cmd
            mySQLcmd = Nothing
            ' Close the file and release memory
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

#End Region

#Region "secure"

    ''' <summary>
    ''' Asks the user for a save path for a new .db file. It starts in theDirectory when that
    ''' exists, otherwise in the documents folder, with nameLabel or "Database" as the file name.
    ''' Returns Nothing when the dialog gives no name.
    ''' </summary>
    Public Function GetSQLiteDbfile(Optional ByVal nameLabel As String = Nothing,
                                    Optional ByVal theDirectory As String = Nothing) As String

        Dim functionReturnValue As String = Nothing

        Try
            ' Build the file name and the path
            Dim idirectory As String = CheckPath(If(Directory.Exists(theDirectory), theDirectory, GetDocumentsPath(False, False)), False, Nothing)
            Dim filename As String = idirectory & If(Len(nameLabel) <= 0, "Database", nameLabel) & ".db"

            filename = DialogFileSave(LanguageMgnt.currentLanguage.GetMessage(88, Nothing, False), "db", filename, LanguageMgnt.currentLanguage.GetMessage(26, Nothing, False), idirectory, True)
            If Len(filename) <= 0 Then Exit Try

            ' Remove existing file if requiered
            If File.Exists(filename) Then
                ' An existing file at the chosen path is deleted, so the caller always receives a
                ' path with no file on it.
                File.Delete(filename)
            End If

            functionReturnValue = filename

        Catch ex As Exception
            AddError("SQLite- selecting SQLite file operation failed: " & nameLabel & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Set SQLite file password
    ''' </summary>
    ''' <param name="theDBfile">SQLite file to open</param>
    ''' <param name="passwordDB">DB password</param>
    ''' <returns>Boolean</returns>
    Public Function SetSQLiteDbPassword(ByVal theDBfile As String, ByVal passwordDB As String) As Boolean

        Dim functionReturnValue As Boolean = False

        ' this is the one open based on file name link to read it
        Dim mySQLconnexion As SQLiteConnection = Nothing

        Try
            If Len(passwordDB) < 0 Then Exit Try
            If Len(theDBfile) <= 0 Then
                AddError("SQLite- accessing SQLite DB operation failed." & "|No DB file.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' Build the connection
            mySQLconnexion = New SQLiteConnection("Data Source=" & theDBfile)
            If mySQLconnexion Is Nothing Then
                AddError("SQLite- connecting SQLite database operation failed. Unable to set password." & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' set pasword
            mySQLconnexion.SetPassword(passwordDB)
            mySQLconnexion.Open()

            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- setting SQLite password operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If mySQLconnexion IsNot Nothing Then
                mySQLconnexion.Close()
            End If
            mySQLconnexion = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Set SQLite file password
    ''' </summary>
    ''' <param name="theDBfile">SQLite file to open</param>
    ''' <param name="oldPasswordDB">Old DB password</param>
    ''' <param name="newPasswordDB">New DB password</param>
    ''' <returns>Boolean</returns>
    Public Function ChangeSQLiteDbPassword(ByVal theDBfile As String, ByVal oldPasswordDB As String, ByVal newPasswordDB As String) As Boolean

        Dim functionReturnValue As Boolean = False

        ' this is the one open based on file name link to read it
        Dim mySQLconnexion As SQLiteConnection = Nothing

        Try
            If Len(oldPasswordDB) < 0 Then
                ' this is a setting function to set a password
                functionReturnValue = SetSQLiteDbPassword(theDBfile, newPasswordDB)
                Exit Try
            End If
            If Len(theDBfile) <= 0 Then
                AddError("SQLite- accessing SQLite DB operation failed." & "|No DB file.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' Build the connection
            mySQLconnexion = New SQLiteConnection("Data Source=" & theDBfile & ";Password=" & oldPasswordDB)
            If mySQLconnexion Is Nothing Then
                AddError("SQLite- connecting SQLite database operation failed. Unable to change password." & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' set pasword
            mySQLconnexion.Open()
            mySQLconnexion.ChangePassword(newPasswordDB)

            functionReturnValue = True

        Catch ex As Exception
            AddError("SQLite- changing SQLite password operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If mySQLconnexion IsNot Nothing Then
                mySQLconnexion.Close()
            End If
            mySQLconnexion = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Check if a SQLite database file needs a password to open it.
    ''' </summary>
    ''' <param name="theDBfile">SQLite database file to check</param>
    ''' <returns>Boolean</returns>
    Public Function CheckSQLitePasswordIsNeed(ByVal theDBfile As String) As Boolean

        Dim functionReturnValue As Boolean = False

        Dim mySQLconnexion As SQLiteConnection = Nothing
        Dim mySQLcmd As SQLiteCommand = Nothing

        Try
            ' Build the connection and open the file
            mySQLconnexion = GetSQLiteConnection(theDBfile, Nothing)
            If mySQLconnexion Is Nothing Then
                AddError("SQLite- allocating SQLite access operation failed. Unable to check password." & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' connect the command to the database
            mySQLcmd = New SQLiteCommand(mySQLconnexion)
            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating SQLite command test operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' open the connection
            mySQLcmd.CommandText = "SELECT * FROM sqlite_master WHERE type='table'"
            Try
                Dim rs As SQLiteDataReader = mySQLcmd.ExecuteReader()
            Catch ex As Exception
                ' The match is on SQLite's message text. A file that is not a SQLite database at
                ' all gives the same message and also returns True. Any other error is logged and
                ' returns False, as does a query that runs.
                If InStr(ex.Message, "is not a database") > 0 Then
                    functionReturnValue = True
                Else
                    AddError("SQLite- executing password DB check operation failed: " & theDBfile & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
                End If
            End Try

        Catch ex As Exception
            AddError("SQLite- checking password DB operation failed: " & theDBfile & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' close documents
            If mySQLcmd IsNot Nothing Then
                mySQLcmd.Dispose()
            End If
            mySQLcmd = Nothing

            If mySQLconnexion IsNot Nothing Then
                mySQLconnexion.Close()
            End If
            mySQLconnexion = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Get the SQLite connection
    ''' </summary>
    ''' <param name="theDBfile">SQLite file to open</param>
    ''' <param name="passwordDB">DB password if necessary</param>
    ''' <returns>SQLiteConnection / Nothing</returns>
    Public Function GetSQLiteConnection(ByVal theDBfile As String, Optional ByVal passwordDB As String = Nothing) As SQLiteConnection

        Dim functionReturnValue As SQLiteConnection = Nothing

        Try
            If Len(theDBfile) <= 0 Then
                AddError("SQLite- opening SQLite DB operation failed." & "|No DB file.", False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' Build the connection
            functionReturnValue = New SQLiteConnection("Data Source=" & theDBfile & If(Len(passwordDB) > 0, ";Password=" & passwordDB, ""))
            If functionReturnValue Is Nothing Then
                AddError("SQLite- connecting SQLite database operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.Error)
                Exit Try
            End If

            ' Open DB
            functionReturnValue.Open()

        Catch ex As Exception
            AddError("SQLite- connecting SQLite DB operation failed: " & theDBfile & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            functionReturnValue = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' The value is passed to SQLiteConnection.GetSchema, which looks it up as a schema collection
    ''' name. The connection is closed before returning.
    ''' </summary>
    Public Function GetSQLiteTable_(ByVal theDBfile As String, ByVal theTableName As String, ByVal passwordDB As String) As DataTable

        Dim functionReturnValue As DataTable = Nothing

        Dim mySQLconnection As SQLiteConnection = Nothing

        Try
            ' Retrieve the schema of the DB table
            mySQLconnection = GetSQLiteConnection(theDBfile, passwordDB)
            If mySQLconnection Is Nothing Then Exit Try

            functionReturnValue = mySQLconnection.GetSchema(theTableName)

        Catch ex As Exception
            AddError("SQLite- getting SQLite table operation failed: " & theTableName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If mySQLconnection IsNot Nothing Then
                mySQLconnection.Close()
            End If
            mySQLconnection = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Common function to execute SQLite command
    ''' </summary>
    ''' <param name="theSQLconnection">SQLite connection access pointer</param>
    ''' <param name="theCommand">command to execute</param>
    ''' <param name="theParameters">named parameter values used by the command</param>
    ''' <returns>>=0 - successfull / -1 on error</returns>
    Private Function ExecSQLiteCommand(ByRef theSQLconnection As SQLiteConnection, ByVal theCommand As String,
                                       Optional ByVal theParameters As Dictionary(Of String, Object) = Nothing) As Integer

        ' -1 marks any failure: no connection, empty command, or an exception. Otherwise the value
        ' is what ExecuteNonQuery reports, which is 0 for statements that change no rows.
        Dim functionReturnValue As Integer = -1
        Dim mySQLcmd As SQLiteCommand = Nothing

        Try
            If theSQLconnection Is Nothing Then Exit Try
            If Len(theCommand) <= 0 Then Exit Try

            mySQLcmd = New SQLiteCommand(theSQLconnection)
            If mySQLcmd Is Nothing Then
                AddError("SQLite- creating SQLite command operation failed.", False, False, True, True, TypeOfLog.Error)
            Else
                mySQLcmd.CommandText = theCommand
                If theParameters IsNot Nothing Then
                    For Each commandParameter As KeyValuePair(Of String, Object) In theParameters
                        ' Values are bound as given, so Nothing values reach SQLite through
                        ' AddWithValue unchanged. Callers that want '' instead substitute it
                        ' before calling.
                        mySQLcmd.Parameters.AddWithValue(commandParameter.Key, commandParameter.Value)
                    Next
                End If
                functionReturnValue = mySQLcmd.ExecuteNonQuery
            End If

        Catch ex As Exception
            AddError("SQLite- launching SQLite command operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If mySQLcmd IsNot Nothing Then
                mySQLcmd.Dispose()
            End If
            mySQLcmd = Nothing
        End Try

        Return functionReturnValue

    End Function

    ''' <summary>
    ''' Wraps an identifier in double quotes and doubles any embedded quote. my"tab becomes
    ''' "my""tab", and Nothing becomes "".
    ''' </summary>
    Private Function QuoteSQLiteName(ByVal theName As String) As String
        Return """" & If(theName, String.Empty).Replace("""", """""") & """"
    End Function

    ''' <summary>
    ''' "*" passes through unquoted. Any other text is quoted as one identifier, so a comma list
    ''' like "a,b" is looked up as a single column named a,b.
    ''' </summary>
    Private Function QuoteSQLiteColumns(ByVal columnName As String) As String
        Return If(columnName = "*", columnName, QuoteSQLiteName(columnName))
    End Function

#End Region

End Module
