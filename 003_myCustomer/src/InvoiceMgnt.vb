' Adds invoice-specific charges, localized label lookups and a window-filling routine to the
' ClassInvoiceView class, which inherits ClassLogIt for its logActivity flag and logIt calls. The
' constructor sets the logging flag and the InfoLabel prefix used by each error message.
' GetLabelType and GetLabelStatus fill 1-based string arrays with localized labels for a
' configured ID range, but only once a current language exists. PushToWindow copies the invoice's
' stored state into an InvoiceDialog control by control and ends by asking the dialog to recompute
' its tax values. Every public routine catches its own exceptions, reports them through
' ErrorListMgnt.AddError and returns False instead of throwing.
Imports LibraryGlobal
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ListViewMgnt
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.VbGUImgnt
Imports LibraryGlobal.GraphicsMgnt

Partial Public Module InvoiceMgnt
    ''' <summary>
    ''' ClassInvoice class
    ''' </summary>
    ''' <remarks></remarks>
    Partial Class ClassInvoiceView
        Inherits ClassLogIt

        ''' <summary>Insurance</summary>
        Public Property Insurrance As ClassInvoiceTax = Nothing
        ''' <summary>Delivry charge</summary>
        Public Property Delivry As ClassInvoiceTax = Nothing
        ''' <summary>Delivry tax</summary>
        Public Property DelivryTax As ClassInvoiceTax = Nothing
        ''' <summary>Other services</summary>
        Public Property Service As ClassInvoiceTax = Nothing
        ''' <summary>Deposit</summary>
        Public Property Deposit As ClassInvoiceTax = Nothing
        ''' <summary>Total discount</summary>
        Public Property DiscountTotal As Decimal = 0
        ''' <summary>Total Vat amount</summary>
        Public Property VatTotal As Decimal = 0

        ''' <summary>
        ''' Builds a new class with default preferences values
        ''' </summary>
        ''' <param name="traceActivity">
        ''' optional parameter (default value false): True if logs activity performed by the function
        ''' </param>
        ''' <remarks></remarks>
        Public Sub New(Optional traceActivity As Boolean = False)
            ' Any exception in the base constructor is raised before the Try below, so it reaches
            ' the caller unlogged.
            MyBase.New()

            Try
                'Initialize values
                logActivity = traceActivity
                ' InfoLabel prefixes every error message this class reports, so it is set as soon
                ' as the object is built.
                InfoLabel = InvoiceMgnt.XmlInvoice
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- building new invoice object operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.DisplayMsgBox)
            End Try
        End Sub

        ''' <summary>
        ''' Get general Type labels to the list: in case items already exists in the list only the relevant changed index are changed.
        ''' </summary>
        ''' <param name="theList">An existing array of labels. If none, the array is created and filled.</param>
        ''' <returns><c>true</c> if successfull, <c>false</c> otherwise.</returns>
        Public Function GetLabelType(ByRef theList As String()) As Boolean
            ' Stays False when no current language is loaded or when filling the array throws.
            Dim bRet As Boolean = False

            Try
                If currentLanguage IsNot Nothing Then
                    Dim labelIndex As Integer = 1

                    If theList Is Nothing Then
                        ' The upper bound is the range size plus one, so index 0 stays unused and
                        ' labels go in 1..count; for IdLabelType = {5, 8} the array gets indexes
                        ' 0..4 and slots 1..4 are filled.
                        ReDim theList(IdLabelType(1) - IdLabelType(0) + 1)
                    End If

                    ' A caller-supplied array must already reach index count; a shorter one
                    ' throws, which is caught, logged and returns False with some slots already
                    ' overwritten.
                    For i As Integer = IdLabelType(0) To IdLabelType(1)
                        ' The label key is the range value shifted by InvoiceTypeLanguageIndex, so
                        ' range value 5 reads the label at 5 + InvoiceTypeLanguageIndex.
                        theList(labelIndex) = GetClassLabel(InvoiceMgnt.XmlInvoiceDB, i + InvoiceTypeLanguageIndex, Nothing, False)
                        labelIndex += 1
                    Next

                    'Return value
                    bRet = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- getting invoice Type labels operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.DisplayMsgBox)
            End Try

            Return bRet
        End Function

        ''' <summary>
        ''' Get general Status labels to the list: in case items already exists in the list only the relevant changed index are changed.
        ''' </summary>
        ''' <param name="theList">An existing array of labels. If none, the array is created and filled.</param>
        ''' <returns><c>true</c> if successfull, <c>false</c> otherwise.</returns>
        Public Function GetLabelStatus(ByRef theList As String()) As Boolean
            Dim bRet As Boolean = False

            Try
                If currentLanguage IsNot Nothing Then
                    Dim labelIndex As Integer = 1

                    If theList Is Nothing Then
                        ' Same sizing as the type list: slot 0 is left empty and status labels
                        ' start at index 1.
                        ReDim theList(IdLabelStatus(1) - IdLabelStatus(0) + 1)
                    End If

                    For i As Integer = IdLabelStatus(0) To IdLabelStatus(1)
                        ' Status labels are read at the range value shifted by
                        ' InvoiceStatusLanguageIndex.
                        theList(labelIndex) = GetClassLabel(InvoiceMgnt.XmlInvoiceDB, i + InvoiceStatusLanguageIndex, Nothing, False)
                        labelIndex += 1
                    Next

                    'Return value
                    bRet = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- getting invoice Status labels operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.DisplayMsgBox)
            End Try

            Return bRet
        End Function

        ''' <summary>
        ''' Push data to invoice dialog window
        ''' </summary>
        ''' <param name="theWindow">The post window class</param>
        ''' <returns><c>true</c> if successfull, <c>false</c> otherwise.</returns>
        ''' <remarks>Any tax percentage to be updated separately.</remarks>
        Public Function PushToWindow(ByVal theWindow As InvoiceDialog) As Boolean
            ' Stays False when the window is Nothing, since Exit Try skips straight to the return.
            Dim bRet As Boolean = False

            Try
                If theWindow Is Nothing Then
                    Exit Try
                End If

                'ID
                theWindow.Tag = Me.Id.ToString
                'Categorie
                If theCategory IsNot Nothing Then
                    If theCategory.CategorySelected IsNot Nothing Then
                        ' Selected categories missing from the combo are appended first, so that
                        ' the stored category can be selected below.
                        For Each item As String In theCategory.CategorySelected
                            If Not theWindow.ListInvoiceCategory.Items.Contains(item) Then
                                theWindow.ListInvoiceCategory.Items.Add(item)
                            End If
                        Next
                    End If

                    ' A category that cannot be selected is only logged as information and the
                    ' push goes on.
                    If Not ComboBoxCheckValue(theWindow.ListInvoiceCategory, theCategory.Category, True, False) Then
                        logIt("Unable to set Invoice category: " & theCategory.Category, False, False, EventLogEntryType.Information)
                    End If
                End If
                ' A fresh collection replaces any defaults from a previous push and is filled with
                ' the labels in the ClassInvoiceIdCategory range.
                theWindow.ClassInvoiceDefaultCategory = New Collection
                If theWindow.ClassInvoiceDefaultCategory IsNot Nothing Then
                    For index As Integer = ClassInvoiceIdCategory(0) To ClassInvoiceIdCategory(1)
                        theWindow.ClassInvoiceDefaultCategory.Add(GetClassLabel(XmlInvoiceDB, index, Nothing, False))
                    Next
                End If
                'Dates
                theWindow.ValueDateCreate.Text = Format(Me.Created, GetMessage(29, Nothing))
                theWindow.ValueDateCreate.Tag = Me.Created
                theWindow.ValueDateChange.Text = Format(Me.Changed, GetMessage(29, Nothing))
                ' The change date's Tag is set to the current time, while its text still shows the
                ' stored change date.
                theWindow.ValueDateChange.Tag = Now
                theWindow.DateTimeBilling.Value = Me.OfficialDate
                'Type
                If theWindow.ListInvoiceType.Items.Count > 0 Then
                    ' Only a populated combo is set; the item shown is the index GetInvoiceType
                    ' returns for the stored type within the combo's items.
                    theWindow.ListInvoiceType.Text = theWindow.ListInvoiceType.Items(GetInvoiceType(DocumentType.ToString(), GetCollFromCombo(theWindow.ListInvoiceType))).ToString()
                End If
                'Status
                If theWindow.ListInvoiceStatus.Items.Count > 0 Then
                    ' Same lookup for the status, using GetInvoiceStatus against the status
                    ' combo's items.
                    theWindow.ListInvoiceStatus.Text = theWindow.ListInvoiceStatus.Items(GetInvoiceStatus(DocumentStatus.ToString(), GetCollFromCombo(theWindow.ListInvoiceStatus))).ToString()
                End If

                theWindow.CheckPersonal.Checked = Personal
                'Reminder
                theWindow.CheckReminder.Checked = Reminder
                'Document ID
                theWindow.TextID.Text = DocumentId
                'Title
                theWindow.TextTitle.Text = Title
                'Internal Ref
                theWindow.TextRef.Text = InternalRef
                'Photo
                theWindow.PictureLogo.Image = Nothing
                ' The logo and its Tag are cleared first, so a failed image load leaves no earlier
                ' picture in place.
                theWindow.PictureLogo.Tag = Nothing
                If SetImageFromByte(theWindow.PictureLogo, Photo) Then
                    logIt("Display Invoice logo is a success.", False, False, EventLogEntryType.Information)
                End If
                'Tax percent: amount and price displays - Discount before taxes
                If DiscountWithout IsNot Nothing Then
                    theWindow.TextDiscountNoTaxPercent.Text = FormatNumber(DiscountWithout.Percent, 2)
                    theWindow.TextDiscountNoTaxAmount.Text = FormatCurrency(DiscountWithout.Amount)
                    theWindow.CheckDiscountNoTax.Checked = DiscountWithout.PercentPriority
                    ' When the percentage has priority, the amount box shows zero so that only the
                    ' percentage drives the discount.
                    If DiscountWithout.PercentPriority = True Then
                        theWindow.TextDiscountNoTaxAmount.Text = FormatCurrency("0")
                    End If
                End If
                'Tax percent: total amount and price displays - Discount with taxes
                If DiscountWith IsNot Nothing Then
                    theWindow.TextDiscountTotalPercent.Text = FormatNumber(DiscountWith.Percent, 2)
                    theWindow.TextDiscountTotalAmount.Text = FormatCurrency(DiscountWith.Amount)
                    theWindow.CheckDiscountTotal.Checked = DiscountWith.PercentPriority
                    ' Same rule for the discount on the taxed total: a priority percentage zeroes
                    ' the displayed amount.
                    If DiscountWith.PercentPriority = True Then
                        theWindow.TextDiscountTotalAmount.Text = FormatCurrency("0")
                    End If
                End If
                'Addresses Shipper, Recipient and Delivry display
                InititializeLV(theWindow.SetShipper, True)
                InititializeLV(theWindow.SetRecipient, True)
                InititializeLV(theWindow.SetDelivry, True)
                If Addresses IsNot Nothing Then
                    If Addresses.Keys.Contains(XmlShipper) Then
                        Addresses(XmlShipper).SetTo(theWindow.SetShipper)
                    End If
                    If Addresses.Keys.Contains(XmlRecipient) Then
                        Addresses(XmlRecipient).SetTo(theWindow.SetRecipient)
                    End If
                    If Addresses.Keys.Contains(XmlDelivry) Then
                        Addresses(XmlDelivry).SetTo(theWindow.SetDelivry)

                        ' The delivery checkbox is only ever set to True here, when the delivery
                        ' address is marked as having the same content as the recipient.
                        If Addresses(XmlDelivry).equalContentThan = XmlRecipient Then
                            theWindow.CheckDelivry.Checked = True
                        End If
                    End If
                End If
                'Custom Details
                theWindow.DataGridCustom.Rows.Clear()
                If customDetail IsNot Nothing Then
                    ' Stored custom details are loaded as they are; default rows are built only
                    ' when there are none.
                    SetGridFromList(theWindow.DataGridCustom, customDetail, True)
                Else
                    If currentLanguage IsNot Nothing Then
                        ' Each default row has three cells; only the label cell is filled and the
                        ' value cell is left Nothing.
                        Dim rowItem(2) As String
                        For index As Integer = 1 To 9
                            rowItem(0) = GetClassLabel(InvoiceMgnt.XmlInvoiceDB, index, Nothing, False)
                            rowItem(1) = Nothing
                            ' Label keys 1 to 9 that come back empty or as "unkown" are skipped,
                            ' so the default grid can hold fewer than nine rows.
                            If rowItem(0) <> "unkown" And Len(rowItem(0)) > 0 Then
                                theWindow.DataGridCustom.Rows.Add(rowItem)
                            End If
                        Next
                    End If
                End If
                'Notes
                theWindow.TextInformation.Text = Notes
                'Private Notes
                theWindow.TextPrivateNotes.Text = PrivateNotes
                'Product - Services
                If Not SetGridViewFromTable(theWindow.DataGridProductService, ProductService) Then
                    ' A product-service table that cannot be shown is only logged, and the push
                    ' continues.
                    logIt("Unable to add product-service data table.", False, False, EventLogEntryType.Information)
                End If
                'Specific Tax 1
                If SpecificTax1 IsNot Nothing Then
                    theWindow.TextSpecialTaxLabel1.Text = SpecificTax1.Label
                    theWindow.TextSpecialTax1.Text = FormatNumber(SpecificTax1.Percent, 2)
                    ' A special tax checkbox is only set to True when its tax exists; an absent
                    ' tax does not uncheck it.
                    theWindow.CheckSpecialTax1.Checked = True
                End If
                'Specific Tax 2
                If SpecificTax2 IsNot Nothing Then
                    theWindow.TextSpecialTaxLabel2.Text = SpecificTax2.Label
                    theWindow.TextSpecialTax2.Text = FormatNumber(SpecificTax2.Percent, 2)
                    theWindow.CheckSpecialTax2.Checked = True
                End If
                'Specific Tax 3
                If SpecificTax3 IsNot Nothing Then
                    theWindow.TextSpecialTaxLabel3.Text = SpecificTax3.Label
                    theWindow.TextSpecialTax3.Text = FormatNumber(SpecificTax3.Percent, 2)
                    theWindow.CheckSpecialTax3.Checked = True
                End If
                'Insurance
                If Insurrance IsNot Nothing Then
                    theWindow.TextInsurancePercent.Text = FormatNumber(Insurrance.Percent, 2)
                    theWindow.TextInsuranceAmount.Text = FormatCurrency(Insurrance.Amount)
                    theWindow.CheckInsurance.Checked = Insurrance.PercentPriority
                    ' With a priority percentage, the amount box shows zero and the stored amount
                    ' appears in the total box instead.
                    If Insurrance.PercentPriority = True Then
                        theWindow.TextInsuranceAmount.Text = FormatCurrency("0")
                        theWindow.TextInsuranceTotal.Text = FormatCurrency(Insurrance.Amount)
                    End If
                End If
                'Delivry charge
                If Delivry IsNot Nothing Then
                    theWindow.TextDelivryCostPercent.Text = FormatNumber(Delivry.Percent, 2)
                    theWindow.TextDelivryCostAmount.Text = FormatCurrency(Delivry.Amount)
                    theWindow.CheckDelivryCost.Checked = Delivry.PercentPriority
                    ' The delivery charge follows the insurance pattern: zero in the amount box
                    ' and the stored amount in the total box.
                    If Delivry.PercentPriority = True Then
                        theWindow.TextDelivryCostAmount.Text = FormatCurrency("0")
                        theWindow.TextDelivryCostTotal.Text = FormatCurrency(Delivry.Amount)
                    End If
                End If
                'Delivry charge Tax
                If DelivryTax IsNot Nothing Then
                    theWindow.TextDelivryTaxLabel.Text = DelivryTax.Label
                    theWindow.TextDelivryTaxPercent.Text = FormatNumber(DelivryTax.Percent, 2)
                    ' The delivery tax has a label and a percentage but no amount or total box.
                    theWindow.CheckDelivryTax.Checked = DelivryTax.PercentPriority
                End If
                'Other cost
                If Service IsNot Nothing Then
                    theWindow.TextOtherCost.Text = Service.Label
                    theWindow.TextOtherCostPercent.Text = FormatNumber(Service.Percent, 2)
                    theWindow.TextOtherCostAmount.Text = FormatCurrency(Service.Amount)
                    theWindow.CheckOtherCost.Checked = Service.PercentPriority
                    ' Other services use the same percentage-priority display as insurance and
                    ' delivery.
                    If Service.PercentPriority = True Then
                        theWindow.TextOtherCostAmount.Text = FormatCurrency("0")
                        theWindow.TextOtherCostTotal.Text = FormatCurrency(Service.Amount)
                    End If
                End If
                'Deposit
                If Deposit IsNot Nothing Then
                    theWindow.TextDeposit.Text = Deposit.Label
                    theWindow.TextDepositPercent.Text = FormatNumber(Deposit.Percent, 2)
                    theWindow.TextDepositAmount.Text = FormatCurrency(Deposit.Amount)
                    theWindow.CheckDeposit.Checked = Deposit.PercentPriority
                    ' The deposit also shows a zero amount and the stored amount in its total box
                    ' when the percentage has priority.
                    If Deposit.PercentPriority = True Then
                        theWindow.TextDepositAmount.Text = FormatCurrency("0")
                        theWindow.TextDepositTotal.Text = FormatCurrency(Deposit.Amount)
                    End If
                End If
                'Set toolbar on services
                theWindow.EnableToolBarProductService()

                'Update tax value and total
                theWindow.UpdateSpecialTax()

                'Return value
                bRet = True
            Catch ex As Exception
                ' A failure part way through leaves the window partly filled, and the function
                ' returns False.
                ErrorListMgnt.AddError(InfoLabel & "- pushing Invoice data to window operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.DisplayMsgBox)
            End Try

            Return bRet
        End Function
    End Class

End Module
