' Builds the company card dialog: it stores the target company id, takes its database managers
' from an optional address book, registers and reads localized labels, applies an optional
' background colour and fills the phone-type and action-status combo lists. The order in the
' constructor matters. logActivity is set before the first logIt call. Form labels are optionally
' forced, then the French and English defaults are registered, and only then are the window's
' labels read. The collections and settings are exposed as properties so the caller can read or
' replace them once the dialog exists.
Imports LibraryGlobal
Imports ZipCodeMgnt
Imports LibraryTool
Imports ClassContactMgnt
Imports CompanyMgnt
Imports ClassPersonMgnt
Imports ClassCommunicationMgnt
Imports InvoiceMgnt
Imports ClassProductMgnt

Partial Public Class CompanyDialog
  Inherits System.Windows.Forms.Form

  'Required by the Windows Form Designer

  Private _CheckAddressBefore As Boolean = False
  Private Property CheckAddressBefore() As Boolean
    Get
      Return _CheckAddressBefore
    End Get
    Set(ByVal value As Boolean)
      _CheckAddressBefore = value
    End Set
  End Property

  Private _currentId As Long = 0
  ''' <summary>
  ''' Starts at 0 and takes the companyId passed to the constructor.
  ''' </summary>
  Private Property currentId() As Long
    Get
      Return _currentId
    End Get
    Set(ByVal value As Long)
      _currentId = value
    End Set
  End Property

  ''' <summary>
  ''' Prefix for every error entry in this class, and the source name passed to WriteTheLog by
  ''' logIt.
  ''' </summary>
  Private InfoLabel As String = "CompanyDlg"
  Private _acceptNewCategories As Boolean = True
  Public Property acceptNewCategories() As Boolean
    Get
      Return _acceptNewCategories
    End Get
    Set(ByVal value As Boolean)
      _acceptNewCategories = value
    End Set
  End Property
  Private _logActivity As Boolean = False
  ''' <summary>
  ''' Gates logIt. It is False by default, so nothing is written unless the constructor receives
  ''' activateLog = True.
  ''' </summary>
  Private Property logActivity() As Boolean
    Get
      Return _logActivity
    End Get
    Set(ByVal value As Boolean)
      _logActivity = value
    End Set
  End Property
  ''' <summary>
  ''' May be Nothing. In that case the constructor leaves the five database properties unassigned
  ''' and uses HistoryView's default status list.
  ''' </summary>
  Public Property myAddressBook() As AddressBookManager
    Get
      Return _myAddressBook
    End Get
    Set(ByVal value As AddressBookManager)
      _myAddressBook = value
    End Set
  End Property

  Public Property theCustomers() As ClassContactDB
    Get
      Return _theCustomers
    End Get
    Set(ByVal value As ClassContactDB)
      _theCustomers = value
    End Set
  End Property

  Public Property theZipData() As ClassZipCodeDB
    Get
      Return _theZipData
    End Get
    Set(ByVal value As ClassZipCodeDB)
      _theZipData = value
    End Set
  End Property

  Public Property theCompanies() As ClassCompanyDB
    Get
      Return _theCompanies
    End Get
    Set(ByVal value As ClassCompanyDB)
      _theCompanies = value
    End Set
  End Property

  Public Property theInvoices() As ClassInvoiceDB
    Get
      Return _theInvoices
    End Get
    Set(ByVal value As ClassInvoiceDB)
      _theInvoices = value
    End Set
  End Property

  Public Property theProducts() As ClassProductDB
    Get
      Return _theProducts
    End Get
    Set(ByVal value As ClassProductDB)
      _theProducts = value
    End Set
  End Property

  ''' <summary>
  ''' These dictionaries are created when declared, so they are empty rather than Nothing until a
  ''' caller replaces them through the setter, which accepts any reference, Nothing included.
  ''' </summary>
  Private _addressList As New Dictionary(Of String, ClassStreetView)
  Public Property addressList() As Dictionary(Of String, ClassStreetView)
    Get
      Return _addressList
    End Get
    Set(ByVal value As Dictionary(Of String, ClassStreetView))
      _addressList = value
    End Set
  End Property

  Private _linksPro As New Dictionary(Of String, ExternalLinkMgnt.ClassExternalLink)
  Public Property linksPro() As Dictionary(Of String, ExternalLinkMgnt.ClassExternalLink)
    Get
      Return _linksPro
    End Get
    Set(ByVal value As Dictionary(Of String, ExternalLinkMgnt.ClassExternalLink))
      _linksPro = value
    End Set
  End Property

  Public Property customValueList() As Dictionary(Of String, Boolean)
    Get
      Return _customValueList
    End Get
    Set(ByVal value As Dictionary(Of String, Boolean))
      _customValueList = value
    End Set
  End Property

  Private _OutlookValues As New Dictionary(Of String, String)
  Public Property OutlookValues() As Dictionary(Of String, String)
    Get
      Return _OutlookValues
    End Get
    Set(ByVal value As Dictionary(Of String, String))
      _OutlookValues = value
    End Set
  End Property

  Public Property askBillExchange() As String
    Get
      Return _askBillExchange
    End Get
    Set(ByVal value As String)
      _askBillExchange = value
    End Set
  End Property

  ''' <summary>
  ''' Builder of the Company Dialog instance.
  ''' </summary>
  Public Sub New(ByVal companyId As Long, Optional ByRef theMainDB As AddressBookManager = Nothing, Optional ByVal activateLog As Boolean = False, Optional ByVal forceLabels As Boolean = False, Optional ByVal backgroundColor As String = Nothing)
    ' An exception at any step is only recorded in the error list, and the form is still returned
    ' with the later steps skipped. For example, a non-numeric backgroundColor makes CInt throw,
    ' so the phone labels, status list and dates stay unset.
    Try
      InitializeComponent()

      ' Must come before the first logIt call so that message already respects the caller's flag.
      logActivity = activateLog
      logIt("New Dialog object with activity to: " & activateLog)

      currentId = companyId

      myAddressBook = theMainDB
      ' All five managers come from the same address book, so they are set together or not at all.
      If myAddressBook IsNot Nothing Then
        theZipData = theMainDB.thePostalCode
        theCustomers = theMainDB.theContacts
        theCompanies = theMainDB.theCompanies
        theInvoices = theMainDB.theBills
        theProducts = theMainDB.theProducts
      End If

      ' Force the loading of all labels and messages of the form before setting local default labels
      ' (else local cache will be filled by common form labels first!)
      ' (labels and messages will be loaded and saved only if there is an empty record!)
      If (forceLabels) Then
        logIt("Force loading Labels from Form: " & Name)
        If Not LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) Then
          logIt("Unable to force current Form's labels loading: " & Name)
        End If
      End If

      ' Set language GUI before setting default information data
      SetLabelsGUI(Name, forceLabels)

      ' Set dedicated labels of the form
      ' (if record is not in the database the cache value will be loaded, and saved, with this default language)
      If Not LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) Then
        logIt("Unable to read Window's labels and messages: " & Name)
      End If

      Dim theBackColor As Drawing.Color
      ' Len of Nothing is 0, so both Nothing and an empty string keep the designer colours.
      ' Otherwise the string must parse as a signed 32-bit ARGB value. For example, "-1" gives
      ' FromArgb(-1), which is opaque white.
      If (Len(backgroundColor) > 0) Then
        theBackColor = Drawing.Color.FromArgb(CInt(backgroundColor))
        AddressContainer.Panel1.BackColor = theBackColor
        AddressContainer.Panel2.BackColor = theBackColor
        TabDetail.BackColor = theBackColor
        TabHistory.BackColor = theBackColor
        TabInvoice.BackColor = theBackColor
      End If

      ' Set specific columns for Phone and Mail list
      Dim theLabel As String = Nothing
      ' Phone labels 1 to 7 and then 8 to 17 are added to the combo in column 1 of the phone grid.
      ' Empty labels are skipped, and the Contains check keeps each text only once, so two indexes
      ' sharing a label produce a single entry. Column 1 must be a DataGridViewComboBoxColumn or
      ' the cast throws.
      For i As Integer = 1 To 7
        theLabel = LanguageMgnt.GetClassLabel("Phone", i, Nothing, False)
        If Len(theLabel) > 0 AndAlso Not CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Contains(theLabel) Then CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Add(theLabel)
      Next
      For i As Integer = 8 To 17
        theLabel = LanguageMgnt.GetClassLabel("Phone", i, Nothing, False)
        If Len(theLabel) > 0 AndAlso Not CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Contains(theLabel) Then CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Add(theLabel)
      Next

      ' Feed the Status Action list
      ColActionStatus.Items.Clear()
      ' The address book's status list takes priority. The built-in defaults are used only when no
      ' address book was supplied.
      If (myAddressBook IsNot Nothing) Then
        For Each theValue As String In myAddressBook.GetStatusHistoryList(True).Values
          ColActionStatus.Items.Add(theValue)
        Next
      Else
        For Each theValue As String In HistoryView.GetDefaultHistoryStatus()
          ColActionStatus.Items.Add(theValue)
        Next
      End If

      ' Fill in intial creation and update dates
      LabelDateCreate.Text = Format(Now, LanguageMgnt.GetMessage(29, Nothing))
      ' Tag keeps the raw DateTime, while Text shows it formatted with the pattern stored as
      ' message 29. The change date copies both values so the two labels start out identical.
      LabelDateCreate.Tag = Now
      LabelDateChange.Text = LabelDateCreate.Text
      LabelDateChange.Tag = LabelDateCreate.Tag
    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- unable to create new Company dialog.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Any failure while writing the log is added to the error list instead of being raised, so
  ''' logging never interrupts the constructor or SetLabelsGUI.
  ''' </summary>
  Private Sub logIt(theInformation As String)
    Try
      If (logActivity) Then LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Registers default French and English values for the form title and messages 1 to 5 under
  ''' theFormName. The constructor passes forceLabels as updateMsg, and that flag is handed to every
  ''' SetFormTitle and SetFormMessage call. Message numbers must match on both languages because
  ''' callers look messages up by number.
  ''' </summary>
  Private Sub SetLabelsGUI(theFormName As String, Optional updateMsg As Boolean = False)
    Dim theLanguage As String = Nothing

    Try
      logIt("Begin of setting default labels of Company GUI.")

      ' Set msgLabels, depending of local language
      If LanguageMgnt.currentLanguage Is Nothing Then
        ' Without a current language nothing can be registered, so an error is recorded and the
        ' method leaves. The Finally block still logs the end message.
        ErrorListMgnt.AddError(InfoLabel & "- unable to set default labels of Company GUI.|" & theFormName, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Exit Sub
      End If

      ' Set Company Form labels and titles 
      theLanguage = "France"
      ' The French strings come first, then the English ones. Each call targets its own language,
      ' so reordering the blocks does not change what is stored.
      LanguageMgnt.currentLanguage.SetFormTitle(theFormName, "Fiche Société", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 1, "Confirmez-vous l'initialisation des champs de saisie Adresse ?", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 2, "Plusieurs choix sont disponibles avec la Ville, sélectionnez le Code Postal à utiliser :", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 3, "Confirmez-vous la suppression de l'Adresse ?", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 4, "Attention, les dimensions de l'image ont des valeurs importantes: ", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 5, "Export réussi des données de la Société.[BR]Souhaitez-vous afficher le résultat depuis Microsoft Outlook ?", theLanguage, True, updateMsg)

      ' These English texts are the same messages 1 to 5 as the French ones above, and they must
      ' keep the same numbering.
      theLanguage = "English"
      LanguageMgnt.currentLanguage.SetFormTitle(theFormName, "Company Card", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 1, "Do you confirm Address fields clearing?", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 2, "Several choices are found with the City name, please select one of them:", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 3, "Do you confirm Address deletion?", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 4, "Warning, the image resolution is large: ", theLanguage, True, updateMsg)
      LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 5, "Successful export of Company card.[BR]Do you want to display the result from Microsoft Outlook?", theLanguage, True, updateMsg)

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- initializing form labels operation failed: " & theLanguage & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
    Finally
      ' Runs after the early Exit Sub and after an exception too, so every start message gets a
      ' matching end message when logging is on.
      logIt("End of setting default labels of Customer GUI")
    End Try

  End Sub

End Class
