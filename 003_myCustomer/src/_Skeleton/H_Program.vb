' Scaffold (group H, the program's own gaps): placeholder declarations only, replaced as a whole by the real code.

Partial Module InvoiceMgnt

    ''' <summary>Name of the invoices element.</summary>
    Public Const XmlInvoices As String = "Invoices"
    ''' <summary>Name of an invoice element.</summary>
    Public Const XmlInvoice As String = "Invoice"
    ''' <summary>Class name of the invoice database labels.</summary>
    Public Const XmlInvoiceDB As String = "InvoiceDB"
    ''' <summary>Path of the invoices element.</summary>
    Public Const XmlInvoicePath As String = "/Root/Invoices"
    ''' <summary>Root path separator.</summary>
    Public Const XmlRootSep As String = "/Root/"
    ''' <summary>Count attribute.</summary>
    Public Const XmlCount As String = "count"
    ''' <summary>Delivery address.</summary>
    Public Const XmlDelivry As String = "Delivry"
    ''' <summary>Recipient address.</summary>
    Public Const XmlRecipient As String = "Recipient"
    ''' <summary>Shipper address.</summary>
    Public Const XmlShipper As String = "Shipper"
    ''' <summary>Quote.</summary>
    Public Const XmlQuote As String = "Quote"
    ''' <summary>Receipt.</summary>
    Public Const XmlReceipt As String = "Receipt"
    ''' <summary>Order.</summary>
    Public Const XmlOrder As String = "Order"
    ''' <summary>Service.</summary>
    Public Const XmlService As String = "Service"
    ''' <summary>Undefined status.</summary>
    Public Const XmlUndefined As String = "Undefined"
    ''' <summary>Working status.</summary>
    Public Const XmlWorking As String = "Working"
    ''' <summary>Differed status.</summary>
    Public Const XmlDiffered As String = "Differed"
    ''' <summary>Finished status.</summary>
    Public Const XmlFinished As String = "Finished"
    ''' <summary>Free of charge status.</summary>
    Public Const XmlFreecharge As String = "Freecharge"
    ''' <summary>Unpaid status.</summary>
    Public Const XmlUnpaid As String = "Unpaid"
    ''' <summary>Amount column.</summary>
    Public Const XmlAmount As String = "Amount"
    ''' <summary>Insurance column.</summary>
    Public Const XmlInsurrance As String = "Insurrance"
    ''' <summary>Quantity column.</summary>
    Public Const XmlQuantity As String = "Quantity"
    ''' <summary>Total column.</summary>
    Public Const XmlTotal As String = "Total"

    ''' <summary>Label index of the first invoice type.</summary>
    Public Const InvoiceTypeLanguageIndex As Integer = 10
    ''' <summary>Label index of the first invoice status.</summary>
    Public Const InvoiceStatusLanguageIndex As Integer = 20
    ''' <summary>First and last invoice type ids.</summary>
    Public ReadOnly IdLabelType As Integer() = {0, 4}
    ''' <summary>First and last invoice status ids.</summary>
    Public ReadOnly IdLabelStatus As Integer() = {0, 5}
    ''' <summary>First label index of each category level.</summary>
    Public ClassInvoiceIdCategory(1) As Integer

    ''' <summary>Levels of the invoice categories.</summary>
    Public Enum CategoryLevel
        Category = 0
        Specialty = 1
    End Enum

    ''' <summary>Type of a label or of a type name.</summary>
    Public Function GetInvoiceType(theValue As String, theList As Collection) As InvoiceType
        Throw New NotImplementedException()
    End Function

    ''' <summary>Status of a label or of a status name.</summary>
    Public Function GetInvoiceStatus(theValue As String, theList As Collection) As InvoiceStatus
        Throw New NotImplementedException()
    End Function

    ''' <summary>A tax or charge line of an invoice.</summary>
    Public Class ClassInvoiceTax
        ''' <summary>Label.</summary>
        Public Property Label As String
        ''' <summary>Amount.</summary>
        Public Property Amount As Decimal
        ''' <summary>Percent.</summary>
        Public Property Percent As Decimal
        ''' <summary>True when the percent rules over the amount.</summary>
        Public Property PercentPriority As Boolean
    End Class

    Partial Class ClassInvoiceView

        ''' <summary>Addresses by role.</summary>
        Public Property Addresses As Dictionary(Of String, LibraryGlobal.ListViewMgnt.ListViewStore)
        ''' <summary>Categories.</summary>
        Public Property theCategory As LibraryGlobal.ClassCategoryMgnt.ClassCategory
        ''' <summary>Title.</summary>
        Public Property Title As String
        ''' <summary>Document type.</summary>
        Public Property DocumentType As InvoiceType
        ''' <summary>Document status.</summary>
        Public Property DocumentStatus As InvoiceStatus
        ''' <summary>Document number.</summary>
        Public Property DocumentId As String
        ''' <summary>Internal reference.</summary>
        Public Property InternalRef As String
        ''' <summary>Official date.</summary>
        Public Property OfficialDate As Date
        ''' <summary>Notes.</summary>
        Public Property Notes As String
        ''' <summary>Private notes.</summary>
        Public Property PrivateNotes As String
        ''' <summary>Private record.</summary>
        Public Property Personal As Boolean
        ''' <summary>Reminder.</summary>
        Public Property Reminder As Boolean
        ''' <summary>Logo.</summary>
        Public Property Photo As Byte()
        ''' <summary>Custom values.</summary>
        Public Property customDetail As Dictionary(Of String, String)
        ''' <summary>Products and services lines.</summary>
        Public Property ProductService As DataTable
        ''' <summary>Specific tax 1.</summary>
        Public Property SpecificTax1 As ClassInvoiceTax
        ''' <summary>Specific tax 2.</summary>
        Public Property SpecificTax2 As ClassInvoiceTax
        ''' <summary>Specific tax 3.</summary>
        Public Property SpecificTax3 As ClassInvoiceTax
        ''' <summary>Discount with taxes.</summary>
        Public Property DiscountWith As ClassInvoiceTax
        ''' <summary>Discount without taxes.</summary>
        Public Property DiscountWithout As ClassInvoiceTax

        ''' <summary>Reads the invoice of an id.</summary>
        Public Function SetFromXml(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, idInvoice As Long, Optional theRoot As String = XmlInvoices, Optional setId As Long = 0) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Reads the invoice from a node.</summary>
        Public Function SetFromXmlNode(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, theNode As Xml.XmlNode) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Writes the invoice.</summary>
        Public Function PushToXml(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, Optional dontDeletePrevious As Boolean = False, Optional theRoot As String = XmlInvoices) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Deletes the invoice node.</summary>
        Public Function DeleteXmlNode(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, Optional theRoot As String = XmlInvoices) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Reads the invoice from its window.</summary>
        Public Function SetFromWindow(ByRef theWindow As InvoiceDialog) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Reads the taxes from the window.</summary>
        Public Sub SetFromWindowTax(ByRef theWindow As InvoiceDialog)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Writes an address in the simplified output.</summary>
        Private Sub SetSimplifiedAddress(theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, theNode As Xml.XmlNode, theAddress As String)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Writes the lines in the simplified output.</summary>
        Private Sub SetSimplifiedGrid(theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, theNode As Xml.XmlNode, theName As String)
            Throw New NotImplementedException()
        End Sub

    End Class

End Module

''' <summary>Start of the program.</summary>
Module ProgramStart
    ''' <summary>Starts the program.</summary>
    Public Sub Main()
        Throw New NotImplementedException()
    End Sub
End Module

Partial Public Class AddressBookForm

    ''' <summary>New invoice for a contact or company.</summary>
    Private Sub AddInvoice(theId As String, theType As String)
        Throw New NotImplementedException()
    End Sub

    ''' <summary>Shows an invoice as a web page.</summary>
    Private Function DisplayHtmlInvoice(theId As String, Optional XslFile As String = Nothing, Optional displayPrivate As Boolean = True) As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>Follows the selection of the invoice grid.</summary>
    Private Function InvoiceSelectionChanged() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>Fills the invoice categories.</summary>
    Private Sub SetInvoiceCategory(Optional forceReload As Boolean = False)
        Throw New NotImplementedException()
    End Sub

    ''' <summary>Extended search of the invoices.</summary>
    Private Sub ExtendedInvoiceSearch()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>Extended search of the prospects.</summary>
    Private Sub ExtendedProspectSearch()
        Throw New NotImplementedException()
    End Sub

End Class
