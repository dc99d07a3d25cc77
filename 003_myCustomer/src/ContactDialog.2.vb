' Holds the contact dialog's database links and working lists, and prepares the dialog before it
' is shown. The constructor stores the contact id and, when an AddressBookManager is passed, takes
' its postal code, contact, company, invoice and product databases from it. It then loads the
' language labels, optionally tints the panels and tabs, and fills the title, email type, phone
' type and history status choices. The private logIt helper writes a message only when activity
' logging was enabled in the constructor or the call forces it. Failures in either method go to
' the error list instead of being thrown.
Imports LibraryGlobal

Imports CompanyMgnt
Imports InvoiceMgnt

Imports ClassContactMgnt
Imports ClassPersonMgnt

Imports ClassProductMgnt

Imports LibraryGlobal.ExternalLinkMgnt

Imports ZipCodeMgnt


Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form

#Region "Property"

    Private Property CheckAddressBefore As Boolean = False
    ''' <summary>
    ''' Set from the constructor's contactId argument.
    ''' </summary>
    Private Property currentId As Long = 0
    ''' <summary>
    ''' Read by logIt and set in the constructor before its first logIt call, so logging in New
    ''' already follows the caller's choice.
    ''' </summary>
    Private Property logActivity As Boolean = False
    Public Property acceptNewCategories As Boolean = True

    'Database links
    Public Property myAddressBook As AddressBookManager = Nothing
    ''' <summary>
    ''' These five links stay Nothing unless the constructor receives an AddressBookManager.
    ''' </summary>
    Public Property theZipData As ClassZipCodeDB = Nothing
    Public Property theCustomers As ClassContactDB = Nothing
    Public Property theCompanies As ClassCompanyDB = Nothing
    Public Property theInvoices As ClassInvoiceDB = Nothing
    Public Property theProducts As ClassProductDB = Nothing

    'Objects lists
    ''' <summary>
    ''' One stored address per type label. Every method checks for Nothing first, so without a list
    ''' the fields change only on screen.
    ''' </summary>
    Public Property addressList As New Dictionary(Of String, ClassStreetView)
    Public Property linksPro As New Dictionary(Of String, ClassExternalLink)
    ''' <summary>
    ''' Unlike the other lists, this one starts as Nothing instead of an empty dictionary.
    ''' </summary>
    Public Property customValueList As Dictionary(Of String, Boolean) = Nothing
    Public Property OutlookValues As New Dictionary(Of String, String)
    Public Property askBillExchange As String = Nothing

#End Region

#Region "New dialog"
    ''' <summary>
    ''' Create a new contact dialog
    ''' </summary>
    ''' <param name="contactId">ID of contact</param>
    ''' <param name="theMainDB">Optional- Access to all databases, only provide if likely to be use- and fill by the calling parent</param>
    ''' <param name="forceLabels">Optional- If True, force loading labels from current form (slower)</param>
    ''' <remarks>theMainDB as AddressBookManager = nothing as objects are ByRef (shared objects from calling object/dialog)</remarks>
    Public Sub New(ByVal contactId As Long, Optional ByRef theMainDB As AddressBookManager = Nothing, Optional ByVal activateLog As Boolean = False, Optional ByVal forceLabels As Boolean = False, Optional ByVal backgroundColor As String = Nothing)
        Try
            'This call is required by the designer.
            InitializeComponent()
            logActivity = activateLog

            ' Forced, so the creation message is written even when activity logging is off.
            logIt($"New Dialog object with activity to: {activateLog}", True)

            currentId = contactId
            myAddressBook = theMainDB
            If Not myAddressBook Is Nothing Then
                theZipData = theMainDB.thePostalCode
                theCustomers = theMainDB.theContacts
                theCompanies = theMainDB.theCompanies
                theInvoices = theMainDB.theBills
                theProducts = theMainDB.theProducts
            End If

            ' With forceLabels, the labels are read from the form itself first, and the same flag
            ' is passed on to SetLabelsGUI.
            If forceLabels Then
                logIt("Force loading Labels from Form: " & Me.Name)
                If Not LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) Then logIt("Unable to force current Form's labels loading: " & Me.Name)
            End If

            SetLabelsGUI(Me.Name, forceLabels)
            If Not LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) Then logIt("Unable to read labels' List dialog")

            ' Len of Nothing is 0, so a missing or empty colour leaves the designer colours. The
            ' string must be a decimal ARGB integer: "-1" gives FromArgb(-1), opaque white. A
            ' non-numeric string makes CInt throw, and the catch below then skips every later
            ' setup step.
            If Len(backgroundColor) > 0 Then
                Dim aColor As New Drawing.Color
                aColor = Drawing.Color.FromArgb(CInt(backgroundColor))
                AddressContainer.Panel1.BackColor = aColor
                AddressContainer.Panel2.BackColor = aColor
                TabIdentity.BackColor = aColor
                TabDetail.BackColor = aColor
                TabHistory.BackColor = aColor
                TabLink.BackColor = aColor
                TabInvoice.BackColor = aColor
            End If

            'Title
            For iValue As Integer = 10 To 35
                ' Form messages 10 through 35, 26 candidates, become title choices, followed by an
                ' empty entry.
                VbGUImgnt.ComboBoxCheckValue(ComboTitle, LanguageMgnt.GetFormMessage(Me.Name, iValue, Nothing, False), False, True)
            Next
            VbGUImgnt.ComboBoxCheckValue(ComboTitle, "", True, True)

            'Email and phone types
            ' The Street, Phone and Email labels (read here and by the vCard import) are registered
            ' by the first object of each.
            Dim theViews As Object() = {New ClassPersonMgnt.ClassStreetView, New ClassPersonMgnt.ClassPhoneView, New ClassPersonMgnt.ClassEmailView}
            Dim typeLabel As String = Nothing
            ' Email type labels 4 through 32. Empty labels are skipped, and Contains keeps a label
            ' text that repeats across numbers from being listed twice.
            For iType As Integer = 4 To 32
                typeLabel = LanguageMgnt.GetClassLabel("Email", iType, Nothing, False)
                If Len(typeLabel) > 0 AndAlso Not CType(DataGridEmail.Columns(1), DataGridViewComboBoxColumn).Items.Contains(typeLabel) Then
                    CType(DataGridEmail.Columns(1), DataGridViewComboBoxColumn).Items.Add(typeLabel)
                End If
            Next

            ' Phone type labels are gathered in two passes, 1 to 7 and then 8 to 17, with the same
            ' empty and duplicate checks as the email types.
            For iType As Integer = 1 To 7
                typeLabel = LanguageMgnt.GetClassLabel("Phone", iType, Nothing, False)
                If Len(typeLabel) > 0 AndAlso Not CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Contains(typeLabel) Then
                    CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Add(typeLabel)
                End If
            Next
            For iType As Integer = 8 To 17
                typeLabel = LanguageMgnt.GetClassLabel("Phone", iType, Nothing, False)
                If Len(typeLabel) > 0 AndAlso Not CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Contains(typeLabel) Then
                    CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Add(typeLabel)
                End If
            Next

            ' Cleared first so the history status choices contain only the statuses added here.
            ' They come from the manager when one was given, otherwise from HistoryView's
            ' defaults.
            ColActionStatus.Items.Clear()
            If myAddressBook IsNot Nothing Then
                For Each aStatus As String In myAddressBook.GetStatusHistoryList(True).Values
                    ColActionStatus.Items.Add(aStatus)
                Next
            Else
                For Each aStatus As String In HistoryView.GetDefaultHistoryStatus()
                    ColActionStatus.Items.Add(aStatus)
                Next
            End If

            LabelDateCreate.Text = Format$(Now(), LanguageMgnt.GetMessage(29, Nothing))
            ' The Tag keeps the DateTime value next to the text formatted with the pattern from
            ' message 29.
            LabelDateCreate.Tag = Now()

            ' A new contact starts with its change date equal to its creation date.
            LabelDateChange.Text = LabelDateCreate.Text
            LabelDateChange.Tag = LabelDateCreate.Tag

        Catch ex As Exception
            ' Any exception ends the remaining setup, but the form is still constructed and the
            ' error is recorded.
            ErrorListMgnt.AddError("ContactDialog- unable to create new Contact dialog.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.errorMessage)
        End Try
    End Sub
#End Region

    Private Sub logIt(ByVal theInformation As String, Optional forceIt As Boolean = False)
        Try
            If logActivity Or forceIt Then
                LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
            End If
        Catch ex As Exception
            ' A failure while logging is sent to the error list with the message that could not be
            ' written.
            ErrorListMgnt.AddError("ContactDialog- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.errorMessage)
        End Try
    End Sub

End Class
