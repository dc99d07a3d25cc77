Partial Public Module InvoiceMgnt

#Region "Xml structure of Invoice file"
    ''' <summary>
    ''' Element names of the invoice database. XmlInvoices is the default root under /Root/, and
    ''' XmlInvoice names each record element, matched by its id attribute.
    ''' </summary>
    Public Const XmlInvoices As String = "Invoices"
    Public Const XmlInvoice As String = "Invoice"
    ''' <summary>Class name of the invoice labels in the language data.</summary>
    Public Const XmlInvoiceDB As String = "InvoiceDB"
    ''' <summary>
    ''' Same path as XmlRootSep joined with XmlInvoices, for callers that need the whole default
    ''' path at once.
    ''' </summary>
    Public Const XmlInvoicePath As String = "/Root/Invoices"
    ''' <summary>
    ''' Prefix joined to a root name, so SetFromXml, PushToXml and DeleteXmlNode build "/Root/"
    ''' &amp; theRoot.
    ''' </summary>
    Public Const XmlRootSep As String = "/Root/"
    Public Const XmlCount As String = "count"
    ''' <summary>
    ''' Used three ways in the class: the category class name given to ClassCategory, the name of
    ''' the ProductService table built from Xml, and the element of the Service charge line.
    ''' </summary>
    Public Const XmlService As String = "Service"
    ''' <summary>
    ''' PushTax writes every tax line's amount under this name, so plain totals wrapped in a
    ''' ClassInvoiceTax come out as Amount/Amount or TotalAmount/Amount.
    ''' </summary>
    Public Const XmlAmount As String = "Amount"
    Public Const XmlInsurrance As String = "Insurrance"
    Public Const XmlQuantity As String = "Quantity"
    Public Const XmlTotal As String = "Total"

    ''' <summary>Addresses of a document, also the names of its address elements.</summary>
    Public Const XmlShipper As String = "Shipper"
    Public Const XmlRecipient As String = "Recipient"
    ''' <summary>
    ''' Used both as an address role under Addresses and as the element of the delivery cost line
    ''' directly under the Invoice node; the two parents keep them apart.
    ''' </summary>
    Public Const XmlDelivry As String = "Delivry"

    ''' <summary>Names of the document types, as InvoiceType names them (counters and type attribute).</summary>
    Public Const XmlQuote As String = "Quote"
    ''' <summary>
    ''' PushToXml writes the type with Enum.ToString, and SetFromXmlNode matches it back by name, so
    ''' these strings must keep matching the InvoiceType members.
    ''' </summary>
    Public Const XmlReceipt As String = "Receipt"
    Public Const XmlOrder As String = "Order"

    ''' <summary>Names of the document status, as InvoiceStatus names them (counters and status attribute).</summary>
    Public Const XmlUndefined As String = "Undefined"
    ''' <summary>
    ''' Like the type names, these must match the InvoiceStatus members, because the status
    ''' attribute is written and read back by enum name.
    ''' </summary>
    Public Const XmlWorking As String = "Working"
    Public Const XmlDiffered As String = "Differed"
    Public Const XmlFinished As String = "Finished"
    Public Const XmlFreecharge As String = "Freecharge"
    Public Const XmlUnpaid As String = "Unpaid"
#End Region

#Region "Labels"
    ''' <summary>Label of a document type is its InvoiceType value plus this index (10 to 14).</summary>
    Public Const InvoiceTypeLanguageIndex As Integer = 10
    ''' <summary>Label of a document status is its InvoiceStatus value plus this index (20 to 25).</summary>
    Public Const InvoiceStatusLanguageIndex As Integer = 20
    ''' <summary>First and last InvoiceType values.</summary>
    Public ReadOnly IdLabelType As Integer() = {InvoiceType.Quote, InvoiceType.Delivry}
    ''' <summary>First and last InvoiceStatus values.</summary>
    Public ReadOnly IdLabelStatus As Integer() = {InvoiceStatus.Undefined, InvoiceStatus.Unpaid}
    ''' <summary>First and last label index of the default invoice categories, set with the default labels.</summary>
    Public ClassInvoiceIdCategory(CategoryLevel.Specialty) As Integer

    ''' <summary>
    ''' Index into ClassInvoiceIdCategory: slot 0 holds the first label index and slot 1 the last,
    ''' so the array bound is Specialty.
    ''' </summary>
    Public Enum CategoryLevel
        Category = 0
        Specialty = 1
    End Enum

    ''' <summary>
    ''' Type of a document from a label of theList (the type combo, in InvoiceType order), or from a
    ''' type name or number. Quote when nothing matches.
    ''' </summary>
    Public Function GetInvoiceType(theValue As String, theList As Collection) As InvoiceType
        ' Falls back to 0 when no label, name or number matches, so an unknown type reads as the
        ' enum's zero value.
        Return CType(GetListValue(theValue, theList, GetType(InvoiceType)), InvoiceType)
    End Function

    ''' <summary>
    ''' Status of a document from a label of theList (the status combo, in InvoiceStatus order), or
    ''' from a status name or number. Undefined when nothing matches.
    ''' </summary>
    Public Function GetInvoiceStatus(theValue As String, theList As Collection) As InvoiceStatus
        ' The same lookup as GetInvoiceType. An unmatched or failing value gives 0, which the
        ' summary names Undefined.
        Return CType(GetListValue(theValue, theList, GetType(InvoiceStatus)), InvoiceStatus)
    End Function

    ''' <summary>
    ''' Tries three matches in order. First comes an exact, case-sensitive label in theList, which
    ''' gives its position. Next is an enum name, ignoring case. Last is a number defined in the
    ''' enum. For example, with theList = {"Quote", "Bill"} and theValue " Bill ", the trimmed text
    ''' matches item 2, so the function returns 1. The input "INVOICE" with no list matches the
    ''' Invoice name.
    ''' </summary>
    Private Function GetListValue(theValue As String, theList As Collection, theEnum As Type) As Integer
        Try
            ' Trim turns Nothing into an empty string, so a missing value falls through all three
            ' tests and ends at 0.
            theValue = Trim(theValue)
            If theList IsNot Nothing Then
                ' The collection is 1-based, the enumerations start at 0.
                For index As Integer = 1 To theList.Count
                    ' Only the input is trimmed; list labels are compared as they stand, so a
                    ' label with spaces around it never matches.
                    If theList(index).ToString = theValue Then Return index - 1
                Next
            End If
            For Each aName As String In [Enum].GetNames(theEnum)
                ' Parsing the name found, not theValue, returns the member's number even when the
                ' case differs.
                If String.Equals(aName, theValue, StringComparison.OrdinalIgnoreCase) Then Return CInt([Enum].Parse(theEnum, aName))
            Next
            ' IsDefined guards the cast, so a number outside the enum, such as "99", is not
            ' accepted and the result stays 0.
            If IsNumeric(theValue) AndAlso [Enum].IsDefined(theEnum, CInt(theValue)) Then Return CInt(theValue)
        Catch ex As Exception
            ' The error is logged and execution falls to the final Return, so the caller always
            ' gets a value and never an exception.
            LibraryGlobal.ErrorListMgnt.AddError(XmlInvoice & "- getting " & theEnum.Name & " value operation failed: " & theValue & "|" & ex.Message, False, False, True)
        End Try
        Return 0
    End Function
#End Region

    ''' <summary>
    ''' A tax, charge, discount or deposit line of a document. Amount is the amount typed, or the
    ''' computed one when PercentPriority says the percent rules.
    ''' </summary>
    Public Class ClassInvoiceTax
        ''' <summary>
        ''' Nothing when the line has no label. PushTax then writes no Label element, and reading
        ''' back gives Nothing again.
        ''' </summary>
        Public Property Label As String = Nothing
        Public Property Amount As Decimal = 0
        Public Property Percent As Decimal = 0
        ''' <summary>
        ''' True when the dialog's check box was ticked, or when there is no box. In that case
        ''' Amount holds the computed result box rather than the typed amount.
        ''' </summary>
        Public Property PercentPriority As Boolean = False
    End Class

    Partial Class ClassInvoiceView

        ''' <summary>Addresses of the document by role: XmlShipper, XmlRecipient, XmlDelivry.</summary>
        Public Property Addresses As Dictionary(Of String, LibraryGlobal.ListViewMgnt.ListViewStore) = Nothing
        ''' <summary>
        ''' Created on first use with XmlService as its class name, both when reading the dialog and
        ''' when reading Xml.
        ''' </summary>
        Public Property theCategory As LibraryGlobal.ClassCategoryMgnt.ClassCategory = Nothing
        Public Property Title As String = Nothing
        ''' <summary>Invoice and Working are also what the invoice table shows for a record without type or status.</summary>
        Public Property DocumentType As InvoiceType = InvoiceType.Invoice
        ''' <summary>
        ''' These defaults also stay when an Xml record has no type or status attribute, because
        ''' SetFromXmlNode only assigns them when the attribute is present.
        ''' </summary>
        Public Property DocumentStatus As InvoiceStatus = InvoiceStatus.Working
        ''' <summary>Number of the document</summary>
        Public Property DocumentId As String = Nothing
        Public Property InternalRef As String = Nothing
        ''' <summary>Date of the document</summary>
        Public Property OfficialDate As Date = Now
        Public Property Notes As String = Nothing
        Public Property PrivateNotes As String = Nothing
        Public Property Personal As Boolean = False
        Public Property Reminder As Boolean = False
        ''' <summary>Logo</summary>
        Public Property Photo As Byte() = Nothing
        ''' <summary>
        ''' Nothing when the dialog's custom grid gives no pairs.
        ''' </summary>
        Public Property customDetail As Dictionary(Of String, String) = Nothing
        ''' <summary>Products and services lines, one column per column of the dialog's grid.</summary>
        Public Property ProductService As DataTable = Nothing
        Public Property SpecificTax1 As ClassInvoiceTax = Nothing
        Public Property SpecificTax2 As ClassInvoiceTax = Nothing
        Public Property SpecificTax3 As ClassInvoiceTax = Nothing
        ''' <summary>Discount on the total with taxes</summary>
        Public Property DiscountWith As ClassInvoiceTax = Nothing
        ''' <summary>Discount on the lines total, before taxes</summary>
        Public Property DiscountWithout As ClassInvoiceTax = Nothing

        ' Totals shown by the dialog, kept for the invoice table.
        Private Property ListQuantity As Decimal = 0
        Private Property ListAmount As Decimal = 0
        Private Property InsurranceDelivry As Decimal = 0
        Private Property TotalAmount As Decimal = 0

#Region "Window"
        ''' <summary>
        ''' Reads the dialog back into this object. Returns False when theWindow is Nothing or a step
        ''' throws; fields read before the failure keep their new values.
        ''' </summary>
        Public Function SetFromWindow(ByRef theWindow As InvoiceDialog) As Boolean
            ' ErrorStep goes into the error message, so ERR-#40, for example, points at the
            ' address block. Step 0 covers the category.
            Dim FunctionResult As Boolean = False
            Dim ErrorStep As Integer = 0
            Try
                If theWindow Is Nothing Then Exit Try

                ' The category must exist before the selected combo entry is applied to it.
                If theCategory Is Nothing Then theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, XmlService)
                theCategory.SetSelectedFromStripCombo(theWindow.ListInvoiceCategory.ComboBox)

                ErrorStep = 10
                ' PushToWindow and the dialog keep the dates in the labels' Tag.
                Created = CDate(theWindow.ValueDateCreate.Tag)
                Changed = CDate(theWindow.ValueDateChange.Tag)
                OfficialDate = theWindow.DateTimeBilling.Value
                ' The combo's own items are passed as the list, so the shown label maps to its
                ' position. This is why the combo must list the types in InvoiceType order.
                DocumentType = GetInvoiceType(theWindow.ListInvoiceType.Text, LibraryGlobal.VbGUImgnt.GetCollFromCombo(theWindow.ListInvoiceType))
                DocumentStatus = GetInvoiceStatus(theWindow.ListInvoiceStatus.Text, LibraryGlobal.VbGUImgnt.GetCollFromCombo(theWindow.ListInvoiceStatus))
                Personal = theWindow.CheckPersonal.Checked
                Reminder = theWindow.CheckReminder.Checked
                ' Text boxes give their text as is, including an empty string. PushToXml later
                ' skips empty strings.
                DocumentId = theWindow.TextID.Text
                Title = theWindow.TextTitle.Text
                InternalRef = theWindow.TextRef.Text

                ErrorStep = 30
                ' Same rule as the company logo: a file chosen wins, else the Base64 text of the Tag.
                If IO.File.Exists(theWindow.PictureLogo.ImageLocation) Then
                    Photo = LibraryGlobal.FileMgnt.GetFileContent(theWindow.PictureLogo.ImageLocation)
                Else
                    ' Cleared first, so a dialog without an image leaves no logo from an earlier
                    ' read.
                    Photo = Nothing
                    If theWindow.PictureLogo.Tag IsNot Nothing And theWindow.PictureLogo.Image IsNot Nothing Then
                        ' The Tag must hold valid Base64; otherwise FromBase64String throws and
                        ' the read stops at step 30.
                        Photo = Convert.FromBase64String(theWindow.PictureLogo.Tag.ToString)
                    End If
                End If

                ErrorStep = 40
                ' Only filled address lists are kept; the delivery address follows the recipient
                ' while CheckDelivry is ticked.
                Addresses = New Dictionary(Of String, LibraryGlobal.ListViewMgnt.ListViewStore)
                For Each anAddress As KeyValuePair(Of String, ListView) In New Dictionary(Of String, ListView) From {{XmlShipper, theWindow.SetShipper}, {XmlRecipient, theWindow.SetRecipient}, {XmlDelivry, theWindow.SetDelivry}}
                    ' Each non-empty list is stored under its role name, which later becomes the
                    ' element name under Addresses.
                    If anAddress.Value.Items.Count > 0 Then Addresses.Add(anAddress.Key, New LibraryGlobal.ListViewMgnt.ListViewStore(anAddress.Value, anAddress.Key, logActivity))
                Next
                ' The link is only set when the delivery list itself has entries; an empty
                ' delivery list adds no key, even with the box ticked.
                If theWindow.CheckDelivry.Checked AndAlso Addresses.ContainsKey(XmlDelivry) Then Addresses(XmlDelivry).equalContentThan = XmlRecipient

                ErrorStep = 50
                customDetail = New Dictionary(Of String, String)
                ' When the two-column grid yields nothing, customDetail goes back to Nothing
                ' rather than staying an empty dictionary.
                If Not LibraryGlobal.GridViewMgnt.SetListFromTwoCols(theWindow.DataGridCustom, customDetail) Then
                    logIt("Invoice customs list is empty.")
                    customDetail = Nothing
                End If
                Notes = theWindow.TextInformation.Text
                PrivateNotes = theWindow.TextPrivateNotes.Text

                ErrorStep = 60
                ' Cleared before the grid is read. An empty grid is logged and does not fail the
                ' whole read.
                ProductService = Nothing
                If Not LibraryGlobal.GridViewMgnt.SetTableFromGridView(ProductService, theWindow.DataGridProductService, False) Then
                    logIt("Invoice product-service list is empty.")
                End If

                ErrorStep = 70
                ' The tax lines are read before the totals. Its own errors are logged inside it
                ' and do not stop the steps below.
                SetFromWindowTax(theWindow)
                ListQuantity = GetAmount(theWindow.TextQuantityList.Text)
                ListAmount = GetAmount(theWindow.TextTotalList.Text)
                ' Three discount results add up. For example, a list discount of 5, a before-tax
                ' discount of 10 and a total discount of 2 give a DiscountTotal of 17.
                DiscountTotal = GetAmount(theWindow.TextDiscountList.Text) + GetAmount(theWindow.TextDiscountNoTaxResult.Text) + GetAmount(theWindow.TextDiscountTotalResult.Text)
                ' VAT here is the tax of the lines plus the amount of the special taxes, both as
                ' shown by the dialog.
                VatTotal = GetAmount(theWindow.TextTaxList.Text) + GetAmount(theWindow.TextSpecialTaxAmount.Text)
                ' The insurance and delivery cost results are kept as one sum, written as
                ' InsurranceDelivry.
                InsurranceDelivry = GetAmount(theWindow.TextInsuranceTotal.Text) + GetAmount(theWindow.TextDelivryCostTotal.Text)
                TotalAmount = GetAmount(theWindow.TextTotalTotal.Text)

                FunctionResult = True
            Catch ex As Exception
                ' Fields set before the failing step keep their new values; only the step number
                ' tells how far the read went.
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- setting values from window operation failed: ERR-#" & ErrorStep & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Reads the discounts, taxes, charges and deposit of the dialog. A special tax is kept only
        ''' while its box is ticked.
        ''' </summary>
        Public Sub SetFromWindowTax(ByRef theWindow As InvoiceDialog)
            ' Any failure of one line stops the remaining lines and is only logged, so the
            ' caller's SetFromWindow still goes on.
            Try
                If theWindow Is Nothing Then Exit Sub
                With theWindow
                    ' The discounts, insurance and delivery cost have no label box, so their Label
                    ' stays Nothing.
                    DiscountWithout = GetTax(Nothing, .TextDiscountNoTaxPercent, .TextDiscountNoTaxAmount, .TextDiscountNoTaxResult, .CheckDiscountNoTax)
                    DiscountWith = GetTax(Nothing, .TextDiscountTotalPercent, .TextDiscountTotalAmount, .TextDiscountTotalResult, .CheckDiscountTotal)
                    Insurrance = GetTax(Nothing, .TextInsurancePercent, .TextInsuranceAmount, .TextInsuranceTotal, .CheckInsurance)
                    Delivry = GetTax(Nothing, .TextDelivryCostPercent, .TextDelivryCostAmount, .TextDelivryCostTotal, .CheckDelivryCost)
                    ' The amount box is also passed as the result box, so the same box is read
                    ' whether or not the check box is ticked.
                    DelivryTax = GetTax(.TextDelivryTaxLabel, .TextDelivryTaxPercent, .TextDelivryAmountTax, .TextDelivryAmountTax, .CheckDelivryTax)
                    Service = GetTax(.TextOtherCost, .TextOtherCostPercent, .TextOtherCostAmount, .TextOtherCostTotal, .CheckOtherCost)
                    Deposit = GetTax(.TextDeposit, .TextDepositPercent, .TextDepositAmount, .TextDepositTotal, .CheckDeposit)
                    ' An unticked special tax is set to Nothing, so PushToXml writes no element
                    ' for it. A ticked one gets Nothing as its check box, which makes its percent
                    ' rule.
                    SpecificTax1 = If(.CheckSpecialTax1.Checked, GetTax(.TextSpecialTaxLabel1, .TextSpecialTax1, .TextSpecialTaxAmount1, .TextSpecialTaxAmount1, Nothing), Nothing)
                    SpecificTax2 = If(.CheckSpecialTax2.Checked, GetTax(.TextSpecialTaxLabel2, .TextSpecialTax2, .TextSpecialTaxAmount2, .TextSpecialTaxAmount2, Nothing), Nothing)
                    SpecificTax3 = If(.CheckSpecialTax3.Checked, GetTax(.TextSpecialTaxLabel3, .TextSpecialTax3, .TextSpecialTaxAmount3, .TextSpecialTaxAmount3, Nothing), Nothing)
                End With
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- setting tax values from window operation failed.|" & ex.Message, False, False, True, True)
            End Try
        End Sub

        ''' <summary>A special tax (no check box) is a rate, so its percent rules.</summary>
        Private Function GetTax(theLabel As TextBox, thePercent As TextBox, theAmount As TextBox, theResult As TextBox, theCheck As CheckBox) As ClassInvoiceTax
            ' A missing check box counts as ticked. For example, a ticked discount with percent 10
            ' and result 12.50 gives Percent 10, Amount 12.50 and PercentPriority True. Unticked,
            ' Amount comes from the typed amount box instead.
            Dim percentRules As Boolean = theCheck Is Nothing OrElse theCheck.Checked
            Return New ClassInvoiceTax With {.Label = If(theLabel Is Nothing, Nothing, theLabel.Text),
                                             .Percent = GetAmount(thePercent.Text),
                                             .Amount = GetAmount(If(percentRules, theResult, theAmount).Text),
                                             .PercentPriority = percentRules}
        End Function

        ''' <summary>The dialog shows amounts with FormatCurrency; anything not numeric counts as 0.</summary>
        Private Function GetAmount(theText As String) As Decimal
            ' IsNumeric and CDec both follow the current culture, so currency text shown by
            ' FormatCurrency reads back as its number. Nothing, empty or other text gives 0.
            Return If(IsNumeric(theText), CDec(theText), 0D)
        End Function
#End Region

#Region "Xml"
        ''' <summary>
        ''' Loads the invoice whose id is idInvoice under /Root/theRoot. After a successful read, a
        ''' setId above zero replaces the loaded Id (a duplicate).
        ''' </summary>
        Public Function SetFromXml(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, idInvoice As Long, Optional theRoot As String = XmlInvoices, Optional setId As Long = 0) As Boolean
            ' Returns False at once for a missing document or an id of zero or less, without
            ' touching this object.
            Dim FunctionResult As Boolean = False
            If theXml Is Nothing OrElse idInvoice <= 0 Then Return False
            ' The document's auto load and save flags are saved here, turned off during the read,
            ' and restored in Finally even after an exception.
            Dim currentAutoLoad As Boolean = theXml.AutoFileLoading
            Dim currentAutoSave As Boolean = theXml.AutoFileSaving
            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                Dim thePath As String = XmlRootSep & theRoot
                ' The root check must be non-negative and the Invoice check positive before
                ' searching for the record.
                If theXml.isPathExist(thePath, True) >= 0 AndAlso theXml.isPathExist(thePath & "/" & XmlInvoice, False) > 0 Then
                    ' A node that is not found is handed on as Nothing, which SetFromXmlNode
                    ' rejects, so the result stays False.
                    If SetFromXmlNode(theXml, theXml.FindElement(thePath, XmlInvoice, "id", idInvoice.ToString)) Then
                        ' Only a successful read is renumbered. This lets a copy of the record be
                        ' loaded under a new Id before it is pushed.
                        If setId > 0 Then Id = setId
                        FunctionResult = True
                    End If
                End If
            Catch ex As Exception
                ' The failing id is put into the message; the auto flags are restored by Finally
                ' below.
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- data seting from id failed: " & CStr(idInvoice) & "|" & ex.Message, False, False, True, True)
            Finally
                theXml.AutoFileLoading = currentAutoLoad
                theXml.AutoFileSaving = currentAutoSave
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Reads an Invoice element, in the layout PushToXml writes. The id attribute is required.
        ''' </summary>
        Public Function SetFromXmlNode(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, theNode As Xml.XmlNode) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If theNode Is Nothing Then Exit Try
                ' The id is the only required part. Without it the node is rejected before any
                ' field of this object changes.
                Dim theValue As String = GetText(theNode, "@id")
                If Len(theValue) <= 0 Then
                    LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to load Invoice node with empty: id" & "|" & theNode.Name, False, False, True, True)
                    Exit Try
                End If
                ' CLng throws on text that is not a number, which ends the read here with False
                ' and nothing else changed.
                Id = CLng(theValue)
                theValue = GetText(theNode, "@created")
                ' Written with Date.ToString by PushToXml and read back with IsDate and CDate, so
                ' both sides depend on the same culture. Bad or missing dates become Now.
                Created = If(IsDate(theValue), CDate(theValue), Now)
                theValue = GetText(theNode, "@changed")
                Changed = If(IsDate(theValue), CDate(theValue), Now)
                theValue = GetText(theNode, "@Personal")
                ' Personal and Reminder keep their current values when the attribute is absent.
                ' CBool reads the True and False text that Boolean.ToString writes.
                If Len(theValue) > 0 Then Personal = CBool(theValue)
                theValue = GetText(theNode, "@Reminder")
                If Len(theValue) > 0 Then Reminder = CBool(theValue)
                theValue = GetText(theNode, "@type")
                ' No list is passed, so only the enum name or number written by PushToXml can
                ' match.
                If Len(theValue) > 0 Then DocumentType = GetInvoiceType(theValue, Nothing)
                theValue = GetText(theNode, "@status")
                If Len(theValue) > 0 Then DocumentStatus = GetInvoiceStatus(theValue, Nothing)

                ' A missing element gives Nothing, so these text fields are cleared rather than
                ' kept.
                DocumentId = GetText(theNode, "Document_id")
                Title = GetText(theNode, "Title")
                InternalRef = GetText(theNode, "Reference")
                If IsDate(GetText(theNode, "Date")) Then OfficialDate = CDate(GetText(theNode, "Date"))
                Notes = GetText(theNode, "Notes")
                PrivateNotes = GetText(theNode, "PrivateNotes")
                ' The Logo element holds Base64 text as PushToXml writes it. Without the element,
                ' Photo keeps its current value.
                If theNode.SelectSingleNode("Logo") IsNot Nothing Then Photo = Convert.FromBase64String(GetText(theNode, "Logo"))

                ListQuantity = GetAmount(GetText(theNode, XmlQuantity))
                ' ListAmount and TotalAmount sit one level deeper because PushToXml writes them
                ' through PushTax, which nests the value in an Amount child.
                ListAmount = GetAmount(GetText(theNode, XmlAmount & "/" & XmlAmount))
                DiscountTotal = GetAmount(GetText(theNode, "TotalDiscount"))
                VatTotal = GetAmount(GetText(theNode, "TotalVAT"))
                InsurranceDelivry = GetAmount(GetText(theNode, "InsurranceDelivry"))
                TotalAmount = GetAmount(GetText(theNode, "TotalAmount/" & XmlAmount))
                ' Each line is Nothing when its element is absent, matching PushTax, which writes
                ' nothing for a Nothing line.
                DiscountWithout = GetTax(theNode, "DiscountWithout")
                DiscountWith = GetTax(theNode, "DiscountWith")
                SpecificTax1 = GetTax(theNode, "SpecificTax1")
                SpecificTax2 = GetTax(theNode, "SpecificTax2")
                SpecificTax3 = GetTax(theNode, "SpecificTax3")
                Insurrance = GetTax(theNode, XmlInsurrance)
                Delivry = GetTax(theNode, XmlDelivry)
                DelivryTax = GetTax(theNode, "DelivryTax")
                Service = GetTax(theNode, XmlService)
                Deposit = GetTax(theNode, "Deposit")

                If theCategory Is Nothing Then theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, XmlService)
                ' The category reads its part from this same Invoice node.
                theCategory.SetFromXmlNode(theXml, theNode)

                ' Customs are only replaced when the element exists; otherwise the current
                ' customDetail stays.
                If theNode.SelectSingleNode("Customs") IsNot Nothing Then
                    customDetail = New Dictionary(Of String, String)
                    If Not theXml.XmlSetDictionaryList(theNode.SelectSingleNode("Customs"), customDetail) Then logIt("Unable to load Xml customs list.")
                End If

                ' Addresses are cleared, unlike customs, so a record without them has no addresses
                ' after loading.
                Addresses = Nothing
                If theNode.SelectSingleNode("Addresses") IsNot Nothing Then
                    Addresses = New Dictionary(Of String, LibraryGlobal.ListViewMgnt.ListViewStore)
                    For Each anAddressNode As Xml.XmlNode In theNode.SelectSingleNode("Addresses").ChildNodes
                        Dim anAddress As New LibraryGlobal.ListViewMgnt.ListViewStore(logActivity)
                        ' The element name is the role. The indexer means a later element with the
                        ' same name replaces an earlier one, and one that fails to load is
                        ' skipped.
                        If anAddress.SetFromXmlNode(theXml, anAddressNode) Then Addresses(anAddressNode.Name) = anAddress
                    Next
                End If

                ProductService = Nothing
                If theNode.SelectSingleNode("Grid") IsNot Nothing Then
                    ' The table is rebuilt from the Xml alone, with columns added as cell names
                    ' first appear. Every column is text, whatever type the dialog grid used.
                    ProductService = New DataTable(XmlService)
                    For Each aRowNode As Xml.XmlNode In theNode.SelectSingleNode("Grid").ChildNodes
                        Dim aRow As DataRow = ProductService.NewRow
                        For Each aCell As Xml.XmlNode In aRowNode.ChildNodes
                            ' DecodeName reverses the EncodeLocalName used by PushToXml. For
                            ' example, Unit_x0020_Price becomes "Unit Price" again.
                            Dim theName As String = Xml.XmlConvert.DecodeName(aCell.Name)
                            If Not ProductService.Columns.Contains(theName) Then ProductService.Columns.Add(theName)
                            aRow(theName) = aCell.InnerText
                        Next
                        ' A row missing a cell leaves that column as DBNull in this row.
                        ProductService.Rows.Add(aRow)
                    Next
                End If

                FunctionResult = True
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- setting Invoice object from Xml Node failed" & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' The path is XPath relative to theNode. A missing node gives Nothing, not an empty
        ''' string, which callers test with Len or IsDate.
        ''' </summary>
        Private Function GetText(theNode As Xml.XmlNode, thePath As String) As String
            Dim theSubNode As Xml.XmlNode = theNode.SelectSingleNode(thePath)
            Return If(theSubNode Is Nothing, Nothing, theSubNode.InnerText)
        End Function

        Private Function GetTax(theNode As Xml.XmlNode, theName As String) As ClassInvoiceTax
            ' A missing element gives Nothing, so a line that was never pushed stays absent after
            ' a load.
            If theNode.SelectSingleNode(theName) Is Nothing Then Return Nothing
            Return New ClassInvoiceTax With {.Label = GetText(theNode, theName & "/Label"),
                                             .Amount = GetAmount(GetText(theNode, theName & "/" & XmlAmount)),
                                             .Percent = GetAmount(GetText(theNode, theName & "/Percent")),
                                             .PercentPriority = GetText(theNode, theName & "/PercentPriority") = Boolean.TrueString}
        End Function

        ''' <summary>
        ''' Writes this invoice under /Root/theRoot. By default the stored node with this Id is
        ''' deleted first, so a push replaces the record.
        ''' </summary>
        Public Function PushToXml(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, Optional dontDeletePrevious As Boolean = False, Optional theRoot As String = XmlInvoices) As Boolean
            ' Returns False at once for a missing document. Otherwise the auto load and save flags
            ' are off during the write and restored in Finally.
            Dim FunctionResult As Boolean = False
            If theXml Is Nothing Then Return False
            Dim currentAutoLoad As Boolean = theXml.AutoFileLoading
            Dim currentAutoSave As Boolean = theXml.AutoFileSaving
            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                Dim thePath As String = XmlRootSep & theRoot
                ' By default the old record with this Id is removed first. If that removal fails,
                ' nothing is written and the result stays False.
                If Not dontDeletePrevious Then
                    If Not DeleteXmlNode(theXml, theRoot) Then
                        LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to push values to Xml Invoice database" & "|" & "deleting operation failed from: " & thePath, False, False, True, True)
                        Exit Try
                    End If
                Else
                    ' When the old node is kept, this only makes sure the path exists before the
                    ' new node is added. Its result is not checked.
                    theXml.isPathExist(thePath & "/" & XmlInvoice, True, thePath)
                End If

                ' The node is built first and only attached to the document by AddNode at the end,
                ' so a failure in between adds nothing.
                Dim theNode As Xml.XmlNode = theXml.CreateNode(thePath, XmlInvoice)
                If theNode Is Nothing Then
                    LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to add invoice node.|" & thePath & "/" & XmlInvoice, False, False, True, True)
                    Exit Try
                End If
                ' The id is always written, because SetFromXmlNode refuses a node without it.
                theXml.SetAttribute(theNode, theXml.CreateAttribute("id", Id.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("created", Created.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("changed", Changed.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("Personal", Personal.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("Reminder", Reminder.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("type", DocumentType.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("status", DocumentStatus.ToString))

                ' Empty text is not written, and SetFromXmlNode turns a missing element back into
                ' Nothing.
                If Len(DocumentId) > 0 Then theXml.AddElement(theNode, "Document_id", DocumentId, , "id")
                If Len(Title) > 0 Then theXml.AddElement(theNode, "Title", Title, , "id")
                If Len(InternalRef) > 0 Then theXml.AddElement(theNode, "Reference", InternalRef, , "id")
                ' Always written, in the short date form of the current culture. SetFromXmlNode
                ' reads it back with CDate.
                theXml.AddElement(theNode, "Date", OfficialDate.ToShortDateString, , "id")
                If Len(Notes) > 0 Then theXml.AddElement(theNode, "Notes", Notes, , "id")
                If Len(PrivateNotes) > 0 Then theXml.AddElement(theNode, "PrivateNotes", PrivateNotes, , "id")
                ' The logo is stored as Base64 text in one element; SetFromXmlNode converts it
                ' back to bytes.
                If Photo IsNot Nothing Then theXml.AddElement(theNode, "Logo", Convert.ToBase64String(Photo, 0, Photo.Length), , "id")

                ' The invoice table reads these totals.
                theXml.AddElement(theNode, XmlQuantity, ListQuantity.ToString, , "id")
                ' Wrapping the amount in a ClassInvoiceTax nests it as Amount/Amount, next to an
                ' unused Percent of 0 and a PercentPriority of False.
                PushTax(theNode, XmlAmount, New ClassInvoiceTax With {.Amount = ListAmount})
                theXml.AddElement(theNode, "TotalDiscount", DiscountTotal.ToString, , "id")
                theXml.AddElement(theNode, "TotalVAT", VatTotal.ToString, , "id")
                theXml.AddElement(theNode, "InsurranceDelivry", InsurranceDelivry.ToString, , "id")
                PushTax(theNode, "TotalAmount", New ClassInvoiceTax With {.Amount = TotalAmount})
                ' Lines that are Nothing write no element.
                PushTax(theNode, "DiscountWithout", DiscountWithout)
                PushTax(theNode, "DiscountWith", DiscountWith)
                PushTax(theNode, "SpecificTax1", SpecificTax1)
                PushTax(theNode, "SpecificTax2", SpecificTax2)
                PushTax(theNode, "SpecificTax3", SpecificTax3)
                PushTax(theNode, XmlInsurrance, Insurrance)
                PushTax(theNode, XmlDelivry, Delivry)
                PushTax(theNode, "DelivryTax", DelivryTax)
                PushTax(theNode, XmlService, Service)
                PushTax(theNode, "Deposit", Deposit)

                ' Replace removes a leading /Root/ from theRoot so the category gets the bare root
                ' name. A category failure is only logged and does not stop the push.
                If theCategory IsNot Nothing AndAlso Not theCategory.PushToXml(theXml, theRoot.Replace(XmlRootSep, ""), theNode, , True) Then
                    logIt("Unable to save Categories to Xml database: " & thePath)
                End If
                ' A Nothing or empty customDetail is only logged; the invoice is still written
                ' without Customs.
                If Not theXml.XmlPushDictionaryList(theNode, thePath & "/" & XmlInvoice, customDetail, "Customs") Then
                    logIt("Customs list is empty.")
                End If

                ' Each address element is named by its role, in the layout ListViewStore reads: the Tag of
                ' its list (id]|[changed]|[Contact or Company), the role it copies, then one Item per line
                ' with its text, group and label.
                If Addresses IsNot Nothing AndAlso Addresses.Count > 0 Then
                    ' Written only when at least one role is present, since SetFromXmlNode clears
                    ' Addresses when the element is missing.
                    Dim theAddresses As Xml.XmlElement = AddChild(theNode, "Addresses")
                    For Each aRole As String In Addresses.Keys
                        Dim theAddress As Xml.XmlElement = AddChild(theAddresses, aRole)
                        If Len(Addresses(aRole).Tag) > 0 Then theAddress.SetAttribute("Tag", Addresses(aRole).Tag)
                        If Len(Addresses(aRole).equalContentThan) > 0 Then theAddress.SetAttribute("equalContentThan", Addresses(aRole).equalContentThan)
                        ' A role with no items is still written with its attributes.
                        If Addresses(aRole).Items Is Nothing Then Continue For
                        For Each anItem As ListViewItem In Addresses(aRole).Items
                            Dim theItem As Xml.XmlElement = AddChild(theAddress, "Item", anItem.Text)
                            ' Group name and header are written together so the grouping can be
                            ' rebuilt on load.
                            If anItem.Group IsNot Nothing Then theItem.SetAttribute("Group", anItem.Group.Name) : theItem.SetAttribute("GroupHeader", anItem.Group.Header)
                            ' The second column's text becomes Label and its Tag becomes Field. A
                            ' Tag of Nothing is written as empty text.
                            If anItem.SubItems.Count > 1 Then theItem.SetAttribute("Label", anItem.SubItems(1).Text) : theItem.SetAttribute("Field", If(anItem.SubItems(1).Tag, "").ToString)
                        Next
                    Next
                End If

                ' One Row per line, one element per column named by the column.
                If ProductService IsNot Nothing AndAlso ProductService.Rows.Count > 0 Then
                    ' The grid is written only when there is at least one row, so an empty table
                    ' loads back as Nothing.
                    Dim theGrid As Xml.XmlElement = AddChild(theNode, "Grid")
                    For Each aRow As DataRow In ProductService.Rows
                        Dim theRow As Xml.XmlElement = AddChild(theGrid, "Row")
                        For Each aColumn As DataColumn In ProductService.Columns
                            ' EncodeLocalName turns column names that are not valid element names,
                            ' such as ones with spaces, into legal names. Each value goes in as
                            ' text through ToString.
                            AddChild(theRow, Xml.XmlConvert.EncodeLocalName(aColumn.ColumnName), aRow(aColumn).ToString)
                        Next
                    Next
                End If

                ' The push succeeds only if the finished node is added under the root path.
                FunctionResult = theXml.AddNode(thePath, theNode)
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- data pushing to Xml Doc failed." & "|" & ex.Message, False, False, True, True)
            Finally
                theXml.AutoFileLoading = currentAutoLoad
                theXml.AutoFileSaving = currentAutoSave
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' The child is created by the parent's own document, so it can be appended there. A
        ''' Nothing value leaves the element empty, while text is escaped by InnerText.
        ''' </summary>
        Private Function AddChild(theParent As Xml.XmlNode, theName As String, Optional theValue As String = Nothing) As Xml.XmlElement
            Dim theChild As Xml.XmlElement = theParent.OwnerDocument.CreateElement(theName)
            If theValue IsNot Nothing Then theChild.InnerText = theValue
            theParent.AppendChild(theChild)
            Return theChild
        End Function

        ''' <summary>
        ''' A Nothing line writes no element, which the Xml GetTax reads back as Nothing.
        ''' </summary>
        Private Sub PushTax(theNode As Xml.XmlNode, theName As String, theTax As ClassInvoiceTax)
            If theTax Is Nothing Then Exit Sub
            Dim theTaxNode As Xml.XmlElement = AddChild(theNode, theName)
            ' Label is skipped when empty, but Amount, Percent and PercentPriority are always
            ' written.
            If Len(theTax.Label) > 0 Then AddChild(theTaxNode, "Label", theTax.Label)
            AddChild(theTaxNode, XmlAmount, theTax.Amount.ToString)
            AddChild(theTaxNode, "Percent", theTax.Percent.ToString)
            AddChild(theTaxNode, "PercentPriority", theTax.PercentPriority.ToString)
        End Sub

        ''' <summary>
        ''' Removes this object's node, matched by Id. True whenever the invoice path exists, even
        ''' when no node had this id (a new record).
        ''' </summary>
        Public Function DeleteXmlNode(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, Optional theRoot As String = XmlInvoices) As Boolean
            ' Returns False for a missing document. The auto flags are switched off and restored
            ' as in the other Xml methods.
            Dim FunctionResult As Boolean = False
            If theXml Is Nothing Then Return False
            Dim currentAutoLoad As Boolean = theXml.AutoFileLoading
            Dim currentAutoSave As Boolean = theXml.AutoFileSaving
            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                Dim thePath As String = XmlRootSep & theRoot
                ' When Invoice elements exist, this one is removed by its id. A record that is not
                ' found is only logged, so PushToXml can go on with a new record.
                If theXml.isPathExist(thePath & "/" & XmlInvoice, True, thePath) > 0 Then
                    If Not theXml.DeleteElement(thePath, XmlInvoice, "id", Id.ToString) Then logIt("Xml invoice node is not deleted: " & Id.ToString)
                    FunctionResult = True
                Else
                    ' With no Invoice element yet, the result only depends on the root path check,
                    ' which lets the first push into an empty root go ahead.
                    FunctionResult = theXml.isPathExist(thePath, True) >= 0
                End If
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- data deleting to Xml Doc failed." & "|" & ex.Message, False, False, True, True)
            Finally
                theXml.AutoFileLoading = currentAutoLoad
                theXml.AutoFileSaving = currentAutoSave
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' For the web view: the address element of theAddress becomes its plain lines, each named by
        ''' its group (Identity, Address...).
        ''' </summary>
        Private Sub SetSimplifiedAddress(theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, theNode As Xml.XmlNode, theAddress As String)
            Try
                ' theAddress is the role name, read as a child of theNode.
                Dim theAddressNode As Xml.XmlNode = theNode.SelectSingleNode(theAddress)
                If theAddressNode Is Nothing Then Exit Sub
                Dim theStore As New LibraryGlobal.ListViewMgnt.ListViewStore(logActivity)
                Dim theList As New ListView
                ' The element goes through the same ListViewStore load used for editing, then into
                ' a ListView so items carry their groups. If either step fails, the original
                ' element is left in place.
                If Not theStore.SetFromXmlNode(theXml, theAddressNode) OrElse Not theStore.SetTo(theList) Then Exit Sub
                Dim theSimple As Xml.XmlElement = theNode.OwnerDocument.CreateElement(theAddress)
                For Each anItem As ListViewItem In theList.Items
                    ' Each non-empty line becomes an element named after its group, or Line when
                    ' it has none. For example, "Paris" in group Address becomes an Address
                    ' element holding Paris.
                    If Len(anItem.Text) > 0 Then AddChild(theSimple, Xml.XmlConvert.EncodeLocalName(If(anItem.Group Is Nothing, "Line", anItem.Group.Name)), anItem.Text)
                Next
                ' The simplified element takes the place of the stored one inside theNode, keeping
                ' its role name.
                theNode.ReplaceChild(theSimple, theAddressNode)
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- simplifying Xml address failed: " & theAddress & "|" & ex.Message, False, False, True, True)
            End Try
        End Sub

        ''' <summary>
        ''' For the web view: the lines lose their internal columns and show prices as currency.
        ''' </summary>
        Private Sub SetSimplifiedGrid(theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, theNode As Xml.XmlNode, theName As String)
            Try
                Dim theGrid As Xml.XmlNode = theNode.SelectSingleNode(theName)
                If theGrid Is Nothing Then Exit Sub
                ' Each child of the grid element is handled as one row.
                For Each aRow As Xml.XmlNode In theGrid.ChildNodes
                    ' ToList takes a copy of the matches before any cell is removed, so removing
                    ' does not disturb the loop.
                    For Each aCell As Xml.XmlNode In aRow.SelectNodes("ID|DateCreated|DateChanged|CategoryList").Cast(Of Xml.XmlNode).ToList
                        aRow.RemoveChild(aCell)
                    Next
                    For Each aCell As Xml.XmlNode In aRow.SelectNodes("Price|Total")
                        ' FormatCurrency uses the current culture. Cells that are not numeric, or
                        ' were already formatted, are left as they are.
                        If IsNumeric(aCell.InnerText) Then aCell.InnerText = FormatCurrency(CDec(aCell.InnerText))
                    Next
                Next
            Catch ex As Exception
                ' The grid's name is given in the log, and the node stays as far as it had been
                ' changed.
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- simplifying Xml grid failed: " & theName & "|" & ex.Message, False, False, True, True)
            End Try
        End Sub
#End Region

    End Class

End Module
