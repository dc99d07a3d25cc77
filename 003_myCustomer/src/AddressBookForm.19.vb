' Runs the product tab of the address book form. Toolbar and menu handlers clear, search, print,
' export and reconfigure the product grid. Data work goes to TheAddressBook.theProducts, and grid
' work goes to shared library helpers. Most handlers set StopTimer on entry and reset it in
' Finally, and long operations pair Busy with NotBusy the same way, so both are restored on every
' exit path, including Exit Try and exceptions. CurrentProduct carries the chosen product id
' between the grid, the search dialog and the display routines, and category changes hold
' LOADING_DATABASE while they rewrite check states.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data

Imports LibraryTool.ColorMgnt
Imports LibraryTool.DateTimeMgnt
Imports LibraryTool.TextMsg

Imports LibraryHTTP.HTTPMgnt

Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.ConfigurationMgnt
Imports LibraryGlobal.DeviceMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.FileMgnt
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.PictureMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.SourceMgnt
Imports LibraryGlobal.TimerMgnt

Imports LibraryOfficeConverter.OfficeMgnt

Imports myCustomer.AddressBookMgnt

Partial Public Class AddressBookForm
    Inherits Form

#Region "Members"


#End Region


#Region "Product"
    ''' <summary>
    ''' ToolProductClear_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductClear_Click(sender As Object, e As EventArgs) Handles ToolProductClear.Click
        ' StopTimer stays True for the whole clear and is reset in Finally, whether the user
        ' confirms, declines or an exception is raised.
        StopTimer = True
        Try
            LogIt("Ask to clear Product table: " & ToolProductCount.Text, False)

            ' Nothing is deleted unless the confirmation dialog returns True; declining still runs
            ' the Finally block, which refreshes the GUI and metrics.
            If DialogTrueFalse(currentLanguage.GetMessage(LibraryGlobal.MsgId.msgsure, Nothing, False), Nothing) Then
                Busy(ToolProductClear.ToolTipText & "...", False, False)
                For Each TheRow As DataGridViewRow In DataGridProduct.Rows
                    ' Each grid row's "id" cell is converted to a Long for DeleteProduct, so a row
                    ' whose id is not numeric raises an exception and stops the loop through the
                    ' Catch block.
                    CurrentProduct = TheRow.Cells("id").Value.ToString

                    ' A failed delete is only logged and the loop moves on, leaving CurrentProduct
                    ' on that id; a successful delete resets it to Nothing.
                    If Not TheAddressBook.theProducts.DeleteProduct(CLng(CurrentProduct), False) Then
                        LogIt("Unable to delete Product with this ID: " & CurrentProduct, False)

                        Continue For
                    Else
                        CurrentProduct = Nothing
                    End If
                Next

                ' The grid is emptied after the loop even if some deletes failed, so rows that
                ' could not be deleted vanish from view until the table is rebuilt.
                DataGridProduct.Rows.Clear()
                CloseBrowserView(BrowserProduct, False)
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- clearing Product operation failed|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        Finally
            ' These run in Finally, so toolbar state and product metrics are recomputed after
            ' every outcome, including a declined confirmation.
            EnableDisableProductGUI()
            SetProductMetrics(False)
            StopTimer = False
            NotBusy(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductStatistic_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductStatistic_Click(sender As Object, e As EventArgs) Handles ToolProductStatistic.Click
        StopTimer = True
        Try
            ' Statistics are shown only when a product store exists and the grid holds at least
            ' one row; otherwise the handler leaves quietly.
            If TheAddressBook.theProducts Is Nothing Or (DataGridProduct.Rows.Count <= 0) Then Exit Try

            TheAddressBook.theProducts.DisplayMetrics()

        Catch ex As Exception
            AddError("AddressBookDlg- displaying Product statistics operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Shows the result of a product search in a modal grid dialog and, when the user confirms a
    ''' row, makes it the current product. The sequence is: query the store, build the dialog
    ''' columns, fill colored rows, show the dialog and read the selected id.
    ''' </summary>
    Private Sub ExtendedProductSearch()
        StopTimer = True
        Dim searchDialog As GridViewDialog = Nothing

        Try
            If TheAddressBook.theProducts Is Nothing Then
                Exit Try
            Else
                LogIt("Ask to extended Product search.", False)
            End If

            ' DisplaySearch receives the tab label text, and a Nothing result ends the search
            ' without showing any dialog.
            Dim TheResult As DataSet = TheAddressBook.theProducts.DisplaySearch(ToolProductLabel.Text)
            If TheResult Is Nothing Then Exit Try

            searchDialog = New GridViewDialog(LogActivity, False)
            If searchDialog Is Nothing Then
                AddError("AddressBookDlg- allocating new search dialog result operation failed.|", False, False, True, True, TypeOfLog.Error)
                Exit Try
            ElseIf Not TheAddressBook.theProducts.UpdateColumnsTable(searchDialog.DataGVlist) Then
                SetDefaultProductTable(searchDialog.DataGVlist, False)
            Else
                AddColumn(searchDialog.DataGVlist, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)
            End If

            ' One buffer sized to the dialog's column count is reused for every row, and
            ' SetProductTableRowContent overwrites it before each AddRowColor call.
            Dim TheRowContent(searchDialog.DataGVlist.Columns.Count - 1) As String
            Dim TheRowColor As String = Nothing
            For Each TheRow As DataRow In TheResult.Tables(ClassProductMgnt.XmlProducts).Rows
                ' The color is reset per row so a previous row's color is not carried over.
                ' Personal alone gives LightGreen, Reminder alone gives Yellow and both give
                ' LightBlue, because the Reminder test runs second and overrides the Personal
                ' choice.
                TheRowColor = Nothing
                If CBool(TheRow("Personal")) Then TheRowColor = "LightGreen"
                If CBool(TheRow("Reminder")) Then TheRowColor = If(CBool(TheRow("Personal")), "LightBlue", "Yellow")

                ' Rows whose content cannot be built are skipped instead of aborting the whole
                ' search.
                If Not SetProductTableRowContent(TheRow, TheRowContent, searchDialog.DataGVlist.Columns, TheResult) Then
                    Continue For
                Else
                    AddRowColor(searchDialog.DataGVlist, TheRowContent, TheRowColor, False)
                End If
            Next

            ' An empty result shows an information message rather than an empty dialog.
            If searchDialog.DataGVlist.RowCount > 0 Then
                searchDialog.OK_Button.Text = GetMessage(36, Nothing)

                If searchDialog.ShowDialog() = DialogResult.OK Then
                    ' Pressing OK with no row selected leaves CurrentProduct unchanged.
                    If searchDialog.DataGVlist.SelectedRows.Count <= 0 Then Exit Try

                    ' Only the first selected row is used; its id becomes CurrentProduct before
                    ' ChangeRowProduct refreshes the main view to it.
                    CurrentProduct = searchDialog.DataGVlist.SelectedRows(0).Cells("id").Value.ToString

                    ChangeRowProduct(Nothing, False)
                End If
            Else
                DialogMessage(GetMessage(82, Nothing), Nothing)
            End If

        Catch ex As Exception
            AddError("AddressBookDlg- searching in Product DB operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' The dialog is disposed in Finally so it is released on every path, including the
            ' early Exit Try exits.
            If searchDialog IsNot Nothing Then searchDialog.Dispose()
            searchDialog = Nothing
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductSearch_ButtonClick
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductSearch_ButtonClick(sender As Object, e As EventArgs) Handles ToolProductSearch.ButtonClick
        StopTimer = True
        Try
            If TheAddressBook.theProducts Is Nothing Then Exit Try

            LogIt("Ask to Product search.", False)
            ' SearchInTable selects the matching rows in DataGridProduct; when it reports success,
            ' the count of selected rows is appended to the message.
            If SearchInTable(DataGridProduct, False, True, Nothing, True) Then
                DialogMessage(GetMessage(81, Nothing) & DataGridProduct.SelectedRows.Count, Nothing)
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- searching in Product values operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductSearchAdvanced_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductSearchAdvanced_Click(sender As Object, e As EventArgs) Handles ToolProductSearchAdvanced.Click
        StopTimer = True
        Try
            If TheAddressBook.theProducts Is Nothing Then Exit Try

            LogIt("Ask to advanced Product search.", False)
            ' SearchValueStored is passed to the search dialog as the stored search value.
            DialogSearchDGV(DataGridProduct, SearchValueStored, Nothing, False, LogActivity)

        Catch ex As Exception
            AddError("AddressBookDlg- searching in Product table operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductSearchExtended_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductSearchExtended_Click(sender As Object, e As EventArgs) Handles ToolProductSearchExtended.Click
        ' This handler sets no StopTimer itself because ExtendedProductSearch sets and resets it.
        Try
            ExtendedProductSearch()
        Catch ex As Exception
            AddError("AddressBookDlg- searching extended Product dialog operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductSearchTags_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductSearchTags_Click(sender As Object, e As EventArgs) Handles ToolProductSearchTags.Click
        Try
            ' Tag search needs both a product store and at least one grid row; the Or evaluates
            ' both sides.
            If TheAddressBook.theProducts Is Nothing Or DataGridProduct.Rows.Count <= 0 Then
                Exit Try
            Else
                LogIt("Ask to Product tag search.", False)
            End If

            ' TagSearch is Static, so the last entered tag survives between clicks and is offered
            ' again as the starting text of the input dialog.
            Static TagSearch As String = Nothing
            If DialogTextResult(TagSearch, GetMessage(48, Nothing), Nothing, False, GetMessage(39, Nothing), ToolProductLabel.Text) Then
                Busy(Nothing, False, False)
                ' UnselectedRowsToFalse is called before the loop, so the loop then selects only
                ' rows whose tags match.
                UnselectedRowsToFalse(DataGridProduct, False)
                For Each TheRow As DataGridViewRow In DataGridProduct.Rows
                    If TheRow.Cells("Tags").Value Is Nothing OrElse
                       Len(TheRow.Cells("Tags").Value.ToString) <= 0 Then

                        Continue For
                    End If

                    ' Tags are split on ";" when the cell contains one and on spaces otherwise.
                    ' For example, "red;blue" and "red blue" both give "red" and "blue", while
                    ' "red; blue" gives "red" and " blue" because the pieces are not trimmed.
                    Dim TheTags As String() = Split(TheRow.Cells("Tags").Value.ToString, ";")
                    If InStr(TheRow.Cells("Tags").Value.ToString, ";") <= 0 Then
                        TheTags = Split(TheRow.Cells("Tags").Value.ToString, " ")
                    End If

                    For Each TheTag As String In TheTags
                        ' The comparison ignores case: a search for "Red" selects a row tagged
                        ' "red". Every matching row is selected, not only the first.
                        If TheTag.ToUpper = TagSearch.ToUpper Then
                            TheRow.Selected = True
                        End If
                    Next
                Next

                ' When the first selected row is off screen, the grid scrolls so that it becomes
                ' the first visible row.
                If (DataGridProduct.SelectedRows.Count > 0) AndAlso
                   (Not DataGridProduct.SelectedRows(0).Displayed) Then

                    DataGridProduct.FirstDisplayedScrollingRowIndex = DataGridProduct.SelectedRows(0).Index
                End If

                ' The match count is reported even when it is zero.
                DialogMessage(GetMessage(81, Nothing) & DataGridProduct.SelectedRows.Count, Nothing)
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- searching tags Product dialog operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' NotBusy runs in Finally even when the handler exits before calling Busy.
            NotBusy(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductPrint_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductPrint_Click(sender As Object, e As EventArgs) Handles ToolProductPrint.Click
        StopTimer = True
        Try
            LogIt("Ask to print Product & Service table.", False)
            ' The tab page caption is passed to PrintTheGrid along with the product grid.
            PrintTheGrid(DataGridProduct, TabPageProduct.Text, False)
        Catch ex As Exception
            AddError("AddressBookDlg- print Product & Service table operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductDisplayWeb_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductDisplayWeb_Click(sender As Object, e As EventArgs) Handles ToolProductDisplayWeb.Click
        StopTimer = True
        Try
            LogIt("Ask to display Product web Page.", False)
            ' Both conditions are evaluated with And, and the page is built only when a product
            ' store exists and the grid has rows.
            If (TheAddressBook.theProducts IsNot Nothing) And
               (DataGridProduct.Rows.Count > 0) Then

                ' With no selected row, the CurrentProduct left over from earlier actions is
                ' displayed.
                If DataGridProduct.SelectedRows.Count > 0 Then
                    CurrentProduct = DataGridProduct.SelectedRows(0).Cells("id").Value.ToString
                End If

                If DisplayHtmlProduct(CurrentProduct, Nothing, True) Then
                    ' The page is written to Product.html directly under theDataDir, so the
                    ' directory string has to end with a separator, and each display overwrites
                    ' the previous file.
                    Dim TheHTMLfile As String = TheAddressBook.theDataDir & "Product.html"
                    ' The card as DisplayHtmlProduct built it (the browser of Mono keeps no text).
                    Dim TheHTML As String = TheAddressBook.GetHtmlFromXmlProduct(CurrentProduct, Nothing, True)
                    ' An empty HTML string leaves the file untouched and opens nothing.
                    If (Len(TheHTML) > 0) Then

                        ' The file is opened with the system's default handler only after it has
                        ' been written successfully.
                        If PutTextToFile(TheHTML, TheHTMLfile) Then
                            LibraryGlobal.AppMgnt.OpenWithDefaultHandler(TheHTMLfile)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            AddError("AddressBookDlg- displaying Product web Page operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub

#Region "DGV"
    ''' <summary>
    ''' ToolProductExport_ButtonClick
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductExport_ButtonClick(sender As Object, e As EventArgs) Handles ToolProductExport.ButtonClick
        StopTimer = True
        Try
            LogIt("Ask to export Product table.", False)
            ' Before the export runs, the user answers a yes/no question, and the answer is passed
            ' to ExportGridToCSV as its Boolean argument; "ProductExport" is passed as the name
            ' argument.
            ExportGridToCSV(DataGridProduct, "ProductExport", DialogTrueFalse(currentLanguage.GetMessage(11, Nothing, False), Nothing), False)

        Catch ex As Exception
            AddError("AddressBookDlg- exporting Product table operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductExportXml_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductExportXml_Click(sender As Object, e As EventArgs) Handles ToolProductExportXml.Click
        StopTimer = True
        Try
            Busy(Nothing, False, False)
            LogIt("Ask to export selected Product content.", False)
            If (TheAddressBook.theProducts IsNot Nothing) And
                (DataGridProduct.SelectedRows.Count > 0) Then

                ' The ids of all selected rows are collected with no key, so a duplicate id would
                ' be added twice.
                Dim TheList As Collection = New Collection
                If TheList Is Nothing Then Exit Try

                For Each ThisRow As DataGridViewRow In DataGridProduct.SelectedRows
                    TheList.Add(ThisRow.Cells("id").Value.ToString, Nothing, Nothing, Nothing)
                Next

                ' XML is saved only when at least one /Root/Products/Product node exists and at
                ' least one id was collected.
                If (TheAddressBook.theProducts.isPathExist("/Root/Products/Product", False, Nothing, -1) > 0) And
                    (TheList.Count > 0) Then

                    ' The save dialog suggests the tab label text with an .xml extension, and the
                    ' chosen path is passed on to SaveXmlNodes.
                    Dim FileName As String = DialogFileSave(GetMessage(24, Nothing),
                        "xml", ToolProductLabel.Text & ".xml", GetMessage(5, Nothing), Nothing, True)

                    Busy("Export : " & FileName, False, False)
                    ' SaveXmlNodes receives the list of ids and the file name.
                    TheAddressBook.theProducts.SaveXmlNodes(TheList, FileName)
                End If
            End If

        Catch ex As Exception
            AddError("AddressBookDlg- exporting Product values operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            NotBusy(False, False)
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' ProductTableOrganization
    ''' </summary>
    ''' <param name="theTitleInfo"></param>
    Private Sub ProductTableOrganization(Optional theTitleInfo As String = Nothing)
        StopTimer = True
        Dim AllColumns As Dictionary(Of String, Boolean) = Nothing

        Try
            LogIt("Ask to configure Product table view.", False)
            If (TheAddressBook.theProducts Is Nothing) Then
                ' GoTo leaves the Try block, so the Finally block still resets StopTimer and calls
                ' NotBusy before control reaches Quit_Today.
                GoTo Quit_Today
            Else
                Dim TheColumn As String = Nothing

                AllColumns = New Dictionary(Of String, Boolean)
                If AllColumns Is Nothing Then
                    AddError("AddressBookDlg- allocating list to store default Product columns operation failed.", False, False, True, True, TypeOfLog.Error)
                    GoTo Quit_Today
                End If

                ' Visible grid columns are entered with True; a header that repeats is added once,
                ' and hidden columns are left out here.
                For Each ProductColumn As DataGridViewColumn In DataGridProduct.Columns
                    If Not AllColumns.ContainsKey(ProductColumn.HeaderText) And
                       ProductColumn.Visible Then

                        AllColumns.Add(ProductColumn.HeaderText, True)
                    End If
                Next

                ' Extra columns are read from the "AddressBook" labels with these indexes and
                ' added as False only when no visible column already has that name, so an existing
                ' True entry is never overwritten.
                Dim ClassLabelIndex() As Integer = {75, 66, 76, 77, 70, 78}
                For Each ClassLabel As Integer In ClassLabelIndex
                    TheColumn = GetClassLabel("AddressBook", ClassLabel, Nothing, False)
                    If Not AllColumns.ContainsKey(TheColumn) Then
                        AllColumns.Add(TheColumn, False)
                    End If
                Next

                ' The same is done with the "Contact" labels at these indexes.
                ClassLabelIndex = {30, 27, 15, 29}
                For Each ClassLabel As Integer In ClassLabelIndex
                    TheColumn = GetClassLabel("Contact", ClassLabel, Nothing, False)
                    If Not AllColumns.ContainsKey(TheColumn) Then
                        AllColumns.Add(TheColumn, False)
                    End If
                Next

                ' The table is rebuilt only when DisplayColumns returns True, so a chooser that
                ' returns False leaves the grid as it was.
                If TheAddressBook.theProducts.DisplayColumns(AllColumns, "Columns", theTitleInfo) Then
                    Busy(Nothing, False, False)
                    SetProductTableContent(Nothing, Nothing, True)
                End If
            End If

        Catch ex As Exception
            AddError("AddressBookDlg- loading Product table configuration operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            ' The map is cleared in Finally, after DisplayColumns has already used it.
            If AllColumns IsNot Nothing Then
                AllColumns.Clear()
                AllColumns = Nothing
            End If

            StopTimer = False
            NotBusy(False, False)
        End Try
Quit_Today:
    End Sub
    ''' <summary>
    ''' ToolProductConfiguration_ButtonClick
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductConfiguration_ButtonClick(sender As Object, e As EventArgs) Handles ToolProductOption.ButtonClick
        StopTimer = True
        Try
            ' Both this toolbar button and the menu item below open the same column chooser with
            ' the same caption.
            ProductTableOrganization(ToolProductOptionConfiguration.Text)
        Catch ex As Exception
            AddError("AddressBookDlg- displaying Product table configuration operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        Finally
            StopTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductOptionConfiguration_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductOptionConfiguration_Click(sender As Object, e As EventArgs) Handles ToolProductOptionConfiguration.Click
        Try
            ProductTableOrganization(ToolProductOptionConfiguration.Text)
        Catch ex As Exception
            AddError("AddressBookDlg- displaying Product table configuration operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductOptionChooseCategory_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductOptionChooseCategory_Click(sender As Object, e As EventArgs) Handles ToolProductOptionChooseCategory.Click
        Try
            Busy(Nothing, False, False)

            ' Each list item's text is used as the key with its check state as the value, so two
            ' items with the same text make Add raise an exception, which the Catch block logs.
            Dim AllCategories As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)
            If AllCategories Is Nothing Then
                LogIt("Unable to allocate memory to select Product categories.", False)
                Exit Try
            Else
                For Each Category As ListViewItem In ListCategoryProduct.Items
                    AllCategories.Add(Category.Text, Category.Checked)
                Next
            End If

            ' Any result of zero or more is accepted; a negative result leaves the categories
            ' unchanged.
            If DialogCheckList(AllCategories, ToolProductOptionChooseCategory.Text, ToolProductLabel.Text, False, False, True, Nothing, GetMessage(95, Nothing)) >= 0 Then
                Busy(Nothing, False, False)
                ' LOADING_DATABASE stays True while the check states are rewritten and
                ' ProductCategoryCheck runs, and Finally sets it back to False.
                LOADING_DATABASE = True
                For Each Category As ListViewItem In ListCategoryProduct.Items
                    ' An item's new check state depends only on whether its text is still a key in
                    ' the dictionary, not on the Boolean stored with it.
                    Category.Checked = AllCategories.Keys.Contains(Category.Text)
                Next
                ProductCategoryCheck()
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- choosing Product categories operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            LOADING_DATABASE = False
            NotBusy(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductOptionUnselectCategory_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductOptionUnselectCategory_Click(sender As Object, e As EventArgs) Handles ToolProductOptionUnselectCategory.Click
        ' LOADING_DATABASE is raised before the Try block and reset in Finally, so it covers the
        ' unchecking loop and SetProductCategory.
        LOADING_DATABASE = True
        Try
            Busy(Nothing, False, False)
            For Each item As ListViewItem In ListCategoryProduct.CheckedItems
                item.Selected = False
                ' Every checked category loses both its selection and its check mark before
                ' SetProductCategory is called with False.
                item.Checked = False
            Next
            SetProductCategory(False)
        Catch ex As Exception
            AddError("AddressBookDlg- unselecting Product categories operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            LOADING_DATABASE = False
            NotBusy(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' ToolProductOptionHidePrivate_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolProductOptionHidePrivate_Click(sender As Object, e As EventArgs) Handles ToolProductOptionHidePrivate.Click
        Dim ThisProduct As String = Nothing

        Try
            Busy(Nothing, False, False)
            ' The menu item's check mark is toggled here and saved under the "Global" preference
            ' scope keyed by the control's name, so the choice persists.
            ToolProductOptionHidePrivate.Checked = Not ToolProductOptionHidePrivate.Checked
            SetPreferences(ToolProductOptionHidePrivate.Name, ToolProductOptionHidePrivate.Checked, "Global")
            ' The selected product id is saved first because the table rebuild below replaces the
            ' grid rows; with no selection, ThisProduct stays Nothing.
            If DataGridProduct.SelectedRows.Count > 0 Then ThisProduct = DataGridProduct.SelectedRows(0).Cells("id").Value.ToString

            SetProductTableContent(Nothing, Nothing, True)
            ' The saved sort order is applied again after the rebuild.
            ReadSortConfDGV(DataGridProduct, Nothing, False)

            ' The first row whose id matches the saved one is selected, and the grid scrolls to it
            ' only when it is not already displayed.
            For Each TheRow As DataGridViewRow In DataGridProduct.Rows
                If TheRow.Cells("id").Value.ToString = ThisProduct Then
                    TheRow.Selected = True
                    If TheRow.Displayed Then Exit For

                    DataGridProduct.FirstDisplayedScrollingRowIndex = TheRow.Index

                    Exit For
                End If
            Next
        Catch ex As Exception
            AddError("AddressBookDlg- setting Product display private operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            NotBusy(False, False)
        End Try
    End Sub
#End Region
#End Region

End Class
