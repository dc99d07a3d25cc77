' Keeps the invoice template layout editor consistent with its checkboxes. Each checkbox handler
' enables or disables the column and/or row text boxes for one invoice field, setting Enabled to
' match the new Checked state. It then passes column boxes to CheckLetter and row boxes to
' CheckNumeric. Header fields and totals own both a column and a row box, the product start and
' end markers own only a row box, and the product table columns own only a column box. Every
' handler catches its own exceptions and logs them through ErrorListMgnt.AddError, so a failure
' never escapes the CheckedChanged event.
Imports LibraryGlobal

Partial Public Class InvoiceTemplate
    Inherits System.Windows.Forms.Form

#Region "template base layout"

    ''' <summary>
    ''' WinForms raises CheckedChanged only when Checked actually changes, whether by a click or by
    ''' code. So if a template load sets a checkbox to the value it already has, this handler does
    ''' not run and the text boxes keep their previous Enabled state.
    ''' </summary>
    Private Sub CheckVAT3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckVAT3.CheckedChanged
        Try
            ' Both Enabled assignments come before the two checks. If CheckLetter or CheckNumeric
            ' throws, the column and row boxes have already been switched together and cannot be
            ' left with one enabled and the other not.
            TextColVAT3.Enabled = CheckVAT3.Checked
            TextRowVAT3.Enabled = CheckVAT3.Checked
            ' The checks run on every toggle, not only when the box is switched on, so they also
            ' see each box right after it has been disabled.
            CheckLetter(TextColVAT3)
            CheckNumeric(TextRowVAT3)
        Catch ex As Exception
            ' The exception is logged and not rethrown, so the checkbox keeps its new state even
            ' when a check fails. The message is the handler's prefix, a '|' separator and
            ' ex.Message, and every handler passes the same four flags and log type.
            ErrorListMgnt.AddError("InvoiceTemplate- setting vat #3 operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the VAT #3 handler: Enabled follows Checked on the column and row boxes,
    ''' then the column box goes to CheckLetter and the row box to CheckNumeric.
    ''' </summary>
    Private Sub CheckVAT2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckVAT2.CheckedChanged
        Try
            TextColVAT2.Enabled = CheckVAT2.Checked
            TextRowVAT2.Enabled = CheckVAT2.Checked
            CheckLetter(TextColVAT2)
            CheckNumeric(TextRowVAT2)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting vat #2 operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' First VAT line, handled exactly like the second and third. Each VAT checkbox drives only its
    ''' own pair of boxes, so the three can be switched independently.
    ''' </summary>
    Private Sub CheckVAT1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckVAT1.CheckedChanged
        Try
            TextColVAT1.Enabled = CheckVAT1.Checked
            TextRowVAT1.Enabled = CheckVAT1.Checked
            CheckLetter(TextColVAT1)
            CheckNumeric(TextRowVAT1)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting vat #2 operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Insurance uses the paired column-and-row layout. Unchecking it disables TextColInsurrance
    ''' and TextRowInsurrance together before either check runs.
    ''' </summary>
    Private Sub CheckInsurrance_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckInsurrance.CheckedChanged
        Try
            TextColInsurrance.Enabled = CheckInsurrance.Checked
            TextRowInsurrance.Enabled = CheckInsurrance.Checked
            CheckLetter(TextColInsurrance)
            CheckNumeric(TextRowInsurrance)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting insurrance operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Delivery cost follows the paired layout. Its boxes are separate from those of
    ''' CheckDelivryTax and CheckDelivry, so toggling one of these fields leaves the other two
    ''' untouched.
    ''' </summary>
    Private Sub CheckDelivryCost_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckDelivryCost.CheckedChanged
        Try
            TextColDelivryCost.Enabled = CheckDelivryCost.Checked
            TextRowDelivryCost.Enabled = CheckDelivryCost.Checked
            CheckLetter(TextColDelivryCost)
            CheckNumeric(TextRowDelivryCost)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Delivry operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Delivery tax owns its own column and row boxes. Enabling it does not change the delivery
    ''' cost or VAT boxes.
    ''' </summary>
    Private Sub CheckDelivryTax_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckDelivryTax.CheckedChanged
        Try
            TextColDelivryTax.Enabled = CheckDelivryTax.Checked
            TextRowDelivryTax.Enabled = CheckDelivryTax.Checked
            CheckLetter(TextColDelivryTax)
            CheckNumeric(TextRowDelivryTax)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Delivry Vat operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Cost uses the same column-then-row order. Keep the column box on CheckLetter and the row box
    ''' on CheckNumeric if this field changes.
    ''' </summary>
    Private Sub CheckCost_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckCost.CheckedChanged
        Try
            TextColCost.Enabled = CheckCost.Checked
            TextRowCost.Enabled = CheckCost.Checked
            CheckLetter(TextColCost)
            CheckNumeric(TextRowCost)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting cost operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deposit follows the paired pattern. When the box is unchecked, both its text boxes are
    ''' disabled before the checks run.
    ''' </summary>
    Private Sub CheckDeposit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckDeposit.CheckedChanged
        Try
            TextColDeposit.Enabled = CheckDeposit.Checked
            TextRowDeposit.Enabled = CheckDeposit.Checked
            CheckLetter(TextColDeposit)
            CheckNumeric(TextRowDeposit)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Deposit operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Product end marker: only a row box exists here, so only CheckNumeric is called and no column
    ''' box is touched.
    ''' </summary>
    Private Sub CheckEndProduct_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckEndProduct.CheckedChanged
        Try
            TextRowProductEnd.Enabled = CheckEndProduct.Checked
            ' CheckNumeric runs after Enabled changes, on both enabling and disabling, just as in
            ' the paired handlers.
            CheckNumeric(TextRowProductEnd)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting end line operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Product start marker, the row-only counterpart of the end marker. The two checkboxes act
    ''' independently, so one can be enabled while the other is off.
    ''' </summary>
    Private Sub CheckStartProduct_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckStartProduct.CheckedChanged
        Try
            TextRowProductStart.Enabled = CheckStartProduct.Checked
            CheckNumeric(TextRowProductStart)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Start line operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The product table column handlers start here. Each touches exactly one column box and calls
    ''' only CheckLetter, because these fields have no row box of their own.
    ''' </summary>
    Private Sub CheckColProductDescription_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckColProductDescription.CheckedChanged
        Try
            TextColProductDescription.Enabled = CheckColProductDescription.Checked
            CheckLetter(TextColProductDescription)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Description column operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Tax column of the product table, a single column box driven by CheckColProductTax.
    ''' </summary>
    Private Sub CheckColProductTax_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckColProductTax.CheckedChanged
        Try
            TextColProductTax.Enabled = CheckColProductTax.Checked
            CheckLetter(TextColProductTax)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting vat column operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Discount column, handled like the other product columns: Enabled follows Checked, then
    ''' CheckLetter runs.
    ''' </summary>
    Private Sub CheckColProductDiscount_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckColProductDiscount.CheckedChanged
        Try
            TextColProductDiscount.Enabled = CheckColProductDiscount.Checked
            CheckLetter(TextColProductDiscount)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Discount column operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Quantity column. No other box changes when this checkbox toggles.
    ''' </summary>
    Private Sub CheckColProductQuantity_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckColProductQuantity.CheckedChanged
        Try
            TextColProductQuantity.Enabled = CheckColProductQuantity.Checked
            CheckLetter(TextColProductQuantity)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Quantity column operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Price column, a single column box.
    ''' </summary>
    Private Sub CheckColProductPrice_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckColProductPrice.CheckedChanged
        Try
            TextColProductPrice.Enabled = CheckColProductPrice.Checked
            CheckLetter(TextColProductPrice)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Price column operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Designation column, kept separate from the description and code columns.
    ''' </summary>
    Private Sub CheckColProductDesignation_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckColProductDesignation.CheckedChanged
        Try
            TextColProductDesignation.Enabled = CheckColProductDesignation.Checked
            CheckLetter(TextColProductDesignation)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Designation column operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Code column, same pattern as the other product columns.
    ''' </summary>
    Private Sub CheckColProductCode_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckColProductCode.CheckedChanged
        Try
            TextColProductCode.Enabled = CheckColProductCode.Checked
            CheckLetter(TextColProductCode)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Code column operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reference column of the product table. It is distinct from the invoice-level reference field
    ''' handled by CheckReference below.
    ''' </summary>
    Private Sub CheckColProductRef_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckColProductRef.CheckedChanged
        Try
            TextColProductRef.Enabled = CheckColProductRef.Checked
            CheckLetter(TextColProductRef)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Reference column operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Invoice-level delivery field with both a column and a row box. It is distinct from the
    ''' delivery cost and delivery tax totals above.
    ''' </summary>
    Private Sub CheckDelivry_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckDelivry.CheckedChanged
        Try
            TextColDelivry.Enabled = CheckDelivry.Checked
            TextRowDelivry.Enabled = CheckDelivry.Checked
            CheckLetter(TextColDelivry)
            CheckNumeric(TextRowDelivry)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Delivry value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Recipient field, paired column and row boxes. A failure is logged under its own handler's
    ''' prefix.
    ''' </summary>
    Private Sub CheckRecipient_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckRecipient.CheckedChanged
        Try
            TextColRecipient.Enabled = CheckRecipient.Checked
            TextRowRecipient.Enabled = CheckRecipient.Checked
            CheckLetter(TextColRecipient)
            CheckNumeric(TextRowRecipient)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Delivry value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shipper field, paired layout. Both boxes switch before the checks.
    ''' </summary>
    Private Sub CheckShipper_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckShipper.CheckedChanged
        Try
            TextColShipper.Enabled = CheckShipper.Checked
            TextRowShipper.Enabled = CheckShipper.Checked
            CheckLetter(TextColShipper)
            CheckNumeric(TextRowShipper)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Shipper value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Invoice reference field with its own column and row boxes, separate from the product
    ''' Reference column.
    ''' </summary>
    Private Sub CheckReference_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckReference.CheckedChanged
        Try
            TextColReference.Enabled = CheckReference.Checked
            TextRowReference.Enabled = CheckReference.Checked
            CheckLetter(TextColReference)
            CheckNumeric(TextRowReference)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Reference value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Invoice number field, paired layout, the same column-then-row check order.
    ''' </summary>
    Private Sub CheckNumber_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckNumber.CheckedChanged
        Try
            TextColNumber.Enabled = CheckNumber.Checked
            TextRowNumber.Enabled = CheckNumber.Checked
            CheckLetter(TextColNumber)
            CheckNumeric(TextRowNumber)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Number value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Title field. Enabled follows Checked on both boxes.
    ''' </summary>
    Private Sub CheckTitle_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckTitle.CheckedChanged
        Try
            TextColTitle.Enabled = CheckTitle.Checked
            TextRowTitle.Enabled = CheckTitle.Checked
            CheckLetter(TextColTitle)
            CheckNumeric(TextRowTitle)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Title value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Type field, paired column and row boxes.
    ''' </summary>
    Private Sub CheckType_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckType.CheckedChanged
        Try
            TextColType.Enabled = CheckType.Checked
            TextRowType.Enabled = CheckType.Checked
            CheckLetter(TextColType)
            CheckNumeric(TextRowType)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Type value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Notes field, paired layout. The checks run even when the field is being switched off.
    ''' </summary>
    Private Sub CheckNotes_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckNotes.CheckedChanged
        Try
            TextColNotes.Enabled = CheckNotes.Checked
            TextRowNotes.Enabled = CheckNotes.Checked
            CheckLetter(TextColNotes)
            CheckNumeric(TextRowNotes)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Notes value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Date field, the last paired handler. Any new field added to this region should follow the
    ''' same sequence: set Enabled on both boxes, call CheckLetter on the column box, call
    ''' CheckNumeric on the row box, and log failures through AddError.
    ''' </summary>
    Private Sub CheckDate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckDate.CheckedChanged
        Try
            TextColDate.Enabled = CheckDate.Checked
            TextRowDate.Enabled = CheckDate.Checked
            CheckLetter(TextColDate)
            CheckNumeric(TextRowDate)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- setting Date value operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

End Class
