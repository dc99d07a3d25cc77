''' <summary>Grid jobs: search, CSV round trip, kept sort, printed pages.</summary>
Public Class GuiGridTests

    ''' <summary>
    ''' Rows 0 and 2 share the hash h1, and rows 0 and 3 share the city Paris; the duplicate and
    ''' whole-value searches below rely on this.
    ''' </summary>
    Private Shared ReadOnly People As String()() = {
        New String() {"Anne Martin", "Paris", "h1"},
        New String() {"Bob Durand", "Lyon", "h2"},
        New String() {"Joanne Petit", "Nice", "h1"},
        New String() {"Boris Leroy", "Paris", "h3"}}

    ''' <summary>
    ''' The names are ordered by row index, so the result does not depend on the order in which rows
    ''' were selected.
    ''' </summary>
    Private Shared Function SelectedNames(theGrid As DataGridView) As String()
        Return theGrid.SelectedRows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Index).Select(Function(r) CStr(r.Cells(0).Value)).ToArray
    End Function

    <Fact>
    Public Sub SearchSelectsTheMatchingRows()
        Dim theGrid As DataGridView = ShownGrid({"Name", "City", "hash"}, People, True)
        Try
            ' Row 1 is selected first and is gone from the result, so a search replaces the
            ' selection rather than adding to it.
            theGrid.Rows(1).Selected = True
            ' Quick search: part of a value, case ignored, hidden columns not searched; the value is offered again next time.
            Assert.True(Answer(Sub(f)
                                   Find(Of TextBox)(f, "TextValue").Text = "ANNE"
                                   Click(f, "OK_Button")
                               End Sub, Function() GridViewMgnt.SearchInTable(theGrid)))
            Assert.Equal({"Anne Martin", "Joanne Petit"}, SelectedNames(theGrid))
            Assert.Equal("ANNE", DialogMgnt.SearchValueStored)
            ' "h1" occurs only in the hidden hash column, so the search returns False and clears
            ' the selection.
            Assert.False(Answer(Sub(f)
                                    Assert.Equal("ANNE", Find(Of TextBox)(f, "TextValue").Text)
                                    Find(Of TextBox)(f, "TextValue").Text = "h1"
                                    Click(f, "OK_Button")
                                End Sub, Function() GridViewMgnt.SearchInTable(theGrid)))
            Assert.Empty(SelectedNames(theGrid))

            ' Search window: one column, whole value.
            Answer(Sub(f)
                       Find(Of TextBox)(f, "TextValue").Text = "paris"
                       ' With whole text on, "paris" selects rows 0 and 3, so this entry of the
                       ' column list targets the City column, and case is still ignored.
                       Find(Of ComboBox)(f, "ComboColumn").SelectedIndex = 2
                       Find(Of CheckBox)(f, "CheckWholeText").Checked = True
                       Click(f, "OK_Button")
                   End Sub, Function()
                                GridViewMgnt.DialogSearchDGV(theGrid, DialogMgnt.SearchValueStored, Nothing, False, False)
                                Return True
                            End Function)
            Assert.Equal({"Anne Martin", "Boris Leroy"}, SelectedNames(theGrid))

            ' Duplicates: another row of the same hash, hidden rows skipped.
            Assert.Equal(2, GridViewMgnt.SearchRowFromColumn("h1", 2, theGrid, True, True, True, 0))
            Assert.Equal(-1, GridViewMgnt.SearchRowFromColumn("h2", 2, theGrid, True, True, True, 1))
            theGrid.Rows(2).Visible = False
            ' Once row 2 is hidden it is skipped, unless the sixth argument is False.
            Assert.Equal(-1, GridViewMgnt.SearchRowFromColumn("h1", 2, theGrid, True, True, True, 0))
            Assert.Equal(2, GridViewMgnt.SearchRowFromColumn("h1", 2, theGrid, True, True, False, 0))
            Assert.Equal(0, GridViewMgnt.DGVcellSearch("h1", theGrid, "hash"))
            theGrid.Rows(2).Visible = True

            ' Type-ahead on the sorted column.
            theGrid.Sort(theGrid.Columns(0), ComponentModel.ListSortDirection.Ascending)
            ' Key presses build a prefix matched against the sorted first column: B, O and R give
            ' "BOR", which selects the row starting with those letters. Escape clears the prefix,
            ' so J alone then selects the row starting with J.
            GridViewMgnt.DGVkeyUpSearch(theGrid, New KeyEventArgs(Keys.B))
            GridViewMgnt.DGVkeyUpSearch(theGrid, New KeyEventArgs(Keys.O))
            GridViewMgnt.DGVkeyUpSearch(theGrid, New KeyEventArgs(Keys.R))
            Assert.Equal({"Boris Leroy"}, SelectedNames(theGrid))
            GridViewMgnt.DGVkeyUpSearch(theGrid, New KeyEventArgs(Keys.Escape))
            GridViewMgnt.DGVkeyUpSearch(theGrid, New KeyEventArgs(Keys.J))
            Assert.Equal({"Joanne Petit"}, SelectedNames(theGrid))
        Finally
            theGrid.FindForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GridExportedToCsvAndImportedBack()
        Dim theFile As String = Path.Combine(Path.GetTempPath(), "GuiCsv" & Guid.NewGuid.ToString("N") & ".csv")
        ' The first source row holds the separator, doubled quotes and a CRLF inside one value.
        ' The third row is empty except for its hidden id.
        Dim theSource As DataGridView = ShownGrid({"Label", "Value", "id"}, {
            New String() {"Note", "a;b ""quoted""" & vbCrLf & "second line", "1"},
            New String() {"Phone", "01 23", "2"},
            New String() {"", "", "3"}}, True)
        Dim theTarget As DataGridView = ShownGrid({"Label", "Value", "id"}, {New String() {"Phone", "01 23", "9"}}, True)
        Try
            GridViewMgnt.WriteGridCSV(theSource, theFile, ";", False)
            ' The header lists only Label and Value, so the hidden id column is not exported.
            Assert.StartsWith("Label;Value" & vbCrLf, File.ReadAllText(theFile))

            ' The header line is recognised, the empty line and the row already there are skipped, hidden columns stay empty.
            Assert.Equal(1, GridViewMgnt.ReadGridCSV(theTarget, theFile, ";", False, False, True, True))
            Assert.Equal(2, theTarget.RowCount)
            Assert.Equal("Note", theTarget.Rows(1).Cells(0).Value)
            Assert.Equal("a;b ""quoted""" & vbCrLf & "second line", theTarget.Rows(1).Cells(1).Value)
            Assert.Null(theTarget.Rows(1).Cells(2).Value)

            ' Split cells: every separator cuts, and a combo column takes the values it lacks.
            Dim theCombo As New DataGridViewComboBoxColumn With {.Name = "Kind"}
            theCombo.Items.Add("Mobile")
            theTarget.Columns.Insert(1, theCombo)
            ' Lines end with LF only here. "mobile" matches the existing combo item whatever its
            ' case and is stored as "Mobile", "Fax" is added to the items, and both lines count as
            ' imported.
            File.WriteAllText(theFile, "Number;mobile;x" & vbLf & "Other;Fax;y;z" & vbLf)
            Assert.Equal(2, GridViewMgnt.ReadGridCSV(theTarget, theFile, ";", True, False, True, False))
            Assert.Equal({"Number", "Mobile", "x"}, {theTarget.Rows(2).Cells(0).Value, theTarget.Rows(2).Cells(1).Value, theTarget.Rows(2).Cells(2).Value})
            Assert.Equal({"Mobile", "Fax"}, theCombo.Items.Cast(Of String).ToArray)
        Finally
            theSource.FindForm.Dispose()
            theTarget.FindForm.Dispose()
            File.Delete(theFile)
        End Try
    End Sub

    <Fact>
    Public Sub SortConfigurationIsKept()
        Dim theFolder As String = Path.Combine(Path.GetTempPath(), "GuiPrefs" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(theFolder)
        ' Both grids sit in forms named SortForm, and the second reads back the sort the first
        ' saved.
        Dim theFirst As DataGridView = ShownGrid({"Name", "City"}, People, False, "SortForm")
        Dim theSecond As DataGridView = ShownGrid({"Name", "City"}, People, False, "SortForm")
        Try
            Assert.True(PreferencesMgnt.ChangePrefsDirectory(theFolder, False))
            theFirst.Sort(theFirst.Columns(1), ComponentModel.ListSortDirection.Descending)
            ' The second argument is the column index stored. The later save with 0 restores
            ' column 0 although the first grid is still sorted on column 1.
            GridViewMgnt.SaveSortConfDGV(theFirst, 1)
            GridViewMgnt.ReadSortConfDGV(theSecond)
            Assert.Same(theSecond.Columns(1), theSecond.SortedColumn)
            Assert.Equal(SortOrder.Descending, theSecond.SortOrder)
            ' Descending on City puts Paris first, ahead of Nice and Lyon.
            Assert.Equal("Paris", theSecond.Rows(0).Cells(1).Value)

            ' Another section keeps its own sort.
            GridViewMgnt.SaveSortConfDGV(theFirst, 0, "Other")
            theSecond.Sort(theSecond.Columns(1), ComponentModel.ListSortDirection.Ascending)
            GridViewMgnt.ReadSortConfDGV(theSecond, "Other")
            Assert.Same(theSecond.Columns(0), theSecond.SortedColumn)
            ' The default section still holds column 1 descending after the "Other" save.
            GridViewMgnt.ReadSortConfDGV(theSecond)
            Assert.Same(theSecond.Columns(1), theSecond.SortedColumn)
            Assert.Equal(SortOrder.Descending, theSecond.SortOrder)
        Finally
            theFirst.FindForm.Dispose()
            theSecond.FindForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PrintedGridPagesAreRendered()
        ' The 120 rows force several pages; the hash column and row 5 are hidden.
        Dim theRows As String()() = Enumerable.Range(1, 120).Select(Function(i) New String() {"Name " & i, "City " & i, "h"}).ToArray
        Dim theGrid As DataGridView = ShownGrid({"Name", "City", "hash"}, theRows, True)
        Try
            theGrid.Rows(5).Visible = False
            Using theDocument As New GridViewMgnt.GridPrintDocument(theGrid, "Contacts")
                ' As a preview print controller does: each page drawn on a page image until none is left.
                Dim thePages As New List(Of Drawing.Bitmap)
                theDocument.Restart()
                Dim hasMore As Boolean = True
                ' The cap of 20 ends the loop even if PrintNextPage never returns False.
                While hasMore AndAlso thePages.Count < 20
                    Dim thePage As New Drawing.Bitmap(850, 1100)
                    Using g As Drawing.Graphics = Drawing.Graphics.FromImage(thePage)
                        g.Clear(Drawing.Color.White)
                        hasMore = theDocument.PrintNextPage(g, New Drawing.Rectangle(50, 50, 750, 1000))
                    End Using
                    thePages.Add(thePage)
                End While
                Assert.InRange(thePages.Count, 2, 10)
                ' Every page has its title and headers drawn at the top of the printable area.
                Assert.All(thePages, Sub(p) Assert.True(Enumerable.Range(50, 60).Any(Function(y) Enumerable.Range(50, 200).Any(Function(x) p.GetPixel(x, y).R < 128))))
                ' Printing again starts from the first row.
                theDocument.Restart()
                Dim theCount As Integer = 0
                Using thePage As New Drawing.Bitmap(850, 1100), g As Drawing.Graphics = Drawing.Graphics.FromImage(thePage)
                    While theDocument.PrintNextPage(g, New Drawing.Rectangle(50, 50, 750, 1000))
                        theCount += 1
                    End While
                End Using
                ' The loop counts only the calls that report more pages, and the last page's call
                ' returns False. So the count is one less than the number of pages drawn the first
                ' time.
                Assert.Equal(thePages.Count, theCount + 1)
            End Using
        Finally
            theGrid.FindForm.Dispose()
        End Try
    End Sub

End Class
