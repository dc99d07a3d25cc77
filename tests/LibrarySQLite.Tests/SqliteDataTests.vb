''' <summary>
''' The jobs of the SQLite helper module (LibrarySQLite.SQLiteData), each on a database file that
''' the test makes in a folder of its own.
''' </summary>
Public Class SqliteDataTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets its own folder with
    ''' a GUID in its name. The constructor creates the folder, and Dispose deletes it with every
    ''' database inside.
    ''' </summary>
    Private ReadOnly theDir As String = Path.Combine(Path.GetTempPath(), "sqlitetests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(theDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(theDir, True)
    End Sub

    ''' <summary>Runs one SQL statement with the values bound as @p0, @p1...</summary>
    Private Shared Sub Exec(theDBfile As String, theSQL As String, ParamArray values() As Object)
        ' Opening a connection on a path with no file creates an empty database there. This is how
        ' the tests make their files before handing them to the module.
        Using theConnection As New SQLiteConnection("Data Source=" & theDBfile)
            theConnection.Open()
            Using theCommand As New SQLiteCommand(theSQL, theConnection)
                For i As Integer = 0 To values.Length - 1
                    ' Parameters are named @p0, @p1 and so on by position, matching the
                    ' placeholders the callers write in their SQL. DBNull.Value stores NULL.
                    theCommand.Parameters.AddWithValue("@p" & i, values(i))
                Next
                theCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The rows of a query, each value as text joined by ";".</summary>
    Private Shared Function Rows(theDBfile As String, theSQL As String) As List(Of String)
        Dim theRows As New List(Of String)
        Using theConnection As New SQLiteConnection("Data Source=" & theDBfile)
            theConnection.Open()
            Using theReader As SQLiteDataReader = New SQLiteCommand(theSQL, theConnection).ExecuteReader()
                While theReader.Read()
                    ' Every field goes through ToString and the fields are joined with ";", so a
                    ' NULL gives an empty field. For example, the notes row with 7 and call back
                    ' becomes "7;call back".
                    theRows.Add(String.Join(";", Enumerable.Range(0, theReader.FieldCount).Select(Function(c) theReader(c).ToString())))
                End While
            End Using
        End Using
        Return theRows
    End Function

    ''' <summary>A database with a typed table of two people, a table of notes and a table to leave out.</summary>
    Private Function SampleDb() As String
        ' Names are quoted with backticks and the types follow without a space, as in every table
        ' of these tests. The DATE and BOOL types of people are what the XML export keeps as
        ' DateTime and Boolean.
        Dim theDBfile As String = Path.Combine(theDir, "sample.db")
        Exec(theDBfile, "CREATE TABLE `people` (`id`INTEGER,`name`TEXT,`born`DATE,`member`BOOL)")
        Exec(theDBfile, "CREATE TABLE `notes` (`id`INTEGER,`text`TEXT)")
        Exec(theDBfile, "CREATE TABLE `hidden` (`id`INTEGER)")
        ' The first person has a date and True, the second NULL and False. The exports must
        ' therefore handle a missing value and both boolean values.
        Exec(theDBfile, "INSERT INTO people VALUES (@p0,@p1,@p2,@p3)", 1, "Ann", New DateTime(1990, 5, 17), True)
        Exec(theDBfile, "INSERT INTO people VALUES (@p0,@p1,@p2,@p3)", 2, "Bob", DBNull.Value, False)
        Exec(theDBfile, "INSERT INTO notes VALUES (@p0,@p1)", 7, "call back")
        ' The hidden table holds one row, so leaving it out of an export can be seen.
        Exec(theDBfile, "INSERT INTO hidden VALUES (@p0)", 9)
        Return theDBfile
    End Function

    <Fact>
    Public Sub BuildSQLiteDB_and_BuildSQLiteTable_create_the_tables()
        Dim theDBfile As String = Path.Combine(theDir, "built.db")
        Dim theColumns As New Dictionary(Of String, String) From {{"id", "INTEGER"}, {"label", "TEXT"}}

        Assert.True(SQLiteData.BuildSQLiteDB(theDBfile, "CREATE TABLE `first` (`id`INTEGER PRIMARY KEY,`name`TEXT);"))
        Assert.True(SQLiteData.BuildSQLiteTable(theDBfile, "second", theColumns))
        Assert.Equal({"first", "second"}, Rows(theDBfile, "SELECT name FROM sqlite_master WHERE type='table' ORDER BY name"))
        Assert.Equal({"id;INTEGER;0", "label;TEXT;0"}, Rows(theDBfile, "SELECT name, type, pk FROM pragma_table_info('second')"))

        ' a table that exists already, and a database without scheme
        Assert.False(SQLiteData.BuildSQLiteTable(theDBfile, "second", theColumns))
        Assert.False(SQLiteData.BuildSQLiteDB(Path.Combine(theDir, "empty.db"), ""))
    End Sub

    <Fact>
    Public Sub SQLiteExportXML_writes_one_typed_file_per_table()
        Dim theDBfile As String = SampleDb()

        ' The fourth argument lists the tables to leave out: hidden.xml is not written, while
        ' people and notes each get a file named after the table.
        Assert.True(SQLiteData.SQLiteExportXML(theDBfile, Nothing, theDir, {"hidden"}))
        Assert.False(File.Exists(Path.Combine(theDir, "hidden.xml")))

        Dim people As New DataSet()
        people.ReadXml(Path.Combine(theDir, "people.xml"))
        Dim theTable As DataTable = people.Tables("people")
        ' born reads back as DateTime and member as Boolean, so each file carries its column
        ' types. A DataSet reading XML without a schema would give strings.
        Assert.Equal(GetType(DateTime), theTable.Columns("born").DataType)
        Assert.Equal(GetType(Boolean), theTable.Columns("member").DataType)
        Assert.Equal(2, theTable.Rows.Count)
        Assert.Equal({"1", "Ann"}, {CStr(theTable.Rows(0)("id")), CStr(theTable.Rows(0)("name"))})
        Assert.Equal(New DateTime(1990, 5, 17), CDate(theTable.Rows(0)("born")))
        Assert.True(CBool(theTable.Rows(0)("member")))
        Assert.Equal({"2", "Bob"}, {CStr(theTable.Rows(1)("id")), CStr(theTable.Rows(1)("name"))})
        ' The second person's NULL birth date comes back as a null cell, not as a default date.
        Assert.True(theTable.Rows(1).IsNull("born"))
        Assert.False(CBool(theTable.Rows(1)("member")))

        Dim notes As New DataSet()
        notes.ReadXml(Path.Combine(theDir, "notes.xml"))
        Assert.Equal({"7", "call back"}, notes.Tables("notes").Rows(0).ItemArray.Select(Function(v) v.ToString()))

        ' one file for the whole database, named after it
        Dim oneDir As String = Directory.CreateDirectory(Path.Combine(theDir, "one")).FullName
        Assert.True(SQLiteData.SQLiteExportXML(theDBfile, Nothing, oneDir, Nothing, True))
        Dim whole As New DataSet()
        whole.ReadXml(Path.Combine(oneDir, "sample.xml"))
        Assert.Equal({"hidden", "notes", "people"}, whole.Tables.Cast(Of DataTable).Select(Function(t) t.TableName).OrderBy(Function(n) n))
        Assert.Equal(2, whole.Tables("people").Rows.Count)

        ' A target folder that does not exist makes the export return False.
        Assert.False(SQLiteData.SQLiteExportXML(theDBfile, Nothing, Path.Combine(theDir, "missing")))
    End Sub

    <Fact>
    Public Sub SQLiteExportCSV_writes_the_columns_and_the_rows_of_each_table()
        Dim theDBfile As String = SampleDb()

        ' Each CSV starts with a header line of column names joined by the separator, then one
        ' line per row. The expected rows come from Rows, which also joins with ";", so each value
        ' must appear as its ToString text. The files are read back with Encoding.Default.
        Assert.True(SQLiteData.SQLiteExportCSV(theDBfile, Nothing, theDir, ";", {"hidden"}))

        Assert.False(File.Exists(Path.Combine(theDir, "hidden.csv")))
        Dim expected As New List(Of String) From {"id;name;born;member"}
        expected.AddRange(Rows(theDBfile, "SELECT * FROM people"))
        Assert.Equal(expected, File.ReadAllLines(Path.Combine(theDir, "people.csv"), Text.Encoding.Default))
        Assert.Equal({"id;text", "7;call back"}, File.ReadAllLines(Path.Combine(theDir, "notes.csv"), Text.Encoding.Default))
    End Sub

    <Fact>
    Public Sub SQLiteImportCSV_adds_the_rows_and_renumbers_ids_already_in_the_database()
        Dim theDBfile As String = Path.Combine(theDir, "import.db")
        Exec(theDBfile, "CREATE TABLE `person` (`id`INTEGER,`name`TEXT)")
        Exec(theDBfile, "CREATE TABLE `phone` (`pid`INTEGER,`personid`INTEGER,`number`TEXT)")
        Exec(theDBfile, "INSERT INTO person VALUES (@p0,@p1)", 1, "Old")
        ' person.csv brings id 1, already held by the row Old, and id 2, which is free. phone.csv
        ' has one row pointing at each of those ids through personid.
        File.WriteAllLines(Path.Combine(theDir, "person.csv"), {"id;name", "1;New", "2;Two"})
        File.WriteAllLines(Path.Combine(theDir, "phone.csv"), {"pid;personid;number", "10;1;555", "11;2;666"})
        ' a first column the table lacks is left out
        Exec(theDBfile, "CREATE TABLE `note` (`nid`INTEGER,`text`TEXT)")
        ' The CSV's first column, extra, has no matching column in note, so only nid and text are
        ' imported.
        File.WriteAllLines(Path.Combine(theDir, "note.csv"), {"extra;nid;text", "x;5;hi"})

        ' The sixth argument names the id columns to check. The seventh ties each one to the table
        ' whose ids it holds, written as column]|[table. Both id and personid point to person, so
        ' when an imported person gets a new id, the phone rows that referred to the old one
        ' follow.
        Assert.True(SQLiteData.SQLiteImportCSV(theDBfile, Nothing, theDir, ";", Nothing, {"id", "personid"}, {"id]|[person", "personid]|[person"}))

        ' "New" came with id 1, which "Old" holds: it gets a new id, and its phone follows it
        Dim people As List(Of String) = Rows(theDBfile, "SELECT id, name FROM person ORDER BY rowid")
        ' Rows are taken in rowid order: Old, then the imported New, then Two. Old and Two keep
        ' ids 1 and 2. New is given an id other than 1, phone row 10 now carries that id, and
        ' phone row 11 still points to 2.
        Assert.Equal({"1;Old", "2;Two"}, {people(0), people(2)})
        Dim newId As String = Split(people(1), ";")(0)
        Assert.Equal(newId & ";New", people(1))
        Assert.NotEqual("1", newId)
        Assert.Equal({"10;" & newId & ";555", "11;2;666"}, Rows(theDBfile, "SELECT * FROM phone ORDER BY pid"))
        Assert.Equal({"5;hi"}, Rows(theDBfile, "SELECT * FROM note"))
    End Sub

    <Fact>
    Public Sub Records_are_inserted_read_updated_and_deleted()
        Dim theDBfile As String = Path.Combine(theDir, "records.db")
        Exec(theDBfile, "CREATE TABLE `items` (`id`INTEGER,`label`TEXT,`qty`TEXT)")

        ' SetSQListValues inserts one row from a column-to-value dictionary.
        Assert.True(SQLiteData.SetSQListValues(theDBfile, Nothing, "items", New Dictionary(Of String, String) From {{"id", "1"}, {"label", "pen"}, {"qty", "3"}}))
        Assert.True(SQLiteData.SetSQListValues(theDBfile, Nothing, "items", New Dictionary(Of String, String) From {{"id", "2"}, {"label", "ink"}, {"qty", "5"}}))

        ' SQLiteUpdateRecord takes either one column and value or a dictionary of them, plus a
        ' where column and value. An id that matches no row gives False, so the result depends on
        ' a row being changed, not only on the statement running.
        Assert.True(SQLiteData.SQLiteUpdateRecord(theDBfile, Nothing, "items", "label", "pencil", "id", "1"))
        Assert.True(SQLiteData.SQLiteUpdateRecord(theDBfile, Nothing, "items", New Dictionary(Of String, String) From {{"label", "blue ink"}, {"qty", "9"}}, "id", "2"))
        Assert.False(SQLiteData.SQLiteUpdateRecord(theDBfile, Nothing, "items", "label", "none", "id", "7"))
        Assert.Equal({"1;pencil;3", "2;blue ink;9"}, Rows(theDBfile, "SELECT * FROM items ORDER BY id"))

        ' read back through the module
        Assert.Equal({"2", "blue ink", "9"}, SQLiteData.GetSQLiteColumnContent(theDBfile, Nothing, "items", "*", "id", "2").Values)
        Assert.Equal({"1]|[pencil]|[3", "2]|[blue ink]|[9"}, SQLiteData.GetSQLiteTableContent(theDBfile, Nothing, "items", True).Values)
        Assert.Equal({"pencil"}, SQLiteData.GetSQLiteColumnContentList(theDBfile, Nothing, "items", "label", "id", "1")(1))

        Assert.True(SQLiteData.SQLiteDeleteRecord(theDBfile, Nothing, "items", "id", "1"))
        ' The second delete of the same id finds no row and returns False.
        Assert.False(SQLiteData.SQLiteDeleteRecord(theDBfile, Nothing, "items", "id", "1"))
        Assert.Equal({"2;blue ink;9"}, Rows(theDBfile, "SELECT * FROM items"))

        ' without a record id the whole column is set; a file that can't be opened is a failure
        Assert.True(SQLiteData.SetSQListValuesUpdate(theDBfile, Nothing, "items", "qty", "0"))
        Assert.Equal({"2;blue ink;0"}, Rows(theDBfile, "SELECT * FROM items"))
        Assert.False(SQLiteData.SetSQListValuesUpdate(Path.Combine(theDir, "missing", "none.db"), Nothing, "items", "qty", "0"))

        ' the delete by file closes the file again: in WAL mode its log goes with the last connection
        Exec(theDBfile, "PRAGMA journal_mode=WAL")
        Assert.True(SQLiteData.SQLiteDeleteRecord(theDBfile, Nothing, "items", "id", "2"))
        Assert.False(File.Exists(theDBfile & "-wal"))
    End Sub

    <Fact>
    Public Sub SetSQListRecords_labels_and_values_read_back_by_GetSQLiteTableContentList()
        Dim theDBfile As String = Path.Combine(theDir, "labels.db")
        Exec(theDBfile, "CREATE TABLE `labels` (`columnlabel`TEXT,`columnvalue`TEXT)")
        Exec(theDBfile, "INSERT INTO labels VALUES (@p0,@p1)", "old", "gone")
        Dim theLabels As New Dictionary(Of String, String) From {{"colour", "red"}, {"size", "XL"}}

        ' The table already holds one old row. After SetSQListRecords the read-back equals exactly
        ' the two dictionary pairs, so the old row is gone and each entry became a label-and-value
        ' row.
        Assert.True(SQLiteData.SetSQListRecords(theDBfile, Nothing, "labels", theLabels))

        Assert.Equal(theLabels, SQLiteData.GetSQLiteTableContentList(theDBfile, Nothing, "labels"))
    End Sub

    <Fact>
    Public Sub BuildSQLiteUniqId_gives_ids_not_in_the_table()
        Dim theDBfile As String = Path.Combine(theDir, "ids.db")
        Exec(theDBfile, "CREATE TABLE `ids` (`id`INTEGER)")
        Dim theIds As New HashSet(Of String)

        For i As Integer = 1 To 5
            ' Five rounds are made. Each new id passes CheckUniqIdFromSQLiteTable (True while the
            ' id is not in the table) and fails it once inserted. HashSet.Add returning True shows
            ' the id differs from every earlier one.
            Dim newId As String = SQLiteData.BuildSQLiteUniqId(theDBfile, Nothing, "ids", "id")
            Assert.True(SQLiteData.CheckUniqIdFromSQLiteTable(newId, theDBfile, Nothing, "ids", "id"))
            Exec(theDBfile, "INSERT INTO ids VALUES (@p0)", newId)
            Assert.False(SQLiteData.CheckUniqIdFromSQLiteTable(newId, theDBfile, Nothing, "ids", "id"))
            Assert.True(theIds.Add(newId))
        Next
    End Sub

    <Fact>
    Public Sub Password_functions_report_failure_the_provider_cant_encrypt()
        Dim theDBfile As String = SampleDb()

        ' The module reports failures in the shared error list. Counting its items first lets the
        ' check look only at the three messages these calls add, whatever earlier tests left
        ' there.
        Dim errorCount As Integer = LibraryGlobal.ErrorListMgnt.theErrorList.Items.Count
        Assert.False(SQLiteData.SetSQLiteDbPassword(theDBfile, "secret"))
        Assert.False(SQLiteData.ChangeSQLiteDbPassword(theDBfile, "", "secret"))
        Assert.False(SQLiteData.ChangeSQLiteDbPassword(theDBfile, "old", "new"))
        Assert.Equal({"SQLite- setting SQLite password operation failed.", "SQLite- changing SQLite password operation failed.", "SQLite- changing SQLite password operation failed."},
                     LibraryGlobal.ErrorListMgnt.theErrorList.Items.Skip(errorCount).Select(Function(e) e.Message))
        ' After the failed password calls, no connection is given for this file with a password.
        Assert.Null(SQLiteData.GetSQLiteConnection(theDBfile, "secret"))

        ' the file was left as it was: open without password
        Assert.False(SQLiteData.CheckSQLitePasswordIsNeed(theDBfile))
        Assert.Equal({"7]|[call back"}, SQLiteData.GetSQLiteTableContent(theDBfile, Nothing, "notes", True).Values)

        ' a file SQLite can't read (as an encrypted one) needs a password
        Dim theBytes(4095) As Byte
        ' A Random with a fixed seed writes the same 4096 bytes on every run. A file that SQLite
        ' cannot open as a database is reported as needing a password.
        Call New Random(1).NextBytes(theBytes)
        File.WriteAllBytes(Path.Combine(theDir, "locked.db"), theBytes)
        Assert.True(SQLiteData.CheckSQLitePasswordIsNeed(Path.Combine(theDir, "locked.db")))
    End Sub

    <Fact>
    Public Sub GetSQLiteDbfile_gives_the_path_chosen_freed_of_its_old_file()
        ' Called as a plain program calls it, with no language loaded; in a folder that stays (the
        ' file window keeps its last folder for the next one).
        Dim theFolder As String = Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar)
        Dim theDBfile As String = Path.Combine(theFolder, Path.GetFileName(theDir) & ".db")
        ' A copy of the sample database is put at that path, so the save window finds a file to
        ' replace.
        File.Copy(SampleDb(), theDBfile)
        Try
            ' The save window, in the folder given: the old file chosen, its replacement confirmed (OK).
            Dim theShown As String = Nothing
            Dim thePath As String = Answer(Sub(f)
                                               ' The window shown keeps its SaveFileDialog in a
                                               ' non-public field named owner, which is read
                                               ' through reflection. Its InitialDirectory is saved
                                               ' so the folder the module passed can be checked.
                                               theShown = DirectCast(f.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SaveFileDialog).InitialDirectory
                                               Dim theControls As List(Of Control) = Controls(f).ToList
                                               ' The only combo box that is not a drop-down list is
                                               ' the file-name box, and the path is typed there.
                                               theControls.OfType(Of ComboBox).Single(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = theDBfile
                                               ' Pressing Save opens a question about replacing the
                                               ' existing file. The inner Answer presses that
                                               ' window's OK button.
                                               Answer(Sub(m) Controls(m).OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick(),
                                                      Function() As Object
                                                          theControls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                                                          Return Nothing
                                                      End Function)
                                           End Sub, Function() SQLiteData.GetSQLiteDbfile(Path.GetFileNameWithoutExtension(theDBfile), theFolder))
            Assert.Equal(theFolder, theShown.TrimEnd(Path.DirectorySeparatorChar))
            Assert.Equal(theDBfile, thePath)
            ' GetSQLiteDbfile returns the chosen path and removes the file that was there, so the
            ' caller gets a free path.
            Assert.False(File.Exists(theDBfile))
            ' Cancelled: no path.
            Assert.Null(Answer(Sub(f) f.DialogResult = DialogResult.Cancel, Function() SQLiteData.GetSQLiteDbfile("sample", theFolder)))
        Finally
            File.Delete(theDBfile)
        End Try
    End Sub

    ''' <summary>The controls of a window and of its children.</summary>
    Private Shared Function Controls(theControl As Control) As IEnumerable(Of Control)
        ' The search is recursive: each child comes first, then all of its own descendants, so
        ' controls nested at any depth are found.
        Return theControl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

End Class
