' Invoice dialog logic: it totals the product/service grid, applies a global discount, fills the
' category list, saves default choices, builds an invoice ID and handles load, close and
' activation housekeeping. The totals form a chain of TextChanged events: CalcProductServiceSum
' writes TextTotalList, which fires GlobalSummary and then GlobalDiscount, and that writes
' TextTotal, which fires TextTotal_TextChanged and GlobalDiscountTotal. Preferences are stored
' under the form name, and Load restores the size that FormClosing saves. Each handler catches its
' own exceptions and records them with ErrorListMgnt instead of letting them escape. BusyMgnt.Busy
' calls are paired with NotBusy in Finally or error paths.
Imports LibraryGlobal

Partial Public Class InvoiceDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans every grid row and accumulates four figures independently. Quantity counts only when
    ''' numeric. Discount and VAT are computed only when both Quantity and Price are numeric. The
    ''' sum comes from the Total cell whether or not the other cells were usable. Example: quantity
    ''' 2, price 50, discount 10 and VAT 20 give a subtotal of 100, a discount of 10, a net of 90
    ''' and VAT of 18.
    ''' </summary>
    Public Sub CalcProductServiceSum()
        Try
            Dim myQty As Decimal = 0.0D
            Dim myDiscount As Decimal = 0.0D
            Dim myVAT As Decimal = 0.0D
            Dim mySum As Decimal = 0.0D

            ' With no rows all four figures stay zero, so the boxes show 0 and a zero currency
            ' amount.
            If DataGridProductService.Rows.Count > 0 Then
                For Each row As DataGridViewRow In DataGridProductService.Rows
                    If IsNumeric(row.Cells("Quantity").Value) Then
                        myQty += CType(row.Cells("Quantity").Value, Decimal)
                        If IsNumeric(row.Cells("Price").Value) Then
                            Dim SubTotal As Decimal = CType(row.Cells("Quantity").Value, Decimal) * CType(row.Cells("Price").Value, Decimal)
                            If IsNumeric(row.Cells("Discount").Value) Then
                                myDiscount += SubTotal * CType(row.Cells("Discount").Value, Decimal) / 100
                                ' The subtotal is reduced only after the discount is added to
                                ' myDiscount, so VAT below is charged on the net price, not the
                                ' gross one.
                                SubTotal -= SubTotal * CType(row.Cells("Discount").Value, Decimal) / 100
                            End If
                            If IsNumeric(row.Cells("VAT").Value) Then
                                myVAT += SubTotal * CType(row.Cells("VAT").Value, Decimal) / 100
                            End If
                        End If
                    End If
                    ' The row total is taken as stored in the Total column and is not rebuilt from
                    ' the figures above.
                    If IsNumeric(row.Cells("Total").Value) Then
                        mySum += CType(row.Cells("Total").Value, Decimal)
                    End If
                Next
            End If
            TextQuantityList.Text = myQty.ToString
            TextDiscountList.Text = FormatCurrency(myDiscount.ToString)
            TextTaxList.Text = FormatCurrency(myVAT.ToString)
            ' Setting TextTotalList raises its TextChanged event, which starts the discount and
            ' grand-total recalculation in GlobalSummary.
            TextTotalList.Text = FormatCurrency(mySum.ToString)
        Catch exp As Exception
            ' Errors are recorded instead of thrown, so a bad cell value cannot crash the dialog;
            ' the summary boxes then keep their previous text.
            ErrorListMgnt.AddError("InvoiceDlg- calculating product/service sum operation failed|" & exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared ClassProductDefaultCategory cache only while it is Nothing or empty, so the
    ''' defaults are fetched once. It then loads the preference list "Category" for
    ''' "Invoice_Product" into theList and appends any default not already there. Returns True when
    ''' theList is Nothing (nothing is added) and False only if an exception occurs.
    ''' </summary>
    Private Function GetCategoryList(ByRef theList As List(Of String)) As Boolean
        GetCategoryList = False
        Try
            If ClassProductDefaultCategory Is Nothing Then ClassProductDefaultCategory = New List(Of String)
            If ClassProductDefaultCategory.Count <= 0 Then
                ClassProductDefaultCategory = GetDefaultProductCategories()
            End If

            If theList IsNot Nothing Then
                If theAppPrefs IsNot Nothing Then
                    ' The specific list is loaded before the defaults are merged, so its entries
                    ' keep their place and the defaults only fill gaps.
                    theAppPrefs.GetOption("Category", theList, "Invoice_Product") ' Try a specific category list
                End If
                For Each aCat In ClassProductDefaultCategory
                    If Not theList.Contains(aCat) Then
                        theList.Add(aCat)
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- getting default category list operation failed.|" & ex.Message, False)
        End Try
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' EndEdit commits any cell still being edited; without it the last typed value would
            ' be lost when the dialog closes.
            DataGridCustom.EndEdit()
            DataGridProductService.EndEdit()
            DataGridProductService.EndEdit()
            ' Setting DialogResult on a modal form closes it and hands OK back to the ShowDialog
            ' caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Ok button operation failed.|" & exp.Message)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Try
            ' Returning Cancel tells the caller to discard the dialog's contents.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Cancel button operation failed.|" & exp.Message)
        End Try
    End Sub

    ' OK and Cancel each in its own place on the bar under Mono too.
    Private Sub ToolBarCommand_Layout(sender As Object, e As LayoutEventArgs) Handles ToolBarCommand.Layout
        StackRightItems(ToolBarCommand)
    End Sub

    Private Sub InvoiceDialog_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ' The error button is usable only while the shared error list reports entries.
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList() ' Check if some errors exist
            End If
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- focusing dialog window operation failed.|" & exp.Message, False)
        Finally
            ' Clearing the busy state on activation ends any busy indicator left by another window
            ' once this dialog has focus.
            BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub InvoiceDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Stores the size that LoadFormSizePrefs restores at the start of the next Load.
            PreferencesMgnt.SaveFormSizePrefs(Me)
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- closing Form operation failed.|" & exp.Message)
        End Try
    End Sub

    Private Sub InvoiceDialog_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            'Support of language change on the fly
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e) Then
                ' A failed label reload is only logged; the dialog stays open with its current
                ' labels.
                logIt("Unable to reload Windows' Labels: " & Me.Name)
            End If
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- checking language display operation failed.|" & exp.Message)
        Finally
            ' Busy state is cleared even when the language check throws.
            BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub InvoiceDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Read saved PreferencesMgnt
            PreferencesMgnt.LoadFormSizePrefs(Me)

            ' Grid Setting
            Dim BackColor As Color = AddressBookGeneric.GetBackgroundColor
            Dim CellColor1 As Color = AddressBookGeneric.GetTableColor1
            Dim CellColor2 As Color = AddressBookGeneric.GetTableColor2
            Dim TextColor As Color = AddressBookGeneric.GetTableTextColor
            ' Both grids share one palette from AddressBookGeneric, so their alternating row
            ' colours match.
            GridViewMgnt.SetGridViewStyle(DataGridCustom, CellColor1, CellColor2, BackColor, TextColor)
            GridViewMgnt.SetGridViewStyle(DataGridProductService, CellColor1, CellColor2, BackColor, TextColor)

            ' Enabled ToolProductServiceSelect if it is a dialog window for multi row selection (by the caller)
            ToolProductServiceSelect.Enabled = If(theProducts Is Nothing, False, True)
            ' The selection button stays enabled only when theProducts exists and its isEmpty
            ' returns True; the company and contact groups below use the same two-step test.
            If ToolProductServiceSelect.Enabled Then
                ToolProductServiceSelect.Enabled = theProducts.isEmpty
            End If

            ' Enable Companies Extension if available
            ButtonShipperCompany.Enabled = If(theCompanies Is Nothing, False, True)
            If ButtonShipperCompany.Enabled Then
                ButtonShipperCompany.Enabled = theCompanies.isEmpty
            End If
            ' Recipient and delivery company buttons always mirror the shipper one, and the
            ' contact buttons further down follow the same pattern.
            ButtonRecipientCompany.Enabled = ButtonShipperCompany.Enabled
            ButtonDelivryCompany.Enabled = ButtonShipperCompany.Enabled

            ButtonShipperContact.Enabled = If(theCustomers Is Nothing, False, True)
            If ButtonShipperContact.Enabled Then
                ButtonShipperContact.Enabled = theCustomers.isEmpty
            End If
            ButtonRecipientContact.Enabled = ButtonShipperContact.Enabled
            ButtonDelivryContact.Enabled = ButtonShipperContact.Enabled


            ' Enable Button of List View depending on the existence of items
            If SetShipper.Items.Count > 0 Then
                ButtonShipperClear.Enabled = True
                ' As there is user information, Button "Refresh" is enabled, to get the associated addressBook Entry
                If SetShipper.Tag IsNot Nothing AndAlso Split(SetShipper.Tag.ToString, "]|[").Count >= 3 Then
                    ' This should contained UserId && Email
                    ButtonShipperRefresh.Enabled = True
                    ' Phone and email buttons need a non-empty result from their helper; Len of
                    ' Nothing is 0, so a missing address leaves them disabled. This runs only when
                    ' the Tag splits on "]|[" into at least three parts.
                    ButtonShipperPhone.Enabled = If(Len(GetPhoneAddress(SetShipper)) > 0, True, False)
                    ButtonShipperEmail.Enabled = If(Len(GetEmailAddress(SetShipper)) > 0, True, False)
                End If
            End If
            If SetRecipient.Items.Count > 0 Then
                ButtonRecipientClear.Enabled = True
                ' As there is user information, Button "Refresh" is enabled, to get the associated addressBook Entry
                If SetRecipient.Tag IsNot Nothing AndAlso Split(SetRecipient.Tag.ToString, "]|[").Count >= 3 Then
                    ' This should contained UserId && Email
                    ButtonRecipientRefresh.Enabled = True
                    ButtonRecipientPhone.Enabled = If(Len(GetPhoneAddress(SetRecipient)) > 0, True, False)
                    ButtonRecipientEmail.Enabled = If(Len(GetEmailAddress(SetRecipient)) > 0, True, False)
                End If
            End If
            If SetDelivry.Items.Count > 0 Then
                ButtonDelivryClear.Enabled = True
                ' As there is user information, Button "Refresh" is enabled, to get the associated addressBook Entry
                If SetDelivry.Tag IsNot Nothing AndAlso Split(SetDelivry.Tag.ToString, "]|[").Count >= 3 Then
                    ' This should contained UserId && Email
                    ButtonDelivryRefresh.Enabled = True
                    ButtonDelivryPhone.Enabled = If(Len(GetPhoneAddress(SetDelivry)) > 0, True, False)
                    ButtonDelivryEmail.Enabled = If(Len(GetEmailAddress(SetDelivry)) > 0, True, False)
                End If
            End If

            ' Resize the columns by reading previously saved values in Registery'
            For Each aListView In {SetShipper, SetRecipient, SetDelivry}
                ' Column widths are restored per list view, keyed by this form's name.
                If aListView.Columns IsNot Nothing Then PreferencesMgnt.GetPreferencesSize(aListView, Me.Name)
            Next
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- loading Form operation failed.|" & ex.Message)
        Finally
            ' IsLoading is cleared in Finally, so even a failed load leaves the form out of its
            ' loading state.
            IsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds a Collection keyed by category name. Categories already in the combo, or typed into
    ''' it, get the value suffix "]#[True". Categories from the address book file or the defaults
    ''' get "]#[False". The combined list goes to DialogCheckList, and the combo is rebuilt from the
    ''' result unless the dialog returns -1.
    ''' </summary>
    Private Sub ButtonCategory_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCategory.Click
        Try
            BusyMgnt.Busy()
            Dim theList As New Collection
            Dim aResult As Integer = 0

            For Each aCatItem As String In ListInvoiceCategory.Items
                ' Collection.Contains checks keys, so a name repeated in the combo is added once;
                ' adding an existing key to a Collection would throw.
                If Not theList.Contains(aCatItem) Then
                    theList.Add(aCatItem & "]#[" & True, aCatItem) ' Existing Categories not in Preferences
                End If
            Next
            ' Free text typed into the combo is kept even if it was never one of its items; an
            ' empty text is skipped.
            If Not theList.Contains(ListInvoiceCategory.Text) And (Len(ListInvoiceCategory.Text) > 0) Then ' this last category could be not in List preferences
                theList.Add(ListInvoiceCategory.Text & "]#[" & True, ListInvoiceCategory.Text)
            End If

            If myAddressBook IsNot Nothing Then
                ' Add saved categories for this file
                Dim fileCategories As String = myAddressBook.GetCategories("Invoice")
                If Len(fileCategories) > 0 Then
                    ' File categories are stored as one string separated by semicolons.
                    For Each aCat In Split(fileCategories, ";")
                        If Not theList.Contains(aCat) Then
                            theList.Add(aCat & "]#[" & False, aCat) ' Categories in Preferences
                        End If
                    Next
                Else
                    Dim defaultCategories = GetDefaultInvoiceCategories()
                    ' When the file holds no invoice categories, the built-in defaults are used,
                    ' marked False like file categories.
                    ListToCollection(defaultCategories, theList, False, True, "]#[" & False)
                End If
            Else
                Dim defaultCategories = GetDefaultInvoiceCategories()
                ListToCollection(defaultCategories, theList, False, True, "]#[" & False)
            End If

            ' Adding a specific url if local language is french
            Dim specificUrl As String = Nothing
            If isFrenchLanguage() Then
                ' Only French gets a help link; otherwise specificUrl stays Nothing.
                specificUrl = "https://" & GetMessage(eMsg.ProjectURL) & "/ContactManager/category.html#edit"
            End If
            aResult = DialogCheckList(theList,,,,, True, acceptNewCategories,,, specificUrl)

            ' -1 is treated as a cancelled choice, so the combo is left exactly as it was.
            If aResult <> -1 Then
                BusyMgnt.Busy()
                ListInvoiceCategory.Items.Clear()
                ' Collection indices start at 1, so the loop runs from 1 to Count; each pass
                ' overwrites Text, leaving the last entry selected.
                For i As Integer = 1 To theList.Count
                    ListInvoiceCategory.Items.Add(theList(i).ToString)
                    ListInvoiceCategory.Text = theList(i).ToString ' The last valid choosen one
                Next
                If theList.Contains(aResult.ToString) Then
                    ' With an Integer argument, theList(aResult) indexes by position, so this
                    ' selects the entry at that position.
                    ListInvoiceCategory.Text = theList(aResult).ToString ' The last valid choosen one
                End If
            End If
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- getting category choice operation failed.|" & exp.Message)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ListInvoiceType_Click(sender As System.Object, e As System.EventArgs) Handles ListInvoiceType.Click

    End Sub

    Private Sub ListInvoiceStatus_Click(sender As System.Object, e As System.EventArgs) Handles ListInvoiceStatus.Click

    End Sub

    Private Sub ButtonSetDefault_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSetDefault.Click
        Try
            ' Saves three defaults under this form's name. Type and status are saved through
            ' GetInvoiceType and GetInvoiceStatus together with the combo's collection, not as raw
            ' display text. On success "Ok!" is shown; on failure only the busy state is cleared.
            BusyMgnt.Busy(StatusInfoLabel, "Preferences...")
            PreferencesMgnt.SetPreferences(ListInvoiceCategory.Name, ListInvoiceCategory.Text, Me.Name)
            PreferencesMgnt.SetPreferences(ListInvoiceType.Name, GetInvoiceType(ListInvoiceType.Text, VbGUImgnt.GetCollFromCombo(ListInvoiceType)), Me.Name)
            PreferencesMgnt.SetPreferences(ListInvoiceStatus.Name, GetInvoiceStatus(ListInvoiceStatus.Text, VbGUImgnt.GetCollFromCombo(ListInvoiceStatus)), Me.Name)
            BusyMgnt.NotBusy(StatusInfoLabel, "Ok!",, False)
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- setting default list selection operation failed.|" & exp.Message)
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    Private Sub ButtonCreateID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCreateID.Click
        Try
            ' The month is not zero-padded: month 3 gives "-3". Type "Sale" and status "Paid" then
            ' add "SP", followed by fourteen digits of the current time.
            Dim theId As String = DateTimeBilling.Value.Year & "-" & DateTimeBilling.Value.Month
            If Len(ListInvoiceType.Text) > 0 Then theId = theId & ListInvoiceType.Text.First
            If Len(ListInvoiceStatus.Text) > 0 _
                Then theId = theId & ListInvoiceStatus.Text.First
            ' The date and time of now are appended as yyyyMMddHHmmss.
            theId = theId & Now.ToString("yyyyMMddHHmmss")
            TextID.Text = theId

        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- building automatic ID operation failed|" & exp.Message)
        End Try
    End Sub

    Private Sub TextTitle_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextTitle.TextChanged
        Try
            ' An empty title disables OK, so the invoice cannot be confirmed without one.
            OK_Button.Enabled = If(Len(TextTitle.Text) > 0, True, False)
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- changing title content operation failed.|" & exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A new list total or special tax amount both require the discounted grand total to be
    ''' rebuilt, so both events route to GlobalDiscount.
    ''' </summary>
    Private Sub GlobalSummary(sender As System.Object, e As System.EventArgs) Handles TextTotalList.TextChanged, TextAmountSpecialTax.TextChanged
        Try
            GlobalDiscount(sender, e)
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- summary global operation failed.|" & exp.Message)
        End Try
    End Sub

    Private Sub GlobalDiscountCkeckDecimal(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextDiscountNoTaxPercent.KeyPress, TextDiscountNoTaxAmount.KeyPress
        Try
            If Not IsDecimalTextBoxKeyPress(sender, e) Then
                ' Marking a rejected key as handled stops the character from reaching the box,
                ' keeping the discount fields decimal.
                e.Handled = True
            End If
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- check text discount digital operation failed.|" & exp.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Non-numeric inputs count as zero. The checkbox picks a percentage of the list total;
    ''' otherwise the amount field is a fixed discount. Example: list total 200, 10 percent and
    ''' special tax 5 give a discount of 20 and a total of 185. Writing TextTotal fires
    ''' GlobalDiscountTotal through TextChanged before UpdateTotalAmount runs.
    ''' </summary>
    Private Sub GlobalDiscount(sender As System.Object, e As System.EventArgs) Handles TextDiscountNoTaxPercent.TextChanged, TextDiscountNoTaxAmount.TextChanged
        Try
            Dim myDiscount As Decimal = CDec(0.0D)
            Dim myTotal As Decimal = CDec(0.0D)
            Dim mySpecialTax As Decimal = CDec(0.0D)
            If IsNumeric(TextTotalList.Text) Then myTotal = CDec(TextTotalList.Text)
            If IsNumeric(TextAmountSpecialTax.Text) Then mySpecialTax = CDec(TextAmountSpecialTax.Text)

            If CheckDiscountNoTax.Checked Then
                ' Use Percentage
                If IsNumeric(TextDiscountNoTaxPercent.Text) Then
                    Dim ratio As Decimal = CType(TextDiscountNoTaxPercent.Text, Decimal)
                    myDiscount = myTotal * ratio / 100
                End If
            Else
                ' Default use of amount
                If IsNumeric(TextDiscountNoTaxAmount.Text) Then
                    myDiscount = CType(TextDiscountNoTaxAmount.Text, Decimal)
                End If
            End If
            TextDiscountNoTaxResult.Text = FormatCurrency(myDiscount)
            TextTotal.Text = FormatCurrency((myTotal - myDiscount) + mySpecialTax)
            UpdateTotalAmount()

        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- discount operation failed.|" & exp.Message)
        End Try
    End Sub

    Private Sub CheckDiscountNoTax_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckDiscountNoTax.CheckedChanged
        Try
            ' Exactly one discount input is editable at a time, matching the branch GlobalDiscount
            ' takes.
            TextDiscountNoTaxPercent.Enabled = CheckDiscountNoTax.Checked
            TextDiscountNoTaxAmount.Enabled = Not CheckDiscountNoTax.Checked

            ' Non-numeric text is reset to "0" before CDec, which would otherwise throw. The
            ' amount is then shown as currency and the percent with two decimals.
            If Not IsNumeric(TextDiscountNoTaxAmount.Text) Then TextDiscountNoTaxAmount.Text = "0"
            TextDiscountNoTaxAmount.Text = FormatCurrency(CDec(TextDiscountNoTaxAmount.Text))

            If Not IsNumeric(TextDiscountNoTaxPercent.Text) Then TextDiscountNoTaxPercent.Text = "0"
            TextDiscountNoTaxPercent.Text = FormatNumber(CDec(TextDiscountNoTaxPercent.Text), 2)
            ' Called explicitly because reformatting may leave the text unchanged and fire no
            ' TextChanged, yet the discount mode has switched.
            GlobalDiscount(sender, e)
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- discount choice operation failed|" & exp.Message)
        End Try
    End Sub

    Private Sub TextTotal_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextTotal.TextChanged
        Try
            ' Any change to the discounted total, typed or computed, flows on to
            ' GlobalDiscountTotal.
            GlobalDiscountTotal(sender, e)
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- summary total operation failed.|" & exp.Message)
        End Try
    End Sub

    Private Sub GlobalDiscountTotalCkeckDecimal(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextDiscountTotalAmount.KeyPress, TextDiscountTotalPercent.KeyPress
        Try
            ' The same decimal key filter guards the total-level discount boxes.
            If Not IsDecimalTextBoxKeyPress(sender, e) Then
                e.Handled = True
            End If
        Catch exp As Exception
            ErrorListMgnt.AddError("InvoiceDlg- check text total discount digital operation failed.|" & exp.Message)
        End Try
    End Sub

End Class
