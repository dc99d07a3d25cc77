' Sets up an invoice editing dialog and offers helpers that read its controls. Each constructor
' runs the designer setup and then Initialize. Initialize takes the contact, company and product
' databases from an address book, fills the invoice type and status lists, tints the tab pages and
' stamps the creation and change dates. Form labels are registered in French and English before
' the window's labels are read. Other helpers compute the grand total from the totals boxes and
' turn an address list's tag into an id string and a default phone. Every method catches its own
' exceptions and reports them through AddError, and several then refresh the error button from the
' shared error list.
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.XmlDataMgnt

Imports ControlTabLess
Partial Public Class InvoiceDialog
    Inherits System.Windows.Forms.Form

    Private Property IsLoading As Boolean = True
    ''' <summary>
    ''' Gates logIt: when False, only calls made with forceIt set are written to the log.
    ''' </summary>
    Private Property logActivity As Boolean = False
    Public Property acceptNewCategories As Boolean = True
    Public Property myAddressBook As AddressBookManager = Nothing
    Private Property theXmlInvoiceDB As XmlMgnt = Nothing
    Public Property theCustomers As ClassContactMgnt.ClassContactDB = Nothing
    Public Property theCompanies As CompanyMgnt.ClassCompanyDB = Nothing
    Public Property theProducts As ClassProductMgnt.ClassProductDB = Nothing
    Public Property customValueList As Dictionary(Of String, Boolean) = Nothing
    Public Property ClassInvoiceDefaultCategory As Collection = Nothing
    Public Property ClassProductDefaultCategory As List(Of String) = Nothing

    ''' <summary>
    ''' The Xml store is assigned after the designer setup but before Initialize. Because any
    ''' exception is only reported, a failure can leave the dialog partly built.
    ''' </summary>
    Public Sub New(ByRef theXml As XmlMgnt, theMainDB As AddressBookManager,
                   Optional activateLog As Boolean = False, Optional forceLabels As Boolean = False,
                   Optional typeLabel() As String = Nothing, Optional ByVal statusLabel() As String = Nothing, Optional backgroundColor As String = Nothing)
        Try
            InitializeComponent()
            Me.theXmlInvoiceDB = theXml
            Call Initialize(theMainDB, activateLog, forceLabels, typeLabel, statusLabel, backgroundColor)

        Catch ex As Exception
            Call AddError("InvoiceDlg- unable to create new dialog with Xml access." & "|" & ex.Message, False, False, True)
        End Try
    End Sub

    Public Sub New(Optional ByRef theMainDB As AddressBookManager = Nothing,
                   Optional activateLog As Boolean = False, Optional forceLabels As Boolean = False,
                   Optional typeLabel() As String = Nothing, Optional ByVal statusLabel() As String = Nothing, Optional backgroundColor As String = Nothing)
        Try
            InitializeComponent()
            Call Initialize(theMainDB, activateLog, forceLabels, typeLabel, statusLabel, backgroundColor)

        Catch ex As Exception
            Call AddError("InvoiceDlg- unable to create new dialog." & "|" & ex.Message, False, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the dialog with no address book, so the product selector ends up disabled and the
    ''' type and status lists use the default labels.
    ''' </summary>
    Public Sub New(Optional activateLog As Boolean = False, Optional forceLabels As Boolean = False,
                   Optional ByVal backgroundColor As String = Nothing)
        Try
            InitializeComponent()
            Call Initialize(Nothing, activateLog, forceLabels, Nothing, Nothing, backgroundColor)

        Catch ex As Exception
            Call AddError("InvoiceDlg- unable to create new dialog." & "|" & ex.Message, False, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Can be called again after construction, because both lists are cleared before they are
    ''' refilled. When theMainDB is Nothing, the three database properties keep whatever values they
    ''' already had.
    ''' </summary>
    Public Sub Initialize(Optional ByRef theMainDB As AddressBookManager = Nothing,
                          Optional activateLog As Boolean = False, Optional forceLabels As Boolean = False,
                          Optional typeLabel() As String = Nothing, Optional ByVal statusLabel() As String = Nothing, Optional backgroundColor As String = Nothing)
        Try
            Me.logActivity = activateLog
            Me.myAddressBook = theMainDB
            If (myAddressBook IsNot Nothing) Then
                Me.theCustomers = myAddressBook.theContacts
                Me.theCompanies = myAddressBook.theCompanies
                Me.theProducts = myAddressBook.theProducts
            End If
            ' The product selector is usable only once a product database is known.
            ToolProductServiceSelect.Enabled = Not (theProducts Is Nothing)

            ' Forced so this entry is written even when activity logging is off.
            Call logIt("Initialize Dialog object with activity to: " & activateLog, True)
            Call SetMessagesLabels(forceLabels)

            ListInvoiceType.Items.Clear()
            If typeLabel IsNot Nothing Then
                For Counter As Integer = 0 To typeLabel.Length - 1
                    ListInvoiceType.Items.Add(typeLabel(Counter))
                Next
            Else
                ' With no type labels supplied, five label ids are used, 10 to 14, from the
                ' InvoiceDB class.
                For iLabel As Integer = 0 To 4
                    ListInvoiceType.Items.Add(GetClassLabel("InvoiceDB", iLabel + 10))
                Next
            End If

            ListInvoiceStatus.Items.Clear()
            If statusLabel IsNot Nothing Then
                For Counter As Integer = 0 To statusLabel.Length - 1
                    ListInvoiceStatus.Items.Add(statusLabel(Counter))
                Next
            Else
                ' With no status labels supplied, six label ids are used, 20 to 25.
                For iLabel As Integer = 0 To 5
                    ListInvoiceStatus.Items.Add(GetClassLabel("InvoiceDB", iLabel + 20))
                Next
            End If

            ' Len of Nothing is 0, so a missing colour leaves the tab pages unchanged. A
            ' non-numeric string fails in the integer conversion inside FromArgb and is reported
            ' by the Catch.
            If Len(backgroundColor) > 0 Then
                Dim theColor As Color = Color.FromArgb(backgroundColor)
                TabPageAdress.BackColor = theColor
                TabPageType.BackColor = theColor
                TabPageProduct.BackColor = theColor
                TabPageTax.BackColor = theColor
                TabPageNote.BackColor = theColor
            End If

            ' The Text holds the date formatted with message 29, and the Tag keeps the DateTime
            ' value. The change date starts as a copy of the creation date.
            ValueDateCreate.Text = Format(Now, GetMessage(29))
            ValueDateCreate.Tag = Now
            ValueDateChange.Text = ValueDateCreate.Text
            ValueDateChange.Tag = ValueDateCreate.Tag

        Catch ex As Exception
            Call AddError("InvoiceDlg- unable to initialize new dialog." & "|" & ex.Message, False, False, True)
        End Try
    End Sub

    Private Sub logIt(theInformation As String, Optional forceIt As Boolean = False)
        Try
            ' A failure in WriteTheLog is reported through AddError instead of being raised to the
            ' caller.
            If (logActivity Or forceIt) Then Call WriteTheLog(theInformation, InfoLabel)
        Catch ex As Exception
            Call AddError("InvoiceDlg- unable to log information: " & theInformation & "|" & ex.Message, False, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: first an optional forced load of the form's own labels, then registration
    ''' of the default texts, then reading the labels into the window. Reading last lets the
    ''' registered defaults be found.
    ''' </summary>
    Private Sub SetMessagesLabels(Optional forceLabels As Boolean = False)
        Try
            If (forceLabels) Then
                logIt("Force loading Labels from Form: " & Me.Name)
                If Not GetObjectForm(Me, Me.components) Then
                    logIt("Unable to force current Form's labels loading: " & Me.Name)
                End If
            End If

            SetLabelsGUI(Me.Name)

            If Not ReadLabelWindow(Me, Me.components) Then
                logIt("Unable to read Window's labels and messages: " & Me.Name)
            End If

        Catch ex As Exception
            Call AddError("InvoiceDlg- setting Messages and Labels operation failed." & "|" & ex.Message, False, False, True)
        End Try
    End Sub

    Private Sub SetLabelsGUI(theFormName As String)
        Dim theCulture As String = Nothing
        Try
            ' From here let's load the GUI labels
            logIt("Begin of setting default labels of Customer GUI.")
            ' With no language manager the method stops here, but the Finally block still logs the
            ' end message.
            If currentLanguage Is Nothing Then Call AddError("InvoiceDlg- unable to set default labels of Billing GUI." & "|" & theFormName, False, False, True) : Exit Sub

            ' The same title and message number 1 are registered for both cultures. If the
            ' registration fails, theCulture shows in the error which culture was being set.
            theCulture = "France"
            currentLanguage.SetFormTitle(theFormName, "Editeur de Facturation", theCulture)
            currentLanguage.SetFormMessage(theFormName, 1, "Séléctionnez l'adresse à utiliser :", theCulture)
            theCulture = "English"
            currentLanguage.SetFormTitle(theFormName, "Invoice Editor", theCulture)
            currentLanguage.SetFormMessage(theFormName, 1, "Select address to use:", theCulture)

        Catch ex As Exception
            Call AddError("InvoiceDlg- initializing GUI labels operation failed: " & theCulture & "|" & ex.Message, False, False, True)
        Finally
            Call logIt("End of setting default labels of Customer GUI.")
        End Try
    End Sub

    ''' <summary>
    ''' Grand total = total − discount + insurance + delivery − other costs − deposit. Any box that
    ''' is not numeric is skipped. For example, total 100, discount 10, insurance 5, delivery 8,
    ''' deposit 20 and a blank other-costs box give 83.
    ''' </summary>
    Public Sub UpdateTotalAmount()
        Try
            Dim theAmount As Decimal = Decimal.Zero
            If IsNumeric(TextTotal.Text) Then theAmount = TextTotal.Text

            If IsNumeric(TextDiscountTotalResult.Text) Then theAmount = theAmount - TextDiscountTotalResult.Text
            If IsNumeric(TextInsuranceTotal.Text) Then theAmount = theAmount + TextInsuranceTotal.Text
            If IsNumeric(TextDelivryCostTotal.Text) Then theAmount = theAmount + TextDelivryCostTotal.Text
            If IsNumeric(TextOtherCostTotal.Text) Then theAmount = theAmount - TextOtherCostTotal.Text
            If IsNumeric(TextDepositTotal.Text) Then theAmount = theAmount - TextDepositTotal.Text

            TextTotalTotal.Text = FormatCurrency(theAmount)

        Catch ex As Exception
            Call AddError("InvoiceDlg- updating total amount operation failed." & "|" & ex.Message, False, False, True)
        Finally
            ' Runs on success and on failure, so the error button always reflects whether the
            ' shared list holds errors.
            If (theErrorList IsNot Nothing) Then StatusInfoErrorButton.Enabled = theErrorList.stateErrorList()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the whole tag string, not only the id, and returns Nothing when the tag does not
    ''' match. The tag must split on "]|[" into at least three parts, and the first part must be
    ''' numeric.
    ''' </summary>
    Private Function GetIdFromAddress(theList As ListView, Optional checkTheDate As Boolean = True) As String
        GetIdFromAddress = Nothing

        Try
            If (theList Is Nothing) Then Exit Function
            If (theList.Tag Is Nothing) Then Exit Function
            If (Len(theList.Tag.ToString) <= 0) Then Exit Function
            ' With "12]|[x]|[Contact", the tag is accepted when checkTheDate is False. It is
            ' rejected when checkTheDate is True, because "x" is not a date.
            If (Split(theList.Tag.ToString, "]|[").Count < 3 OrElse
                    Not IsNumeric(Split(theList.Tag.ToString, "]|[")(0)) OrElse
                    checkTheDate AndAlso Not IsDate(Split(theList.Tag.ToString, "]|[")(1))) Then Exit Function

            GetIdFromAddress = theList.Tag.ToString

        Catch ex As Exception
            Call AddError("InvoiceDlg- getting address values operation failed." & "|" & ex.Message, False, False, True)
        Finally
            If (theErrorList IsNot Nothing) Then StatusInfoErrorButton.Enabled = theErrorList.stateErrorList()
        End Try
    End Function

    Private Function GetPhoneAddress(theList As ListView) As String
        GetPhoneAddress = Nothing
        Try
            ' We have to get the default phone
            Dim theAddress As String() = Split(GetIdFromAddress(theList, False), "]|[")
            If (theAddress Is Nothing) Then Exit Function
            If (theAddress.Length < 2) Then Exit Function

            ' A tag accepted by GetIdFromAddress always has at least three parts, so index 2
            ' exists. The third part names the kind of record, and the first part is the id used
            ' for the lookup. Any other kind returns Nothing.
            Select Case theAddress(2)
                Case "Contact"
                    If (theCustomers Is Nothing) Then Exit Function
                    ' An unknown id, or a missing contact database, leaves the result as Nothing.
                    Dim theContact As ClassContactView = theCustomers.GetContact(theAddress(0))
                    If (theContact Is Nothing) Then Exit Function
                    GetPhoneAddress = theContact.GetDefaultPhone
                Case "Company"
                    If (theCompanies IsNot Nothing) Then
                        Dim theCompany As ClassCompanyView = theCompanies.GetCompany(theAddress(0))
                        If (theCompany IsNot Nothing) Then
                            GetPhoneAddress = theCompany.GetDefaultPhone
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' The error is only reported, so the caller receives Nothing.
            Call AddError("InvoiceDlg- Getting phone of address operation failed." & "|" & ex.Message, False, False, True)
        Finally
            If (theErrorList IsNot Nothing) Then StatusInfoErrorButton.Enabled = theErrorList.stateErrorList()
        End Try
    End Function

End Class
