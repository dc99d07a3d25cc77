' Handles the prospect and product tabs of the address book form: toolbar buttons, the category
' list, the metrics list and chart, and the grids, whose selected row is rendered as HTML in a
' browser control. Handlers that change what is shown save a preference, rebuild the grid through
' SetProspectTable or SetProductTable, then reapply the saved sort with
' GridViewMgnt.ReadSortConfDGV. The ids of the selected rows are kept in the form's
' CurrentProspect and CurrentProduct fields, which other methods read. Long operations are wrapped
' in BusyMgnt.Busy and NotBusy, and product edits also set StopTimer until they end. Errors go to
' ErrorListMgnt rather than being rethrown.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports Thought.vCards
Imports LibraryGlobal
Imports LibraryTool
Imports LibraryHTTP
Imports LibraryOfficeConverter

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

    Private Sub ToolProspectOptionHidePrivate_Click(sender As Object, e As EventArgs) Handles ToolProspectOptionHidePrivate.Click
        Try
            BusyMgnt.Busy()
            ' The checked state is flipped here by the handler itself, then stored under the
            ' "Global" preference set so that later rebuilds of the table filter on it.
            ToolProspectOptionHidePrivate.Checked = Not (ToolProspectOptionHidePrivate.Checked)
            PreferencesMgnt.SetPreferences(ToolProspectOptionHidePrivate.Name, ToolProspectOptionHidePrivate.Checked, "Global")
            ' Saving first the current line selection
            Dim ProspectToSelect As String = Nothing
            ' The selected id is read before the rebuild, because SetProspectTable clears and
            ' refills the rows and the selection is lost.
            If DataGridProspect.SelectedRows.Count > 0 Then ProspectToSelect = DataGridProspect.SelectedRows(0).Cells("id").Value.ToString
            ' Removing everything from view
            SetProspectTable(False)
            ' Sorting
            GridViewMgnt.ReadSortConfDGV(DataGridProspect)
            ' try to set selection back
            For Each TheRow As DataGridViewRow In DataGridProspect.Rows
                ' Rows are matched after sorting, so the restored selection and the scroll index
                ' refer to the rows' final order.
                If TheRow.Cells("id").Value.ToString = ProspectToSelect Then
                    TheRow.Selected = True
                    ' A selected row can be off screen after the rebuild, so the grid is scrolled
                    ' to put it at the top.
                    If TheRow.Displayed = False Then DataGridProspect.FirstDisplayedScrollingRowIndex = TheRow.Index
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Prospect private display operation failed." & "|" & ex.Message)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub
    Private Sub ToolProspectOptionSetPrivate_Click(sender As Object, e As EventArgs) Handles ToolProspectOptionSetPrivate.Click
        ' Both menu entries share SetProspectsFlag; True is passed for the private flag and False
        ' for the reminder flag.
        SetProspectsFlag(True)
    End Sub
    Private Sub ToolProspectOptionSetReminder_Click(sender As Object, e As EventArgs) Handles ToolProspectOptionSetReminder.Click
        SetProspectsFlag(False)
    End Sub
    Private Sub ListProspectMetric_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListProspectMetric.ItemSelectionChanged
        Try
            ' Each change in the metrics list selection redraws ChartProspect from the list's
            ' current contents.
            DisplayChart(ListProspectMetric, ChartProspect)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Prospect chart operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub ListProspectMetric_MouseHover(sender As Object, e As EventArgs) Handles ListProspectMetric.MouseHover
        Try
            ' Focus is given on hover so that mouse-wheel input, which WinForms sends to the
            ' focused control, reaches this list without a click. The same pattern is used for the
            ' chart, the category list and the grid.
            If ListProspectMetric.Focused = False And ListProspectMetric.CanFocus = True Then ListProspectMetric.Focus()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- prospect graph focus operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub ListProspectMetric_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListProspectMetric.SelectedIndexChanged
    End Sub
    Private Sub ChartProspect_Click(sender As Object, e As EventArgs) Handles ChartProspect.Click
    End Sub
    Private Sub ChartProspect_MouseHover(sender As Object, e As EventArgs) Handles ChartProspect.MouseHover
        Try
            If ChartProspect.Focused = False And ChartProspect.CanFocus = True Then ChartProspect.Focus()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- prospect chart focus operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub SetProspectCategory()
        Try
            ' The checked categories are saved first, so the rebuilt table filters on the new
            ' choice.
            PreferencesMgnt.SetPreferencesCheck(ListCategoryProspect.Name, ListCategoryProspect, "Category", True)
            SetProspectTable(False)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Prospect category operation failed." & "|" & ex.Message)
        End Try
    End Sub
    '  Columns
    Private Sub ListCategoryProspect_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles ListCategoryProspect.ColumnWidthChanged
        Try
            ' Width changes raised while the form is loading come from restoring the layout and
            ' are not saved again.
            If PreferencesMgnt.FormIsLoading = False Then
                ' The first column is kept at 100 pixels or more. Setting Width raises this event
                ' again, but the second pass finds 100, which is not below 100, and only saves. A
                ' drag to 60 therefore ends as a saved width of 100.
                If ListCategoryProspect.Columns(0).Width < 100 Then ListCategoryProspect.Columns(0).Width = 100
                PreferencesMgnt.SetPreferencesSize(ListCategoryProspect, "Category")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- recording Prospect category column width operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub ListCategoryProspect_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListCategoryProspect.ItemChecked
        Try
            ' SetProspectCategory rebuilds the table without sorting, so the stored sort is
            ' applied after it.
            BusyMgnt.Busy(LanguageMgnt.GetClassLabel("AddressBook", 9))
            SetProspectCategory()
            GridViewMgnt.ReadSortConfDGV(DataGridProspect)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- checking Prospect category operation failed." & "|" & ex.Message)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub
    Private Sub ListCategoryProspect_MouseHover(sender As Object, e As EventArgs) Handles ListCategoryProspect.MouseHover
        Try
            If ListCategoryProspect.Focused = False And ListCategoryProspect.CanFocus = True Then ListCategoryProspect.Focus()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- prospect category focus operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub ListCategoryProspect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCategoryProspect.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Returns True only when the selected prospect has been rendered. theHtml is passed ByRef, so
    ''' the caller also gets the generated HTML. When the grid has no selection, the last value of
    ''' CurrentProspect is used.
    ''' </summary>
    Private Function DisplaySelectedProspect(Optional XslFile As String = Nothing, Optional ByRef theHtml As String = Nothing) As Boolean
        DisplaySelectedProspect = False
        Try
            ' DONT_SHOW_PROSPECT stops any rendering, for example while other code is changing the
            ' grid.
            If DONT_SHOW_PROSPECT = True Then Exit Function
            If DataGridProspect.SelectedRows.Count > 0 Then CurrentProspect = DataGridProspect.SelectedRows(0).Cells("id").Value.ToString
            If CurrentProspect IsNot Nothing Then
                ' Only numeric ids are looked up. Anything else is logged and gives False.
                If IsNumeric(CurrentProspect) = True Then
                    ' Check Xsl file
                    Dim XslFileAccess As String = XslFile
                    ' The XSL file is looked for in this order: the given path, then a file of the
                    ' same name in the address book data directory, then the language-specific
                    ' default in the data directory, then in the program directory. When no
                    ' XslFile is passed, File.Exists returns False for it, so the lookup falls
                    ' through to the defaults.
                    If (File.Exists(XslFileAccess) = True OrElse File.Exists(XslFileAccess) = True) Then
                    ElseIf File.Exists(TheAddressBook.theDataDir & Path.GetFileName(XslFile)) = True Then
                        XslFileAccess = TheAddressBook.theDataDir & Path.GetFileName(XslFile)
                    Else
                        ' The address book's own copy first, as for the other cards, then the program's.
                        XslFileAccess = TheAddressBook.theDataDir & "Prospect" & LanguageMgnt.GetClassLabel("AddressBook", 1) & ".xsl"
                        If Not File.Exists(XslFileAccess) Then XslFileAccess = FileSystemLib.CheckPath(Application.StartupPath) & "Prospect" & LanguageMgnt.GetClassLabel("AddressBook", 1) & ".xsl"
                    End If
                    If File.Exists(XslFileAccess) = False Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to build Prospect view, XSL file does not exist." & "|" & XslFileAccess)
                        Exit Function
                    End If
                    ' The prospect's node is written to a file and shown through the XSL file.
                    Dim theNode As Xml.XmlNode = TheAddressBook.theProspects.FindElement("/Root/" & ClassProspectingMgnt.XmlProspects, ClassProspectingMgnt.XmlProspect, "id", CurrentProspect)
                    ' The node is written to ProspectNode.xml in the data directory and
                    ' transformed from that file. If the node is missing or the write fails,
                    ' nothing is shown and the result stays False.
                    If theNode IsNot Nothing AndAlso XmlDataMgnt.WriteNodeToFile(theNode, TheAddressBook.theDataDir & "ProspectNode.xml") Then
                        theHtml = XsltDataMgnt.GetFromXSLTfile(TheAddressBook.theDataDir & "ProspectNode.xml", XslFileAccess)
                        BrowserProspect.DocumentText = theHtml
                        DisplaySelectedProspect = True
                    End If
                Else
                    LogIt("Unable to get Xml Prospect data, id access operation failed: " & CurrentProspect)
                End If
            Else
                LogIt("Unable to access to Prospect data, operation failed.")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying selected Prospect row operation failed: " & CurrentProspect & "|" & ex.Message)
        End Try
    End Function
    Private Sub DataGridProspect_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridProspect.CellContentClick
    End Sub
    Private Sub DataGridProspect_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridProspect.CellMouseDoubleClick
        Try
            ' A negative RowIndex means the double-click was on a header, so there is no row to
            ' open.
            If DataGridProspect.Rows.Count <= 0 Or e.RowIndex < 0 Or e.RowIndex < 0 Then Exit Sub
            If DataGridProspect.Rows(e.RowIndex).IsNewRow = False Then
                ' ChangeRowProspect takes no argument, so the clicked row's id is placed in
                ' CurrentProspect first.
                CurrentProspect = DataGridProspect.Rows(e.RowIndex).Cells("id").Value.ToString
                ChangeRowProspect()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- double-clicking prospect Cell content operation failed: " & e.RowIndex & "|" & ex.Message)
        End Try
    End Sub
    Private Sub DataGridProspect_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridProspect.ColumnHeaderMouseClick
        Try
            ' The clicked column and its direction are saved so that ReadSortConfDGV can reapply
            ' them after later rebuilds.
            GridViewMgnt.SaveSortConfDGV(DataGridProspect, e.ColumnIndex)
            If DataGridProspect.SelectedRows.Count > 0 Then
                ' Sorting can move the selected row out of view, so the grid is scrolled back to
                ' it.
                If DataGridProspect.SelectedRows(0).Displayed = False Then DataGridProspect.FirstDisplayedScrollingRowIndex = DataGridProspect.SelectedRows(0).Index
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- clicking header prospect grid operation failed: " & e.RowIndex & "|" & ex.Message)
        End Try
    End Sub
    Private Sub DataGridProspect_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridProspect.DataError
        Try
            GridViewMgnt.DataErrorDGV(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- prospect table operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub DataGridProspect_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridProspect.KeyUp
        Try
            ' Key presses are passed to GridViewMgnt, which uses them to search the grid.
            GridViewMgnt.DGVkeyUpSearch(DataGridProspect, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- contact grid key up operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub DataGridProspect_MouseHover(sender As Object, e As EventArgs) Handles DataGridProspect.MouseHover
        Try
            If DataGridProspect.Focused = False And DataGridProspect.CanFocus = True Then DataGridProspect.Focus()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- prospect grid focus operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub DataGridProspect_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridProspect.RowsAdded
        Try
            ' The toolbar counter follows the grid's row count on every add and remove.
            ToolProspectCount.Text = DataGridProspect.RowCount.ToString
            ' New rows are sorted on the current sort column, in its direction, so they do not stay at
            ' the end of the grid.
            If DataGridProspect.Rows Is Nothing = False And DataGridProspect.SortedColumn Is Nothing = False Then DataGridProspect.Sort(DataGridProspect.SortedColumn, If(DataGridProspect.SortOrder = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending))
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- adding Prospect row operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub DataGridProspect_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridProspect.RowsRemoved
        Try
            ToolProspectCount.Text = DataGridProspect.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- removing prospect row operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub DataGridProspect_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridProspect.SelectionChanged
        Try
            ' Selection changes fired before the prospect data exists are ignored.
            If TheAddressBook.theProspects Is Nothing = False Then
                ' New Selection
                If DataGridProspect.SelectedRows.Count > 0 Then CurrentProspect = DataGridProspect.SelectedRows(0).Cells("id").Value.ToString
                ' A new line has been selected
                If DataGridProspect.RowCount > 0 Then DisplaySelectedProspect()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- selecting prospect table's row operation failed: " & CurrentProspect & "|" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when another product may be added. A missing licence gives False. With the
    ''' no-licence edition, missing counters also give False. A "Products" counter above 25 shows a
    ''' message and gives False; at 26 adding is blocked, at 25 it is allowed. An empty counter
    ''' collection, or any other edition, gives True.
    ''' </summary>
    Private Function CheckProductCount() As Boolean
        CheckProductCount = False
        Try
            If LicenceKeyManagement.currentLicence Is Nothing Then
                ErrorListMgnt.AddError("Unable to check licence edition. Adding product record is stopped.", True)
                CheckProductCount = False
            ElseIf LicenceKeyManagement.currentLicence.IsNone = True Then
                If TheAddressBook.theProducts.theCounters Is Nothing = True Then
                    LogIt("Product- Unable to check metrics categories. " & LicenceKeyManagement.currentLicence.GetLabelEdition())
                    Exit Function
                Else
                    Dim MetricsCount As Integer = TheAddressBook.theProducts.theCounters.Count
                    If MetricsCount < 0 Then
                        LogIt("Product- Unable to check metrics values. " & LicenceKeyManagement.currentLicence.GetLabelEdition())
                        Exit Function
                    ElseIf MetricsCount > 0 Then
                        If TheAddressBook.theProducts.theCounters.Item("Products") > 25 Then
                            DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(110) & TheAddressBook.theProducts.theCounters.Item("Products") & vbCrLf & LanguageMgnt.GetMessage(111), "Product")
                            Exit Function
                        End If
                    End If
                End If
            End If
            CheckProductCount = True
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- checking product licence operation failed." & "|" & ex.Message)
        End Try
    End Function
    Private Sub ToolProductSplit_Click(sender As Object, e As EventArgs) Handles ToolProductSplit.Click
        Try
            ' The metrics list and the overview graph share Panel1, so both menu checks follow the
            ' panel's collapsed state in one toggle.
            If SplitContainerProduct.Panel1Collapsed = True Then ' all collapsed
                DisplayMenuMetricsList.Checked = True
                DisplayMenuGraphOverview.Checked = True
                SplitContainerProduct.Panel1Collapsed = False
            Else
                DisplayMenuMetricsList.Checked = False
                DisplayMenuGraphOverview.Checked = False
                SplitContainerProduct.Panel1Collapsed = True
            End If
            ' Saving
            SaveDisplayMetricsPrefs()
            ' The toolbar icon is refreshed after the preferences are saved, so it shows the new
            ' state.
            SetIconProductSplit()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- hiding or showing Product metrics aera operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub ToolProductSplitCategory_Click(sender As Object, e As EventArgs) Handles ToolProductSplitCategory.Click
        Try
            ' The toolbar button uses the menu handler, so both follow the same show and hide
            ' logic.
            DisplayMenuCategoryContentList_Click(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- hiding or showing product categories list operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub ToolProductAdd_Click(sender As Object, e As EventArgs) Handles ToolProductAdd.Click
        ' StopTimer is set before the Try and cleared in Finally, which also runs on the early
        ' Exit Sub, so the timer is held only while the dialog is open.
        StopTimer = True
        Try
            BusyMgnt.Busy()
            LogIt("Ask to add new Product: " & ToolProductCount.Text)
            If TheAddressBook.theProducts Is Nothing = True Then
                ' The product database is created on first use. If that fails, the next check
                ' skips the add.
                If TheAddressBook.NewProductDB = False Then ErrorListMgnt.AddError("AddressBookDlg- allocating new product database operation failed.")
            End If
            If TheAddressBook.theProducts Is Nothing = False Then
                ' Checking licence
                If CheckProductCount() = False Then Exit Sub
                ' Calling product dialog
                Dim product_id As String = TheAddressBook.theProducts.Display(0, TheAddressBook, VbGUImgnt.displayDialogType.Add, True, DataGridProduct.BackgroundColor.ToArgb.ToString, TheAddressBook.AcceptToAddDirectory)
                If Len(product_id) > 0 Then
                    BusyMgnt.Busy()
                    ' Removing everything from view
                    SetProductTable(False)
                    ' displaying the new one
                    DisplayHtmlProductFromSearch(product_id, ToolProductOptionHidePrivate.Checked)
                    ' The categories are checked against the new product after it is shown, so its
                    ' category appears in the filter list.
                    CheckProductCategories(product_id)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- adding new Product operation failed." & "|" & ex.Message)
        Finally
            StopTimer = False
            BusyMgnt.NotBusy()
        End Try
    End Sub
    Private Sub ToolProductChange_Click(sender As Object, e As EventArgs) Handles ToolProductChange.Click
        Try
            ' With no selected row there is nothing to edit, so the handler returns without any
            ' effect.
            If DataGridProduct.SelectedRows.Count <= 0 Then Exit Sub
            ChangeRowProduct(DataGridProduct.SelectedRows(0))
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing Product operation failed." & "|" & ex.Message)
        End Try
    End Sub
    Private Sub ToolProductDuplicate_Click(sender As Object, e As EventArgs) Handles ToolProductDuplicate.Click
        StopTimer = True
        Try
            BusyMgnt.Busy()
            LogIt("Ask to duplicate selected Product: " & ToolProductCount.Text)
            If TheAddressBook.theProducts Is Nothing = False Then
                ' Checking licence
                If CheckProductCount() = False Then Exit Sub
                ' Confirming ..
                Dim RowDetails As String = Nothing
                ' Selected rows are collected in grid order while the confirmation text is built.
                ' Each entry is the 1-based row number followed by the non-id cell values, so grid
                ' index 2 is shown as "3)".
                Dim collectionOfString As Collection = New Collection
                For Each TheRow As DataGridViewRow In DataGridProduct.Rows
                    If TheRow.Selected = True Then
                        collectionOfString.Add(TheRow)
                        RowDetails = RowDetails & vbCrLf & TheRow.Index + 1 & ")"
                        For Each TheCell As DataGridViewCell In TheRow.Cells
                            If TheCell.OwningColumn.HeaderText <> "id" Then
                                ' Empty cells are set to an empty string, so ToString can be
                                ' called on their values.
                                If TheCell.Value Is Nothing Then TheCell.Value = ""
                                RowDetails = RowDetails & " " & Trim(TheCell.Value.ToString)
                            End If
                        Next
                    End If
                Next
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.GetFormMessage(TheFormName, 5) & vbCrLf & RowDetails, Application.ProductName) = False Then
                    LogIt("Product duplication is cancelled.")
                    Exit Sub
                Else
                    BusyMgnt.Busy()
                    Dim TheNewRowId As String = Nothing
                    ' The VB Collection is 1-based, and the rows are duplicated from the last one
                    ' collected back to the first.
                    For nCount As Integer = collectionOfString.Count To 1 Step -1
                        Dim TheRow As DataGridViewRow = collectionOfString.Item(nCount)

                        CurrentProduct = TheRow.Cells("id").Value.ToString
                        ' Calling product dialog
                        TheNewRowId = TheAddressBook.theProducts.Display(CurrentProduct, TheAddressBook, VbGUImgnt.displayDialogType.Duplicate, False, DataGridProduct.BackgroundColor.ToArgb.ToString, True)
                        If Len(TheNewRowId) <= 0 Then
                            ErrorListMgnt.AddError("Unable to duplicate this Product." & "|" & CLng(CurrentProduct))
                        End If
                    Next
                    ' Removing everything from view
                    SetProductTable(False)
                    ' displaying the duplicated one
                    DisplayHtmlProductFromSearch(TheNewRowId, ToolProductOptionHidePrivate.Checked)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- duplicating current Product operation failed: " & CurrentProduct & "|" & ex.Message)
        Finally
            StopTimer = False
            BusyMgnt.NotBusy()
        End Try
    End Sub
    Private Sub ToolProductDelete_Click(sender As Object, e As EventArgs) Handles ToolProductDelete.Click
        StopTimer = True
        Try
            LogIt("Ask to delete selected Product: " & ToolProductCount.Text)
            If TheAddressBook.theProducts Is Nothing = False And DataGridProduct.SelectedRows.Count > 0 Then
                ' The confirmation lists at most five rows. With seven selected, five are listed,
                ' followed by "...".
                Dim TheContent As String = GridViewMgnt.GetSelectedRowsContent(DataGridProduct, False, False, " ", True, 5) & If(DataGridProduct.SelectedRows.Count > 5, vbCrLf & "...", "")
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.GetFormMessage(TheFormName, 3) & vbCrLf & TheContent, Application.ProductName) = False Then
                    LogIt("Product deletion is cancelled.")
                    Exit Sub
                Else
                    ' index counts down in the busy message. With three rows selected it shows 3,
                    ' then 2, then 1.
                    Dim index As Integer = DataGridProduct.SelectedRows.Count
                    For Each TheRow As DataGridViewRow In DataGridProduct.SelectedRows
                        CurrentProduct = TheRow.Cells("id").Value.ToString
                        BusyMgnt.Busy(ToolProductDelete.ToolTipText & " " & index)
                        ' A row is removed from the grid only when its product was deleted, so
                        ' failed ids stay visible and are logged.
                        If TheAddressBook.theProducts.DeleteProduct(CurrentProduct, True) = False Then
                            LogIt("Unable to delete Product with this ID: " & CurrentProduct)
                        Else
                            CurrentProduct = Nothing
                            DataGridProduct.Rows.Remove(TheRow)
                        End If
                        index -= 1
                    Next
                    BusyMgnt.Busy()
                    'Save Product DB
                    TheAddressBook.theProducts.Save()
                    ' The browser view is closed because the product it showed may have been
                    ' deleted. The buttons and metrics are then updated for the remaining rows.
                    CloseBrowserView(BrowserProduct)
                    EnableDisableProductGUI()
                    SetProductMetrics()
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- deleting selected Product operation failed." & "|" & ex.Message)
        Finally
            StopTimer = False
            BusyMgnt.NotBusy()
        End Try
    End Sub

End Class
