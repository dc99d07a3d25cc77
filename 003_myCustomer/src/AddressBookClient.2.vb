' Sets up a client window for remote address books and the HTTP headers it sends. The constructor
' stores the main directory and tracing flag, then loads localized labels. It registers default
' address book and contact labels, and builds extra headers through SetLicenceHeaders and
' OtherHeadersAdd. Every handler sends its failures to ErrorListMgnt instead of throwing. On
' closing, the selected remote database and the window size are saved, and the header dictionary
' is emptied and released, so it must not be used after the form closes.
Imports System.Drawing
Imports System.Web
Imports System.Windows.Forms
Imports System.Xml
Imports LibraryGlobal
Imports LibraryTool
Imports LibraryHTTP

Partial Public Class AddressBookClient
  Inherits System.Windows.Forms.Form

#Region "Windows Form Designer controls"
  'Required by the Windows Form Designer

#End Region

#Region "Class Constants"
#End Region

#Region "Class declarations"
  ''' <summary>
  ''' Set only by the constructor and false by default, so LogIt writes nothing unless traceActivity
  ''' was passed as True.
  ''' </summary>
  Private Property LogActivity As Boolean = False
  Private TheXmlProperties As XmlDocument = New XmlDocument()
  ''' <summary>
  ''' Becomes Nothing once the form closes, so any later use must check it first.
  ''' </summary>
  Private OtherHeaders As Dictionary(Of String, String) = New Dictionary(Of String, String)()
  Private Property CurrentMainDir As String = Nothing
#End Region

#Region "Class functions"
#Region "Private functions"
  ''' <summary>
  ''' Exceptions raised by the logger are turned into error list entries that carry the text being
  ''' logged, so a call to LogIt never throws back to its caller.
  ''' </summary>
  Private Sub LogIt(theInformation As String)
    Try
      If LogActivity Then
        Call LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
      End If
    Catch ex As Exception
      Call ErrorListMgnt.AddError("DBnetworkDlg- unable to log information: " + theInformation + "|" + ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
    End Try
  End Sub

#End Region

#Region "Public functions"
  Public Sub New(theMainDir As String, Optional traceActivity As Boolean = False, Optional forceLabels As Boolean = False)
    MyBase.New

    ' If a step fails, the rest of the constructor is skipped and the error is recorded, but the
    ' form is still created, possibly with only some of its headers added.
    Try
      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      CurrentMainDir = theMainDir
      LogActivity = traceActivity

      ' Forcing a reload runs before ReadLabelWindow, so the captions are read from the freshly
      ' loaded labels.
      If forceLabels Then
        Call LogIt("Force loading Labels from Form: " + Name)
        If Not LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) Then
          Call LogIt("Unable to force current Form's labels loading: " + Name)
        End If
      End If

      ' set the form captions with current language
      If LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) = False Then
        Call LogIt("Unable to read labels' List dialog")
      End If

      ' The lists of remote records read the labels of the address book (its first object
      ' registers them) and of its contacts: no book may be open yet.
      Dim theLabels As New AddressBookManager()
      ClassContactMgnt.ClassContactDB.SetDefaultLabels()

      ' set the current licence headers
      Call SetLicenceHeaders(OtherHeaders)

      ' We add specific HTTP product headers.
      Call OtherHeadersAdd("CAM-Product", My.Application.Info.ProductName)
      ' The value is machine name, a colon, domain, a slash and user name, for example
      ' PC1:CORP/jdoe.
      Call OtherHeadersAdd("CAM-PROPERTIES", Environment.MachineName + ":" + Environment.UserDomainName + "/" + Environment.UserName)
      Call OtherHeadersAdd("CAM-Status", AppMgnt.GetArchitecture() + "/" + AppMgnt.GetSystemUptime(False, "J"))
      Call OtherHeadersAdd("CAM-HttpClient", NetWorkMgnt.GetIPAddress(Environment.MachineName, False))
      ' When no current language is set, only the backup header below, taken from the application
      ' culture, describes the language.
      If Not LanguageMgnt.currentLanguage Is Nothing Then
        Call OtherHeadersAdd("CAM-Language", LanguageMgnt.currentLanguage.currentCountry)
      End If
      Call OtherHeadersAdd("CAM-Language-backup", My.Application.Culture.TwoLetterISOLanguageName + " - " + My.Application.Culture.DisplayName)
    Catch ex As Exception
      Call ErrorListMgnt.AddError("DBnetworkDlg- allocating window dialog operation failed.|" + ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
    End Try
  End Sub
#End Region

#End Region

#Region "Control Forms events"
#Region "Program form Control Events"
  Private Sub AddressBookClient_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    Try
      ' Recomputed on every activation; when the error list has not been created, the button keeps
      ' its current state.
      If Not ErrorListMgnt.theErrorList Is Nothing Then
        StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
      End If
      Return
    Catch ex As Exception
      Call ErrorListMgnt.AddError("DBnetworkDlg- focusing program window operation failed.|" + ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
    Finally
      ' The Finally block still runs after the Return above, so the busy indicator is cleared on
      ' every activation, including failed ones.
      Call BusyMgnt.NotBusy(StatusInfoLabel, False)
    End Try
  End Sub

  Private Sub AddressBookClient_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      ' Stores the text of the first selected remote database, or an empty string when nothing is
      ' selected, under HttpServerOpenDB in the HttpNetwork section.
      Call PreferencesMgnt.SetPreferences("HttpServerOpenDB", If(ListViewRemoteDB.SelectedItems.Count > 0, ListViewRemoteDB.SelectedItems.Item(0).Text, ""), "HttpNetwork")
      Call PreferencesMgnt.SaveFormSizePrefs(Me)

      ' we delete the client items
      If Not OtherHeaders Is Nothing Then
        OtherHeaders.Clear()
        OtherHeaders = Nothing
      End If
    Catch ex As Exception
      Call ErrorListMgnt.AddError("DBnetworkDlg- closing window operation failed: |" + ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
    End Try
  End Sub

  Private Sub AddressBookClient_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    Try
      If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) Then
        Call LogIt("Unable to reload Windows' Labels: " + Me.Name)
      End If
      Return
    Catch ex As Exception
      Call ErrorListMgnt.AddError("DBnetworkDlg- opening language window operation failed.|" + ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
    Finally
      ' As with activation, the busy indicator is cleared whether or not the language key handling
      ' succeeded.
      Call BusyMgnt.NotBusy(StatusInfoLabel, False)
    End Try
  End Sub
#End Region
#End Region
End Class
