' Runs the product tab of the address book form, plus the splitter panels shared by the contact,
' company, invoice, product and prospect tabs. Flagging selected products as private or reminder
' follows one sequence for each row: GetProduct, set the flag, Import, UpdateTable, recolor the
' row. A single Save follows the loop. Selecting a grid row stores its id in CurrentProduct and
' renders that product as HTML in BrowserProduct. Checking product categories records the checks
' in preferences and refills the grid. The non-empty handlers catch their own exceptions and
' report them through ErrorListMgnt instead of letting them propagate.
Imports System.ComponentModel
Imports LibraryGlobal

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form




#Region "Form Event"


#End Region


#Region "Product Tasks"


    ''' <summary>
    ''' Marks each selected product row that is not yet personal as personal. The rows are pushed
    ''' back through Import and recolored. Products that were already personal are left untouched
    ''' and do not count as a change.
    ''' </summary>
    Private Sub ToolProductOptionSetPrivate_Click(sender As Object, e As EventArgs) Handles ToolProductOptionSetPrivate.Click

        ' Becomes True only after at least one Import succeeds, so the Save and the grid refill
        ' below run only when something really changed.
        Dim onePrivate As Boolean

        Try

            ' Busy is set before the guard clauses. An Exit Sub inside the Try still runs the
            ' Finally block, so NotBusy is reached on every path.
            BusyMgnt.Busy(Nothing, False, False)

            If (TheAddressBook Is Nothing) Then Exit Sub

            If TheAddressBook.theProducts Is Nothing Then Exit Sub

            onePrivate = False

            ' Add private color to selected rows
            For Each oneRow As DataGridViewRow In DataGridProduct.SelectedRows

                ' The id cell goes through CLng. An empty or non-numeric id throws, and control
                ' jumps to the Catch, so the Save below is skipped for this click.
                Dim theId As Long = CLng(oneRow.Cells.Item("id").Value)
                Dim oneProduct As ClassProductMgnt.ClassProductView = TheAddressBook.theProducts.GetProduct(theId)

                If Not oneProduct Is Nothing Then
                    ' A product that is already personal skips Import entirely. Clicking twice on
                    ' the same rows therefore changes and saves nothing the second time.
                    If Not oneProduct.Personal Then

                        oneProduct.Personal = True

                        ' Import is called with False and reports success as a Boolean. A failure
                        ' is logged with the row id, and the loop moves on to the next selected
                        ' row.
                        If TheAddressBook.theProducts.Import(oneProduct, False) = False Then
                            ErrorListMgnt.AddError("AddressBookDlg- setting private Product value operation failed.|" & CLng(oneRow.Cells.Item("id").Value), False, False, True, True, LogEventManagement.TypeOfLog.Error)
                        Else
                            ' Marks that a save is needed. Later failures on other rows do not
                            ' reset this flag.
                            onePrivate = True
                            ' The list is refilled from the table of products: it takes the new flag.
                            TheAddressBook.theProducts.UpdateTable(theId.ToString)
                            ' The color depends on both flags. A product that also carries a
                            ' reminder gets the combined remind-private color, and otherwise the
                            ' plain private color. The color goes through ToArgb, ToString and
                            ' then CInt, which gives back the same ARGB integer for FromArgb.
                            oneRow.DefaultCellStyle.BackColor = Color.FromArgb(CInt(If(oneProduct.Reminder, AddressBookGeneric.GetTableRemindPrivateColor.ToArgb.ToString, AddressBookGeneric.GetTablePrivateColor.ToArgb.ToString)))
                        End If

                    End If
                End If

            Next

            ' One Save after the loop writes all products imported in this click together, instead
            ' of one save per row.
            If onePrivate Then

                ' A failed Save is only logged. The rows already show the new color, and the
                ' refill below still runs.
                If TheAddressBook.theProducts.Save(Nothing) = False Then
                    ErrorListMgnt.AddError("AddressBookDlg- setting to private failed due saving Product database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                End If

                ' The grid is refilled only while the hide-private option is unchecked. The id of
                ' the first selected row is passed so SetProductTableContent can select that row
                ' again after the refill.
                If ToolProductOptionHidePrivate.Checked = False Then
                    ' reselect Product rows
                    SetProductTableContent(Nothing, DataGridProduct.SelectedRows.Item(0).Cells.Item("id").Value.ToString, True)
                End If

            End If

        Catch ex As Exception
            ' Catches conversion errors from the id cells as well as failures from the product
            ' store, and logs only the exception message.
            ErrorListMgnt.AddError("AddressBookDlg- setting Product to private operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally

            ' Runs on every exit, including the early Exit Sub guards, so the busy state set above
            ' is always cleared.
            BusyMgnt.NotBusy(False, False)

        End Try


    End Sub

    ''' <summary>
    ''' Mirrors the private handler for the reminder flag. It uses the same GetProduct, Import,
    ''' UpdateTable and recolor steps and a single Save, but it does not refill or reselect the grid
    ''' afterwards.
    ''' </summary>
    Private Sub ToolProductOptionSetReminder_Click(sender As Object, e As EventArgs) Handles ToolProductOptionSetReminder.Click

        Dim oneReminder As Boolean

        Try

            BusyMgnt.Busy(Nothing, False, False)

            If (TheAddressBook Is Nothing) Then Exit Sub

            If TheAddressBook.theProducts Is Nothing Then Exit Sub

            ' Set to True only after a successful Import. It decides whether the product store is
            ' saved.
            oneReminder = False

            ' Set reminder flag to selected rows
            For Each oneRow As DataGridViewRow In DataGridProduct.SelectedRows

                Dim theId As Long = CLng(oneRow.Cells.Item("id").Value)
                Dim oneProduct As ClassProductMgnt.ClassProductView = TheAddressBook.theProducts.GetProduct(theId)

                If Not oneProduct Is Nothing Then
                    ' Products that already have a reminder are skipped, so they cause neither an
                    ' Import nor a Save.
                    If Not oneProduct.Reminder Then

                        oneProduct.Reminder = True

                        ' On an Import failure the id is logged and the remaining rows are still
                        ' processed.
                        If TheAddressBook.theProducts.Import(oneProduct, False) = False Then
                            ErrorListMgnt.AddError("AddressBookDlg- setting reminder Product value operation failed.|" & CLng(oneRow.Cells.Item("id").Value), False, False, True, True, LogEventManagement.TypeOfLog.Error)
                        Else
                            oneReminder = True
                            ' The list is refilled from the table of products: it takes the new flag.
                            TheAddressBook.theProducts.UpdateTable(theId.ToString)
                            ' The color is chosen from the other flag. A product that is also
                            ' personal gets the combined remind-private color, and otherwise the
                            ' reminder color.
                            oneRow.DefaultCellStyle.BackColor = Color.FromArgb(CInt(If(oneProduct.Personal, AddressBookGeneric.GetTableRemindPrivateColor.ToArgb.ToString, AddressBookGeneric.GetTableRemindColor.ToArgb.ToString)))
                        End If

                    End If
                End If

            Next

            ' The save happens once, and only if at least one product gained the reminder flag in
            ' this click.
            If oneReminder Then

                ' Save reminder info of selected rows
                If TheAddressBook.theProducts.Save(Nothing) = False Then
                    ErrorListMgnt.AddError("AddressBookDlg- setting to reminder failed due saving Product database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Product to reminder operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally

            BusyMgnt.NotBusy(False, False)

        End Try

    End Sub

    ''' <summary>
    ''' Raised for each item that becomes selected or deselected. DisplayChart rebuilds ChartProduct
    ''' from the current state of the metric list each time.
    ''' </summary>
    Private Sub ListProductMetric_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListProductMetric.ItemSelectionChanged

        Try

            ' display metric information
            DisplayChart(ListProductMetric, ChartProduct)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Product & Service chart operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Moves keyboard focus to the metric list when the pointer rests on it, but only if the list
    ''' is not already focused and can take focus.
    ''' </summary>
    Private Sub ListProductMetric_MouseHover(sender As Object, e As EventArgs) Handles ListProductMetric.MouseHover

        Try

            If Not ListProductMetric.Focused And ListProductMetric.CanFocus Then ListProductMetric.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- product graph focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ListProductMetric_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListProductMetric.SelectedIndexChanged

    End Sub

    Private Sub ChartProduct_Click(sender As Object, e As EventArgs) Handles ChartProduct.Click

    End Sub

    ''' <summary>
    ''' Same hover rule as the metric list, applied to the product chart.
    ''' </summary>
    Private Sub ChartProduct_MouseHover(sender As Object, e As EventArgs) Handles ChartProduct.MouseHover

        Try

            If Not ChartProduct.Focused And ChartProduct.CanFocus Then ChartProduct.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- product chart focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Records the checked categories under the "Category" preference, then repopulates the product
    ''' grid. forceReload chooses a full SetProductTable rebuild; the default only refills the
    ''' existing table's content.
    ''' </summary>
    Private Sub SetProductCategory(Optional forceReload As Boolean = False)

        Try

            ' record selection
            PreferencesMgnt.SetPreferencesCheck(ListCategoryProduct.Name, ListCategoryProduct, "Category", True)

            ' display Product based on category
            If forceReload = True Then
                ' Full rebuild path. ProductCategoryCheck never passes True, so category checks
                ' always take the lighter refill path.
                SetProductTable(False, Nothing, Nothing, True, False)
            Else
                SetProductTableContent(Nothing, Nothing, True)
            End If

        Catch ex As Exception
            ' forceReload is concatenated into the message as True or False, so the log shows
            ' which path failed.
            ErrorListMgnt.AddError("AddressBookDlg- setting Product category operation failed: " & forceReload & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Handles a change in the checked product categories in three ordered steps. It first refills
    ''' the grid for the new categories, then reapplies the saved sort to the refilled grid, and
    ''' finally shows the checked count in the column header.
    ''' </summary>
    Private Sub ProductCategoryCheck()

        Try

            ' The busy message comes from a localized label looked up by class name and index.
            BusyMgnt.Busy(LanguageMgnt.GetClassLabel("AddressBook", 9, Nothing, False), False, False)

            SetProductCategory()

            ' Runs after the refill so the saved sort settings apply to the new rows.
            GridViewMgnt.ReadSortConfDGV(DataGridProduct, Nothing, False)

            ' Keeps the header text before the first " : " and appends the current count of
            ' checked items. For example, "Name : 2" with three items checked becomes "Name : 3".
            ' A header without " : " keeps its whole text and gains the suffix.
            ListCategoryProduct.Columns(0).Text = Split(ListCategoryProduct.Columns(0).Text, " : ")(0) & " : " & ListCategoryProduct.CheckedItems.Count

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- checking Product categories operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally

            BusyMgnt.NotBusy(False, False)

        End Try

    End Sub

    ''' <summary>
    ''' Enforces a minimum width of 100 on the category column and stores the width in preferences.
    ''' Width changes made while the form is loading are ignored, so layout during load does not
    ''' overwrite saved preferences.
    ''' </summary>
    Private Sub ListCategoryProduct_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles ListCategoryProduct.ColumnWidthChanged

        Try

            If PreferencesMgnt.FormIsLoading Then Exit Sub

            ' Assigning Width here can raise this event again. On that pass the width is already
            ' 100, so only the save runs.
            If ListCategoryProduct.Columns(0).Width < 100 Then ListCategoryProduct.Columns(0).Width = 100

            PreferencesMgnt.SetPreferencesSize(ListCategoryProduct, "Category")

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- recording Product & Service category column width operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Each checked or unchecked category triggers a refill of the product grid.
    ''' </summary>
    Private Sub ListCategoryProduct_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListCategoryProduct.ItemChecked

        Try

            ' Suppressed while the database is loading, so checks set during loading do not refill
            ' the grid once per item.
            If LOADING_DATABASE = True Then Exit Sub

            ProductCategoryCheck()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- checking Product category operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Hover moves keyboard focus to the category list, using the same conditions as the other
    ''' hover handlers.
    ''' </summary>
    Private Sub ListCategoryProduct_MouseHover(sender As Object, e As EventArgs) Handles ListCategoryProduct.MouseHover

        Try

            If Not ListCategoryProduct.Focused And ListCategoryProduct.CanFocus Then ListCategoryProduct.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- product category focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ListCategoryProduct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCategoryProduct.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Shows a product found by a search. If the id is listed in the grid, its row is selected and
    ''' scrolled into view, and the HTML is left to the selection handling. If the id is not in the
    ''' grid, the HTML is rendered directly. An empty id or a grid with no columns returns False
    ''' without doing anything.
    ''' </summary>
    Private Function DisplayHtmlProductFromSearch(theId As String, Optional displayPrivate As Boolean = True) As Boolean

        Dim success As Boolean = False

        Try

            If Len(theId) > 0 And DataGridProduct.Columns.Count > 0 Then

                ' Searches the "id" column for the given id. A negative index means no row matched
                ' and leads to the direct rendering branch.
                Dim theRowIndex As Integer = GridViewMgnt.SearchRowFromColumn(theId, DataGridProduct.Columns.Item("id").Index, DataGridProduct, True, True, True, -1)

                If theRowIndex >= 0 Then

                    ' Selecting the row raises the grid's SelectionChanged event. That handler
                    ' renders the HTML, so this branch does not call DisplayHtmlProduct itself.
                    DataGridProduct.Rows.Item(theRowIndex).Selected = True

                    ' Scrolls only when the row is off screen, so a visible row does not make the
                    ' grid jump.
                    If Not DataGridProduct.Rows.Item(theRowIndex).Displayed Then DataGridProduct.FirstDisplayedScrollingRowIndex = theRowIndex

                    success = True

                Else

                    ' XslFile is left at its default, and displayPrivate is forwarded unchanged.
                    success = DisplayHtmlProduct(theId, , displayPrivate)

                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying searched Product operation failed: " & theId & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

        Return success

    End Function
    ''' <summary>
    ''' Renders one product into BrowserProduct from the HTML that TheAddressBook builds from the
    ''' product's XML. When no content comes back, the browser view is closed and the id is logged.
    ''' The function returns True only when content was assigned.
    ''' </summary>
    Private Function DisplayHtmlProduct(theId As String, Optional XslFile As String = Nothing, Optional displayPrivate As Boolean = True) As Boolean

        Dim success As Boolean = False

        Try

            ' With DONT_SHOW_PRODUCT set, the function leaves before doing anything and returns
            ' False.
            If DONT_SHOW_PRODUCT Then Exit Function

            Dim theHtmlContent As String = TheAddressBook.GetHtmlFromXmlProduct(theId, XslFile, displayPrivate)

            ' In Visual Basic, comparing a String to Nothing treats Nothing as an empty string.
            ' Both Nothing and "" therefore take the close-and-log branch.
            If theHtmlContent <> Nothing Then

                BrowserProduct.DocumentText = theHtmlContent

                success = True

            Else

                ' close the html display
                CloseBrowserView(BrowserProduct, False)

                LogIt("Unable to build Html content from Xml Product data: " & theId, False)

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying selected Product row operation failed: " & CurrentProduct & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

        Return success

    End Function
    ''' <summary>
    ''' Syncs CurrentProduct with the first selected grid row and renders that product. When
    ''' rendering fails, the grid selection is cleared, so the grid and the browser do not disagree.
    ''' Returns True only after a successful render.
    ''' </summary>
    Private Function ProductSelectionChanged() As Boolean

        Dim success As Boolean = False

        Try

            If Not TheAddressBook.theProducts Is Nothing Then

                ' With no selected row, CurrentProduct keeps its previous value. That previous id
                ' is then rendered again, as long as the grid has rows.
                If DataGridProduct.SelectedRows.Count > 0 Then CurrentProduct = DataGridProduct.SelectedRows.Item(0).Cells.Item("id").Value.ToString

                If DataGridProduct.RowCount > 0 Then

                    ' The checked state of the hide-private option is passed as the displayPrivate
                    ' argument of DisplayHtmlProduct.
                    If Not DisplayHtmlProduct(CurrentProduct, , ToolProductOptionHidePrivate.Checked) Then

                        ' unselect all selected rows
                        GridViewMgnt.UnselectedRowsToFalse(DataGridProduct, False)

                    Else

                        success = True

                    End If

                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- selecting Product Grid operation failed: " & CurrentProduct & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

        Return success

    End Function
    Private Sub DataGridProduct_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridProduct.CellContentClick

    End Sub

    ''' <summary>
    ''' Handles a double-click on a real data row. It updates CurrentProduct and hands the row to
    ''' ChangeRowProduct with False.
    ''' </summary>
    Private Sub DataGridProduct_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridProduct.CellMouseDoubleClick

        Try

            ' A RowIndex of -1 is the column header row, so header double-clicks and an empty grid
            ' stop here.
            If DataGridProduct.Rows.Count <= 0 Or e.RowIndex < 0 Or e.RowIndex < 0 Then Exit Sub

            ' check that the double click is not performed on the new row
            If Not DataGridProduct.Rows(e.RowIndex).IsNewRow Then

                ' display up to date values in the Html display part
                CurrentProduct = DataGridProduct.Rows(e.RowIndex).Cells.Item("id").Value.ToString

                ChangeRowProduct(DataGridProduct.Rows(e.RowIndex), False)

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- double-clicking Product Cell content operation failed: " & e.RowIndex & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the clicked column as the saved sort configuration, then scrolls the first selected
    ''' row back into view if it is no longer displayed after the header click.
    ''' </summary>
    Private Sub DataGridProduct_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridProduct.ColumnHeaderMouseClick

        Try

            GridViewMgnt.SaveSortConfDGV(DataGridProduct, e.ColumnIndex, Nothing)

            If DataGridProduct.SelectedRows.Count > 0 Then
                If Not DataGridProduct.SelectedRows.Item(0).Displayed Then DataGridProduct.FirstDisplayedScrollingRowIndex = DataGridProduct.SelectedRows.Item(0).Index
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- clicking header product grid operation failed: " & e.RowIndex & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Handling DataError at all replaces the grid's default error dialog. The details go to
    ''' GridViewMgnt.DataErrorDGV.
    ''' </summary>
    Private Sub DataGridProduct_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridProduct.DataError

        Try

            GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- product table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Key releases in the grid are passed to DGVkeyUpSearch together with the grid.
    ''' </summary>
    Private Sub DataGridProduct_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridProduct.KeyUp

        Try

            GridViewMgnt.DGVkeyUpSearch(DataGridProduct, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- product grid key up operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub DataGridProduct_MouseHover(sender As Object, e As EventArgs) Handles DataGridProduct.MouseHover

        Try

            If Not DataGridProduct.Focused And DataGridProduct.CanFocus Then DataGridProduct.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- product grid focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the count label current and sorts the grid again each time rows are added. A grid
    ''' filled one row at a time is therefore re-sorted once per row.
    ''' </summary>
    Private Sub DataGridProduct_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridProduct.RowsAdded

        Try

            ' When the grid allows new rows, RowCount includes the new-row placeholder.
            ToolProductCount.Text = DataGridProduct.RowCount.ToString

            ' Sorts on every added row, in the direction the column had before.
            If DataGridProduct.Rows IsNot Nothing And DataGridProduct.SortedColumn IsNot Nothing Then
                ' Reuses the current sort direction. A SortOrder of None maps to Ascending.
                DataGridProduct.Sort(DataGridProduct.SortedColumn, If(DataGridProduct.SortOrder = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending))
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- adding product row operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the count label in step when rows are deleted. No re-sort is needed here.
    ''' </summary>
    Private Sub DataGridProduct_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridProduct.RowsRemoved

        Try

            ToolProductCount.Text = DataGridProduct.RowCount.ToString

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- removing product row operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Every selection change goes through ProductSelectionChanged. This includes selections made
    ''' in code, such as the one in DisplayHtmlProductFromSearch.
    ''' </summary>
    Private Sub DataGridProduct_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridProduct.SelectionChanged

        Try

            ProductSelectionChanged()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- selecting Product table's row operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Focuses the contact browser on hover only while the lower panel of the contact data
    ''' container is shown. AndAlso skips the focus checks entirely when that panel is collapsed.
    ''' </summary>
    Private Sub SplitContainerContact_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerContact.MouseHover

        Try

            If Not SplitContainerContactData.Panel2Collapsed AndAlso (Not BrowserContact.Focused And BrowserContact.CanFocus) Then BrowserContact.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- mouse over contact splitter operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same rule for the company browser, checked against the company data container.
    ''' </summary>
    Private Sub SplitContainerCompany_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerCompany.MouseHover

        Try

            If Not SplitContainerCompanyData.Panel2Collapsed AndAlso (Not BrowserCompany.Focused And BrowserCompany.CanFocus) Then BrowserCompany.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- mouse over company splitter operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same rule for the invoice browser, checked against the invoice data container.
    ''' </summary>
    Private Sub SplitContainerInvoice_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerInvoice.MouseHover

        Try

            If Not SplitContainerInvoiceData.Panel2Collapsed AndAlso (Not BrowserInvoice.Focused And BrowserInvoice.CanFocus) Then BrowserInvoice.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- mouse over invoice splitter operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same rule for the product browser, checked against the product data container.
    ''' </summary>
    Private Sub SplitContainerProduct_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerProduct.MouseHover

        Try

            If Not SplitContainerProductData.Panel2Collapsed AndAlso (Not BrowserProduct.Focused And BrowserProduct.CanFocus) Then BrowserProduct.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- mouse over product splitter operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

#End Region


#Region "SplitControl Container Tasks"

    'Set Contact, Company, Invoice and Product Split Panels

    Private Sub SplitVertical_SplitterMoved(sender As Object, e As SplitterEventArgs) _
   Handles SplitContainerCompany.SplitterMoved, SplitContainerInvoice.SplitterMoved,
           SplitContainerContact.SplitterMoved, SplitContainerProduct.SplitterMoved,
           SplitContainerContactTable.SplitterMoved, SplitContainerCompanyTable.SplitterMoved,
           SplitContainerInvoiceTable.SplitterMoved, SplitContainerProductTable.SplitterMoved,
           SplitContainerProspect.SplitterMoved, SplitContainerProspectTable.SplitterMoved

    End Sub

    ''' <summary>
    ''' Shared paint handler for ten split containers. It forces the splitter to 9 pixels wide and,
    ''' when the global "Splitter" preference returns True, draws the SplitVertical image on the
    ''' splitter bar.
    ''' </summary>
    Private Sub SplitVertical_Paint(sender As Object, e As PaintEventArgs) _
            Handles SplitContainerCompany.Paint, SplitContainerInvoice.Paint,
           SplitContainerContact.Paint, SplitContainerProduct.Paint,
           SplitContainerContactTable.Paint, SplitContainerCompanyTable.Paint,
           SplitContainerInvoiceTable.Paint, SplitContainerProductTable.Paint,
           SplitContainerProspect.Paint, SplitContainerProspectTable.Paint

        Try

            Dim sc As SplitContainer = CType(sender, SplitContainer)

            ' The width is assigned only when it differs from 9, so a repaint does not set the
            ' property again each time.
            If sc.SplitterWidth <> 9 Then sc.SplitterWidth = 9

            If PreferencesMgnt.GetPreferences("Splitter", True, "Global") = True Then

                ' load splitter image
                Using img As Image = My.Resources.SplitVertical

                ' Calculate the location of the image
                Dim loc As New Point(sc.SplitterRectangle.Location.X, CInt(sc.SplitterRectangle.Location.Y + (sc.SplitterRectangle.Height - img.Height) / 2))
                Dim rect As Rectangle = New Rectangle() With {.Location = loc, .Size = img.Size}

                ' Draw the image on the splitter
                e.Graphics.DrawImage(img, rect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel)
                End Using

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- painting vertical splitter content operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub SplitVertical_Resize(sender As Object, e As EventArgs) _
   Handles SplitContainerCompany.Resize, SplitContainerInvoice.Resize, SplitContainerContact.Resize, SplitContainerProduct.Resize, SplitContainerContactTable.Resize, SplitContainerCompanyTable.Resize, SplitContainerInvoiceTable.Resize, SplitContainerProductTable.Resize, SplitContainerProspect.Resize, SplitContainerProspectTable.Resize


    End Sub

    ''' <summary>
    ''' Same hover rule as the split-container handlers above, raised by the contact data container
    ''' itself.
    ''' </summary>
    Private Sub SplitContainerContactData_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerContactData.MouseHover

        Try

            If Not SplitContainerContactData.Panel2Collapsed AndAlso (Not BrowserContact.Focused And BrowserContact.CanFocus) Then BrowserContact.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- mouse over contact data splitter operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Hover on the company data container focuses the company browser while its lower panel is
    ''' shown.
    ''' </summary>
    Private Sub SplitContainerCompanyData_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerCompanyData.MouseHover

        Try

            If Not SplitContainerCompanyData.Panel2Collapsed AndAlso (Not BrowserCompany.Focused And BrowserCompany.CanFocus) Then BrowserCompany.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- mouse over company data splitter operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Hover on the invoice data container focuses the invoice browser while its lower panel is
    ''' shown.
    ''' </summary>
    Private Sub SplitContainerInvoiceData_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerInvoiceData.MouseHover

        Try

            If Not SplitContainerInvoiceData.Panel2Collapsed AndAlso (Not BrowserInvoice.Focused And BrowserInvoice.CanFocus) Then BrowserInvoice.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- mouse over invoice data splitter operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Hover on the product data container focuses the product browser while its lower panel is
    ''' shown.
    ''' </summary>
    Private Sub SplitContainerProductData_MouseHover(sender As Object, e As EventArgs) Handles SplitContainerProductData.MouseHover

        Try

            If Not SplitContainerProductData.Panel2Collapsed AndAlso (Not BrowserProduct.Focused And BrowserProduct.CanFocus) Then BrowserProduct.Focus()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- mouse over product data splitter operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub SplitHorizontal_SplitterMoved(sender As Object, e As SplitterEventArgs) _
            Handles SplitContainerContactData.SplitterMoved _
                , SplitContainerCompanyData.SplitterMoved, SplitContainerInvoiceData.SplitterMoved, SplitContainerProductData.SplitterMoved, SplitContainerCompanyMetric.SplitterMoved, SplitContainerInvoiceMetric.SplitterMoved, SplitContainerContactMetric.SplitterMoved, SplitContainerProspectMetric.SplitterMoved, SplitContainerProductMetric.SplitterMoved


    End Sub

#End Region


End Class
