' Manages the invoice dialog's product/service grid and its special tax section. Toolbar handlers
' duplicate, delete, clear, export and import rows, pick categories, and save the grid as default
' preferences. Grid events keep the row count label and the toolbar state up to date.
' UpdateSpecialTax computes up to three special taxes from the list total minus the no-tax
' discount, optionally compounding them. The checkbox, key-press and text handlers call it
' whenever a rate or option changes. Handlers catch their exceptions and report them through
' ErrorListMgnt, so failures do not escape the form.
Imports System.IO
Imports Thought.vCards
Imports LibraryGlobal
Imports LibraryGlobal.GlobalCustomer
Imports LibraryGlobal.device
Imports LibraryGlobal.ClassCategoryMgnt
Imports LibraryGlobal.VbGUImgnt

Partial Public Class InvoiceDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies only the first selected row; with no selection nothing happens. The clone is added
    ''' through AddRowDGV, and a negative index means the add failed, so the selection is left as it
    ''' was.
    ''' </summary>
    Private Sub ToolProductServiceDuplicate_Click(sender As Object, e As EventArgs) Handles ToolProductServiceDuplicate.Click
        Try
            ' Add a new row in the grid Product & Services and copy Selected Row Datas
            If DataGridProductService.SelectedRows.Count <= 0 Then
                Exit Sub
            End If
            Dim IndexNewRow As Integer = GridViewMgnt.AddRowDGV(DataGridProductService, GridViewMgnt.CloneRow(DataGridProductService.SelectedRows(0)), True)
            If IndexNewRow >= 0 Then
                ' Selection moves to the new copy before DisplayRowProductService opens in modify
                ' mode, so the edit dialog opens on the duplicate rather than on the original row.
                GridViewMgnt.UnselectedRowsToFalse(DataGridProductService, False)
                DataGridProductService.Rows(IndexNewRow).Selected = True
                DisplayRowProductService(VbGUImgnt.displayDialogType.modify)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- duplicating product-service operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shares DeleteProductServiceRows with the UserDeletingRow handler, so the toolbar button and
    ''' the Delete key remove rows the same way.
    ''' </summary>
    Private Sub ToolProductServiceDelete_Click(sender As Object, e As EventArgs) Handles ToolProductServiceDelete.Click
        Try
            ' Delete Row Question
            DeleteProductServiceRows()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- deleting product-service operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub ToolProductServiceClear_Click(sender As Object, e As EventArgs) Handles ToolProductServiceClear.Click
        Try
            ' Clear All Row Question
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure)) Then
                ' Clearing the rows raises RowsRemoved, which refreshes the count label.
                ' EnableToolBarProductService then updates the toolbar for the now-empty grid.
                DataGridProductService.Rows.Clear()
                EnableToolBarProductService()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- clearing Product/Service list operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub ToolProductServiceExport_Click(sender As Object, e As EventArgs) Handles ToolProductServiceExport.Click
        Try
            ' Delegates the whole CSV export to GridViewMgnt. Any exception it raises is logged
            ' here instead of propagating.
            GridViewMgnt.ExportGridToCSV(DataGridProductService, "ProductServiceExport", False, False)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- exporting Product/Service operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub ToolProductServiceImport_Click(sender As Object, e As EventArgs) Handles ToolProductServiceImport.Click
        Try
            ' Imports with ";" as the field separator, so files written with another separator
            ' will not split into columns as expected.
            GridViewMgnt.ImportGridFromCSV(DataGridProductService, "ProductServiceImport", False, ";", False, True, False, True)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- importing Product/Service operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' The list is declared outside the Try so that the Finally block can clear it even when
    ''' loading categories or showing the manager throws.
    ''' </summary>
    Private Sub ToolProductServiceCategory_Click(sender As Object, e As EventArgs) Handles ToolProductServiceCategory.Click
        Dim CategoryList As List(Of String) = Nothing
        Dim CategMgnt As ClassCategoryMgnt.ClassCategory = Nothing

        Try
            CategoryList = New List(Of String)
            ' GetCategoryList fills the list passed in. The manager is then opened with this list
            ' and the "Service" category type.
            GetCategoryList(CategoryList)

            CategMgnt = New ClassCategoryMgnt.ClassCategory(logActivity, "Service")
            ' The selection is stored only when DisplaySelected returns True. It is saved under
            ' option "Category" in section "Invoice_Product", or an error is logged if no
            ' preferences object exists.
            If CategMgnt.DisplaySelected(CategoryList) Then
                ' Category Selection validated
                If Not PreferencesMgnt.theAppPrefs Is Nothing Then
                    PreferencesMgnt.theAppPrefs.SetOption("Category", CategMgnt.CategorySelected, "Invoice_Product", False)
                Else
                    ErrorListMgnt.AddError("InvoiceDlg- unable to save Category list. Preferences object is null.", True, False, True, True)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- openning Product/Service category manager operation failed.|" & ex.Message, False, False, True, True)
        Finally
            If Not CategoryList Is Nothing Then
                CategoryList.Clear()
            End If
            CategoryList = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current grid rows into a Collection and stores it as the "Products" preference
    ''' under this form's name. Every exit path, including the Catch, restores the cursor with
    ''' NotBusy so the form is never left busy.
    ''' </summary>
    Private Sub ToolProductServiceSetDefault_Click(sender As Object, e As EventArgs) Handles ToolProductServiceSetDefault.Click
        Try
            Dim RowData As Collection

            ' Displaying Busy cursor
            BusyMgnt.Busy(StatusInfoLabel, "Preferences...")

            ' Copying actual Grid Datas to a Collection
            RowData = New Collection
            ' An empty grid skips the copy, so an empty Collection is saved and the stored default
            ' list is cleared rather than left unchanged.
            If DataGridProductService.RowCount > 0 Then
                If Not GridViewMgnt.DGVtoCollection(RowData, DataGridProductService) Then
                    ErrorListMgnt.AddError("InvoiceDlg- building list of default Product & Service values operation failed.", True, False, True, True)
                    BusyMgnt.NotBusy(StatusInfoLabel, "")
                    Exit Sub
                End If
            End If

            ' Updating in preference file
            If Not PreferencesMgnt.SetPreferencesCollList("Products", RowData, Me.Name) Then
                ErrorListMgnt.AddError("InvoiceDlg- recording default Product & Service values operation failed.", True, False, True, True)
                BusyMgnt.NotBusy(StatusInfoLabel, "")
                Exit Sub
            End If

            ' Displaying not busy cursor
            BusyMgnt.NotBusy(StatusInfoLabel, "Ok!")
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- setting default Product & Service operation failed.|" & ex.Message, True, False, True, True)
            BusyMgnt.NotBusy(StatusInfoLabel, "")
        End Try
    End Sub

    Private Sub DataGridProductService_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridProductService.CellContentClick
    End Sub

    ''' <summary>
    ''' Hands grid data errors, such as text typed into a numeric column, to
    ''' GridViewMgnt.DataErrorDGV so the grid does not raise its default error dialog.
    ''' </summary>
    Private Sub DataGridProductService_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridProductService.DataError
        Try
            ' DataGridview don't allow to enter incoherent datas
            GridViewMgnt.DataErrorDGV(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- colleague table operation failed.|" & ex.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub DataGridProductService_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridProductService.MouseDoubleClick
        Try
            ' DisplayRowProductService is called only when a row is selected. A double click on an
            ' empty area or a header therefore does nothing.
            If DataGridProductService.SelectedRows.Count > 0 Then
                DisplayRowProductService(VbGUImgnt.displayDialogType.modify)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- product/service double click row operation failed.|" & ex.Message, False, False, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' RowsAdded and RowsRemoved both rewrite the same label, so the count stays right after a
    ''' duplicate, import, clear or delete.
    ''' </summary>
    Private Sub DataGridProductService_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridProductService.RowsAdded
        Try
            ' Display Products Count
            ToolProductCount.Text = DataGridProductService.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- adding product row operation failed.|" & ex.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub DataGridProductService_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridProductService.RowsRemoved
        Try
            ' Display Products Count
            ToolProductCount.Text = DataGridProductService.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- removing product row operation failed.|" & ex.Message, False, False, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the toolbar after a row deletion so that buttons needing a selection match the
    ''' remaining rows.
    ''' </summary>
    Private Sub DataGridProductService_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridProductService.UserDeletedRow
        Try
            ' Enabling toolbar
            EnableToolBarProductService()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- deleting product roaw operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub DataGridProductService_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridProductService.UserDeletingRow
        Try
            ' Delete row(s); they are removed there, so the grid's own deletion is cancelled
            e.Cancel = True
            ' Cancel is set before the call, so even if DeleteProductServiceRows throws, the grid
            ' does not remove the row on its own.
            DeleteProductServiceRows()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- deleting grid Product/Service operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' The base is TextTotalList minus TextDiscountNoTaxResult; either value counts as 0 when not
    ''' numeric. Each checked tax is base * rate / 100, and TextSpecialTaxAmount shows the sum.
    ''' Example: total 1000, no discount, tax1 5%, tax2 10%. Without "over" this gives 50 + 100 =
    ''' 150. With "over" checked, the base becomes 1050 after tax1, tax2 is 105, and the sum is 155.
    ''' </summary>
    Public Sub UpdateSpecialTax()
        Try
            Dim SpecialTaxP As Decimal
            SpecialTaxP = 0
            Dim SpecialTax As Decimal
            SpecialTax = 0
            Dim SpecialTaxOnFirst As Decimal
            SpecialTaxOnFirst = 0

            ' Special Tax Over Tax Verification
            If CheckSpecialTax1.Checked And CheckSpecialTax2.Checked Or
               CheckSpecialTax1.Checked And CheckSpecialTax3.Checked Or
               CheckSpecialTax2.Checked And CheckSpecialTax3.Checked Then
                ' In VB, And binds tighter than Or, so the "tax over tax" option appears only when
                ' at least two of the three taxes are checked.
                CheckSpecialTaxOver.Visible = True
            Else
                CheckSpecialTaxOver.Visible = False
            End If

            ' Total List Value
            If IsNumeric(TextTotalList.Text) Then
                SpecialTax = CDec(TextTotalList.Text)
            End If

            ' Discount No Tax Result Value
            If IsNumeric(TextDiscountNoTaxResult.Text) Then
                SpecialTax = SpecialTax - CDec(TextDiscountNoTaxResult.Text)
            End If

            ' Special Tax 1
            If CheckSpecialTax1.Checked Then
                ' No tax is computed when the base is zero or negative, for example when the
                ' discount equals or exceeds the total. The amount is then shown as 0.
                If IsNumeric(TextSpecialTax1.Text) And SpecialTax > 0 Then
                    Dim SpecialTaxRate As Decimal = CDec(TextSpecialTax1.Text)
                    SpecialTaxP = SpecialTax * SpecialTaxRate / 100
                    SpecialTaxOnFirst += SpecialTaxP
                End If
                TextSpecialTaxAmount1.Text = FormatCurrency(SpecialTaxP)
                ' Compounding needs both Checked and Visible, so a checked-but-hidden option (only
                ' one tax active) has no effect.
                If CheckSpecialTaxOver.Checked And CheckSpecialTaxOver.Visible Then
                    SpecialTax += SpecialTaxP
                End If
            Else
                TextSpecialTaxAmount1.Text = FormatCurrency(0)
            End If

            ' Special Tax 2
            If CheckSpecialTax2.Checked Then
                ' Reset so that an unchecked or non-numeric rate does not show the previous tax's
                ' amount. Tax 1 instead relies on the variable's initial 0.
                SpecialTaxP = 0
                If IsNumeric(TextSpecialTax2.Text) And SpecialTax > 0 Then
                    Dim SpecialTaxRate As Decimal = CDec(TextSpecialTax2.Text)
                    SpecialTaxP = SpecialTax * SpecialTaxRate / 100
                    SpecialTaxOnFirst += SpecialTaxP
                End If
                TextSpecialTaxAmount2.Text = FormatCurrency(SpecialTaxP)
                If CheckSpecialTaxOver.Checked And CheckSpecialTaxOver.Visible Then
                    SpecialTax += SpecialTaxP
                End If
            Else
                TextSpecialTaxAmount2.Text = FormatCurrency(0)
            End If

            ' Tax 3 is computed last, so its amount is never added back to the base, even with the
            ' compounding option on.
            If CheckSpecialTax3.Checked Then
                SpecialTaxP = 0
                If IsNumeric(TextSpecialTax3.Text) And SpecialTax > 0 Then
                    Dim SpecialTaxRate As Decimal = CDec(TextSpecialTax3.Text)
                    SpecialTaxP = SpecialTax * SpecialTaxRate / 100
                    SpecialTaxOnFirst += SpecialTaxP
                End If
                TextSpecialTaxAmount3.Text = FormatCurrency(SpecialTaxP)
            Else
                TextSpecialTaxAmount3.Text = FormatCurrency(0)
            End If

            ' The displayed total is the sum of the individual amounts, not the compounded base.
            TextSpecialTaxAmount.Text = FormatCurrency(SpecialTaxOnFirst)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- calculating from Tax values operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Any key that IsDecimalTextBoxKeyPress rejects is swallowed by setting Handled, so only
    ''' decimal input reaches the three rate boxes.
    ''' </summary>
    Private Sub SpecialTaxCkeckDecimal(sender As Object, e As KeyPressEventArgs) Handles TextSpecialTax1.KeyPress, TextSpecialTax2.KeyPress, TextSpecialTax3.KeyPress
        Try
            If Not VbGUImgnt.IsDecimalTextBoxKeyPress(sender, e) Then
                e.Handled = True
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- check text special tax digital operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Every edit of a rate recomputes all three taxes, because with compounding a change to tax 1
    ''' also changes taxes 2 and 3.
    ''' </summary>
    Private Sub GlobalSpecialTax(sender As Object, e As EventArgs) Handles TextSpecialTax1.TextChanged, TextSpecialTax2.TextChanged, TextSpecialTax3.TextChanged
        Try
            UpdateSpecialTax()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- updating from Tax values operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub CheckSpecialTax1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSpecialTax1.CheckedChanged
        Try
            ' The rate box and its label follow the checkbox. A non-numeric rate is reset to "0"
            ' so that CDec cannot fail, then shown with two decimals.
            TextSpecialTaxLabel1.Enabled = CheckSpecialTax1.Checked
            TextSpecialTax1.Enabled = CheckSpecialTax1.Checked
            If Not IsNumeric(TextSpecialTax1.Text) Then
                TextSpecialTax1.Text = "0"
            End If
            TextSpecialTax1.Text = FormatNumber(CDec(TextSpecialTax1.Text), 2)
            ' Called explicitly because assigning the same text does not raise TextChanged.
            ' Unchecking the box with an unchanged rate must still zero its amount and update the
            ' visibility of the "over" option.
            UpdateSpecialTax()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Special Tax 1 checking operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub CheckSpecialTax2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSpecialTax2.CheckedChanged
        Try
            ' Same enable, normalize and recompute steps as tax 1, applied to tax 2's controls.
            TextSpecialTaxLabel2.Enabled = CheckSpecialTax2.Checked
            TextSpecialTax2.Enabled = CheckSpecialTax2.Checked
            If Not IsNumeric(TextSpecialTax2.Text) Then
                TextSpecialTax2.Text = "0"
            End If
            TextSpecialTax2.Text = FormatNumber(CDec(TextSpecialTax2.Text), 2)
            UpdateSpecialTax()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Special Tax 2 checking operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub CheckSpecialTax3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSpecialTax3.CheckedChanged
        Try
            ' Same enable, normalize and recompute steps as tax 1, applied to tax 3's controls.
            TextSpecialTaxLabel3.Enabled = CheckSpecialTax3.Checked
            TextSpecialTax3.Enabled = CheckSpecialTax3.Checked
            If Not IsNumeric(TextSpecialTax3.Text) Then
                TextSpecialTax3.Text = "0"
            End If
            TextSpecialTax3.Text = FormatNumber(CDec(TextSpecialTax3.Text), 2)
            UpdateSpecialTax()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Special Tax 3 checking operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub CheckSpecialTaxOver_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSpecialTaxOver.CheckedChanged
        Try
            ' Normalizes all three rates before recomputing, since compounding reads every active
            ' rate. A non-numeric entry becomes 0.00.
            If Not IsNumeric(TextSpecialTax1.Text) Then
                TextSpecialTax1.Text = "0"
            End If
            TextSpecialTax1.Text = FormatNumber(CDec(TextSpecialTax1.Text), 2)
            If Not IsNumeric(TextSpecialTax2.Text) Then
                TextSpecialTax2.Text = "0"
            End If
            TextSpecialTax2.Text = FormatNumber(CDec(TextSpecialTax2.Text), 2)
            If Not IsNumeric(TextSpecialTax3.Text) Then
                TextSpecialTax3.Text = "0"
            End If
            TextSpecialTax3.Text = FormatNumber(CDec(TextSpecialTax3.Text), 2)
            UpdateSpecialTax()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Special Tax on Tax checking operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub TextSpecialTaxAmount_TextChanged(sender As Object, e As EventArgs) Handles TextSpecialTaxAmount.TextChanged
        Try
            ' Mirrors the currency-formatted total into TextAmountSpecialTax as a plain decimal.
            ' If the text cannot be converted, the error is logged and the target keeps its old
            ' value.
            TextAmountSpecialTax.Text = CDec(TextSpecialTaxAmount.Text).ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- changing special Tax amount operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub GlobalOtherCkeckDecimal(sender As Object, e As KeyPressEventArgs) Handles TextInsuranceAmount.KeyPress, TextInsurancePercent.KeyPress, _
                                     TextDelivryCostAmount.KeyPress, TextDelivryCostPercent.KeyPress, _
                                     TextOtherCostAmount.KeyPress, TextOtherCostPercent.KeyPress, _
                                     TextDepositAmount.KeyPress, TextDepositPercent.KeyPress
        ' Applies the same decimal-only key filter to the insurance, delivery, other-cost and
        ' deposit amount and percent boxes.
        Try
            If Not VbGUImgnt.IsDecimalTextBoxKeyPress(sender, e) Then
                e.Handled = True
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- check text digital operation failed.|" & ex.Message, True, False, True, True)
        End Try
    End Sub

End Class
