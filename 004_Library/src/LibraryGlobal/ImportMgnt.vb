Namespace LibraryGlobal

    ''' <summary>Import dialog of records from a CSV or TSV file.</summary>
    Public Module ImportMgnt

        ''' <summary>
        ''' Window reading a CSV/TSV file and matching its columns with the fields of the records. Display fills a grid whose columns are
        ''' named "Column" and the number of their field ("Column1", "Column5"...), one row a line of the file.
        ''' </summary>
        Public Class ImportCSVMgnt
            Inherits Form

            ''' <summary>Fields of the records: number and label.</summary>
            Private ReadOnly theFields As Dictionary(Of Integer, String)
            ''' <summary>Records of the file read.</summary>
            Private theRecords As New List(Of List(Of String))

            ''' <summary>
            ''' Shows the chosen path read-only; only the browse button sets it, and ReadFile always
            ''' reads the file named here.
            ''' </summary>
            Private ReadOnly TextFile As New TextBox With {.Name = "TextFile", .Location = New Point(12, 12), .Width = 500, .ReadOnly = True}
            Private ReadOnly ButtonFile As New Button With {.Name = "ButtonFile", .Location = New Point(520, 10), .Size = New Size(36, 24), .Text = "..."}
            ''' <summary>
            ''' The item order matters: index 2 is the Tab label, which the Separator property turns
            ''' into a real tab character.
            ''' </summary>
            Private ReadOnly ComboSeparator As New ComboBox With {.Name = "ComboSeparator", .Location = New Point(12, 44), .Width = 90, .DropDownStyle = ComboBoxStyle.DropDownList}
            ''' <summary>
            ''' Checked by default, so the first line gives the column names and Display skips it as
            ''' data.
            ''' </summary>
            Private ReadOnly CheckHeader As New CheckBox With {.Name = "CheckHeader", .Location = New Point(120, 46), .AutoSize = True, .Checked = True}
            ''' <summary>
            ''' Holds one row per field, in the order the fields were given. User rows are disabled
            ''' so that Display can use each row's index to find its field number.
            ''' </summary>
            Private ReadOnly GridFields As New DataGridView With {.Name = "GridFields", .Location = New Point(12, 78), .Size = New Size(544, 300), .AllowUserToAddRows = False,
                                                                  .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            Private ReadOnly ColumnField As New DataGridViewTextBoxColumn With {.Name = "ColumnField", .ReadOnly = True}
            ''' <summary>
            ''' ReadFile rebuilds these items on each read, as "n. header". The first item is empty
            ''' and means "no column".
            ''' </summary>
            Private ReadOnly ColumnFile As New DataGridViewComboBoxColumn With {.Name = "ColumnFile", .FlatStyle = FlatStyle.Flat}
            Private ReadOnly LinkHelp As New LinkLabel With {.Name = "LinkHelp", .Location = New Point(12, 394), .AutoSize = True, .Visible = False}
            ''' <summary>
            ''' Stays disabled until a read finds at least one column.
            ''' </summary>
            Private ReadOnly OK_Button As New Button With {.Name = "OK_Button", .Location = New Point(380, 390), .Size = New Size(84, 26), .DialogResult = DialogResult.OK, .Enabled = False}
            Private ReadOnly Cancel_Button As New Button With {.Name = "Cancel_Button", .Location = New Point(472, 390), .Size = New Size(84, 26), .DialogResult = DialogResult.Cancel}

            ''' <summary>New window for the fields of theColumns (number and label).</summary>
            Public Sub New(theColumns As Dictionary(Of Integer, String), traceActivity As Boolean)
                ' A Nothing dictionary becomes an empty one, so the grid simply has no field rows.
                theFields = If(theColumns, New Dictionary(Of Integer, String))
                FormBorderStyle = FormBorderStyle.FixedDialog
                MaximizeBox = False
                MinimizeBox = False
                ShowInTaskbar = False
                StartPosition = FormStartPosition.CenterScreen
                ClientSize = New Size(568, 428)
                AcceptButton = OK_Button
                CancelButton = Cancel_Button
                ComboSeparator.Items.AddRange({";", ",", DialogMgnt.GuiLabel(28, "Tab")})
                ' This is set before the handlers are attached further down, so building the
                ' window never triggers a read.
                ComboSeparator.SelectedIndex = 0
                CheckHeader.Text = DialogMgnt.GuiLabel(29, "The first line holds the column names")
                ColumnField.HeaderText = DialogMgnt.GuiLabel(30, "Field")
                ColumnFile.HeaderText = DialogMgnt.GuiLabel(31, "Column of the file")
                LinkHelp.Text = DialogMgnt.GuiLabel(9, "Help")
                OK_Button.Text = DialogMgnt.GuiLabel(1, "OK")
                Cancel_Button.Text = DialogMgnt.GuiLabel(2, "Cancel")
                GridFields.Columns.AddRange({ColumnField, ColumnFile})
                For Each theField As KeyValuePair(Of Integer, String) In theFields
                    ' Rows follow the dictionary's enumeration order. Display relies on the Keys
                    ' list having that same order.
                    GridFields.Rows.Add(theField.Value, Nothing)
                Next
                Controls.AddRange({TextFile, ButtonFile, ComboSeparator, CheckHeader, GridFields, LinkHelp, OK_Button, Cancel_Button})
                ' A cancelled file dialog returns an empty name and changes nothing. For a .tsv
                ' file, Tab is selected before the new path is read on the last line.
                AddHandler ButtonFile.Click, Sub()
                                                 Dim theFile As String = DialogMgnt.DialogFileOpen("CSV/TSV (*.csv;*.tsv;*.txt)|*.csv;*.tsv;*.txt|" & DialogMgnt.GuiLabel(3, "All files") & " (*.*)|*.*", "csv", TextFile.Text)
                                                 If Len(theFile) <= 0 Then Exit Sub
                                                 If theFile.EndsWith(".tsv", StringComparison.OrdinalIgnoreCase) Then ComboSeparator.SelectedIndex = 2
                                                 TextFile.Text = theFile
                                                 ReadFile()
                                             End Sub
                AddHandler ComboSeparator.SelectedIndexChanged, Sub() ReadFile()
                AddHandler CheckHeader.CheckedChanged, Sub() ReadFile()
                ' Clearing ColumnFile's items can leave a cell value that is no longer offered.
                ' Setting ThrowException to False keeps that from raising an error dialog.
                AddHandler GridFields.DataError, Sub(sender As Object, e As DataGridViewDataErrorEventArgs) e.ThrowException = False
            End Sub

            ''' <summary>Separator chosen.</summary>
            Private ReadOnly Property Separator As String
                Get
                    ' Index 2 is shown as a label, so it maps to vbTab. The other items are
                    ' themselves the separator.
                    Return If(ComboSeparator.SelectedIndex = 2, vbTab, ComboSeparator.Text)
                End Get
            End Property

            ''' <summary>Reads the file chosen and offers its columns for each field, matching the names equal to a field label.</summary>
            Private Sub ReadFile()
                Try
                    ' With no path, or a missing file, the previous records and column choices
                    ' stay as they were.
                    If Len(TextFile.Text) <= 0 OrElse Not File.Exists(TextFile.Text) Then Exit Sub
                    theRecords = GridViewMgnt.ReadCSVRecords(File.ReadAllText(TextFile.Text, System.Text.Encoding.UTF8), Separator, False)
                    ' Uses the widest line, so ragged files still offer every column. For example,
                    ' lines of 3 and 5 fields give 5 choices.
                    Dim theCount As Integer = If(theRecords.Count > 0, theRecords.Max(Function(r) r.Count), 0)
                    Dim theNames As New List(Of String)
                    For i As Integer = 0 To theCount - 1
                        ' Without the header option, or past the first line's end, a name is
                        ' empty. The item then reads only as "4. ".
                        Dim theName As String = If(CheckHeader.Checked AndAlso theRecords.Count > 0 AndAlso i < theRecords(0).Count, theRecords(0)(i).Trim, "")
                        theNames.Add((i + 1) & ". " & theName)
                    Next
                    ColumnFile.Items.Clear()
                    ColumnFile.Items.Add("")
                    ColumnFile.Items.AddRange(theNames.Cast(Of Object).ToArray)
                    For Each theRow As DataGridViewRow In GridFields.Rows
                        Dim theLabel As String = CStr(theRow.Cells(0).Value)
                        ' Pre-selects the first offered column whose header equals the field
                        ' label, ignoring case. For example, header "email" gives field "Email"
                        ' the item "3. email"; a field with no match gets the empty item.
                        Dim theMatch As Integer = theNames.FindIndex(Function(n) String.Equals(StringMgnt.StrAfter(n, ". "), theLabel, StringComparison.CurrentCultureIgnoreCase))
                        theRow.Cells(1).Value = If(theMatch >= 0, theNames(theMatch), "")
                    Next
                    ' An empty file leaves OK disabled.
                    OK_Button.Enabled = theCount > 0
                Catch ex As Exception
                    ErrorListMgnt.AddError("ImportCSVMgnt- reading import file operation failed: " & TextFile.Text & "|" & ex.Message)
                End Try
            End Sub

            ''' <summary>
            ''' Shows the window; on OK fills theGrid with the fields matched (columns "Column" and field number) and the lines of the file.
            ''' True when the user chose OK and a file was read.
            ''' </summary>
            ''' <param name="theColumns">Header of the column of the fields (its first item).</param>
            ''' <param name="helpLink">Address of a help page offered as a link.</param>
            ''' <param name="theTitle">Title of the window.</param>
            Public Function Display(theGrid As DataGridView, theOwner As Object, theColumns As Collection, helpLink As String, theTitle As String) As Boolean
                Try
                    If theGrid Is Nothing Then Return False
                    Text = If(Len(theTitle) > 0, theTitle, Application.ProductName)
                    ' Only the first item of the collection is used, and only as the header of the
                    ' field column.
                    If theColumns IsNot Nothing AndAlso theColumns.Count > 0 AndAlso Len(theColumns(1)) > 0 Then ColumnField.HeaderText = theColumns(1).ToString
                    If Len(helpLink) > 0 Then
                        LinkHelp.Visible = True
                        ' The handler opens the help address with the system's default handler.
                        AddHandler LinkHelp.LinkClicked, Sub() AppMgnt.OpenWithDefaultHandler(helpLink)
                    End If
                    ' Short-circuits to False in three cases: no dialog can be shown, the user
                    ' does not choose OK, or no lines were read. In each case theGrid is left
                    ' untouched.
                    If Not DialogMgnt.CanShowDialog() OrElse ShowDialog(TryCast(theOwner, IWin32Window)) <> DialogResult.OK OrElse theRecords.Count <= 0 Then Return False
                    ' theGrid is rebuilt from scratch. Turning off user-added rows keeps a
                    ' placeholder row out of the imported data.
                    theGrid.Rows.Clear()
                    theGrid.Columns.Clear()
                    theGrid.AllowUserToAddRows = False
                    Dim theMap As New List(Of Integer)
                    ' The key list is in the same order as the grid rows, so a row index picks its
                    ' field number. With fields {3:"Name", 7:"Email"}, row 1 gives key 7 and the
                    ' column "Column7".
                    Dim theKeys As List(Of Integer) = theFields.Keys.ToList
                    For Each theRow As DataGridViewRow In GridFields.Rows
                        Dim theChoice As String = CStr(theRow.Cells(1).Value)
                        ' Fields left on the empty item get no column in theGrid.
                        If Len(theChoice) <= 0 Then Continue For
                        theGrid.Columns.Add("Column" & theKeys(theRow.Index), CStr(theRow.Cells(0).Value))
                        ' theMap keeps, for each new column, the zero-based file column taken from
                        ' the number before the dot. For example, "3. email" becomes 2.
                        theMap.Add(CInt(StringMgnt.StrBefore(theChoice, ".")) - 1)
                    Next
                    ' If nothing was mapped, the result is False, and theGrid stays cleared with
                    ' no columns.
                    If theMap.Count <= 0 Then Return False
                    ' When the header option is on, the first line holds names, not data.
                    For Each theRecord As List(Of String) In theRecords.Skip(If(CheckHeader.Checked, 1, 0))
                        ' Lines whose fields are all blank are skipped.
                        If theRecord.All(Function(t) Len(t.Trim) = 0) Then Continue For
                        ' Short lines give "" for missing fields. For example, map [2, 0] and line
                        ' {"a","b"} give the row {"", "a"}.
                        theGrid.Rows.Add(theMap.Select(Function(i) CObj(If(i < theRecord.Count, theRecord(i).Trim, ""))).ToArray)
                    Next
                    Return True
                Catch ex As Exception
                    ' A failure is added to the error list, and the function falls through to
                    ' return False.
                    ErrorListMgnt.AddError("ImportCSVMgnt- importing file to grid operation failed.|" & ex.Message)
                End Try
                Return False
            End Function

        End Class

    End Module

End Namespace
