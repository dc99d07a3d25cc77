Imports System.IO
Imports System.Text
Imports LibraryGlobal
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.LicenceKeyManagement
Imports LibraryGlobal.StringMgnt
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryHTTP

''' <summary>
''' Runs an HTTP request handler that serves address-book databases and server settings to remote
''' clients, each client being identified by the licence ID it sends in its headers. Short values
''' carried in headers or preferences are coded with localCode and read back with localUncode, and
''' both build the cipher the same way. A ContactServer is first built with a data folder, which
''' loads preferences, language data and the stored admin access; StartServer then registers
''' HttpDelegate with the HTTP library, so every request passes through it. HttpDelegate records the
''' caller as a ClientOfServer, checks the admin role and access, and then hands each POST body line
''' to the admin, list, category, record, ID or search handler, which open the requested database
''' through OpenNetRequestDB. Every handler answers with a plain string, either data or an "ERROR
''' nnn ..." text, and HttpDelegate ends that string with a line break.
''' </summary>
Public Module ContactServerMgnt
    ''' <summary>
    ''' Class name passed to GetClassLabel with indexes 1 to 6 to fetch the translated column titles
    ''' of the users list page.
    ''' </summary>
    Public Const CMServerClass As String = "ContactManagerServer"
    ''' <summary>
    ''' Starts every error text raised in this module, and each ContactServer takes it as its
    ''' InfoLabel in the constructor.
    ''' </summary>
    Public Const ContactServerInfoLabel As String = "CM_HttpServer"
    ''' <summary>
    ''' Passed as the first argument when the cipher is built in both localCode and localUncode;
    ''' because both use this same value, a string coded by one can be read back by the other.
    ''' </summary>
    Private Const IdValue As String = "CM_HttpServer1706"
    '---------------------------------------------------------------------------------------
    ' procedure : localUncode
    ' goal      : Value must be coded before loading the DB. Do the revert operation
    '---------------------------------------------------------------------------------------
    Function localUncode(ByVal theValue As String, Optional logActivity As Boolean = False) As String
        ' Starts from the trimmed input, so empty or whitespace-only input comes back as an empty
        ' string without building the cipher, and a failure before decryption ends leaves this
        ' trimmed input as the result.
        localUncode = Trim(theValue)
        Dim theEncrytor As LibraryGlobal.CryptMgnt.AEScryptData = Nothing
        Try
            If Len(localUncode) > 0 Then
                ' A new cipher object is built on each call and released in Finally, so no cipher
                ' state is kept between calls.
                theEncrytor = New LibraryGlobal.CryptMgnt.AEScryptData(IdValue, True, logActivity)
                If theEncrytor IsNot Nothing Then
                    localUncode = theEncrytor.UncryptString(Trim(theValue), True)
                    ' Values coded by localCode carry a length prefix and the "]:[" marker;
                    ' decrypted text without the marker is returned as it stands.
                    If InStr(localUncode, "]:[") > 0 Then
                        Dim defData = LibraryGlobal.StringMgnt.StrAfter(localUncode, "]:[")
                        If IsNumeric(LibraryGlobal.StringMgnt.StrBefore(localUncode, "]:[")) Then
                            ' The prefix gives the original length, and Left cuts the text after
                            ' the marker to that length, dropping anything beyond it. Example:
                            ' coding "abc" encrypts "3]:[abc"; here the prefix 3 is numeric, and
                            ' Left("abc", 3) returns "abc".
                            localUncode = Left(defData, CInt(LibraryGlobal.StringMgnt.StrBefore(localUncode, "]:[")))
                        Else
                            ' When the prefix is not a number it is ignored, and the whole text
                            ' after the marker is kept.
                            localUncode = defData
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            AddError(ContactServerInfoLabel & "- coding local value operation failed.|" & ex.Message, False, False, True, True)
        Finally
            theEncrytor = Nothing
        End Try
    End Function
    '---------------------------------------------------------------------------------------
    ' procedure : localCode
    ' goal      : Value must be coded before loading the DB. Do the revert operation
    '---------------------------------------------------------------------------------------
    Function localCode(ByVal theValue As String, Optional logActivity As Boolean = False) As String
        ' Empty input, Nothing included, is returned unchanged. Unlike localUncode, this function
        ' does not trim its input, so leading and trailing spaces become part of the coded value
        ' and are counted in its length prefix.
        localCode = theValue
        Dim theEncrytor As LibraryGlobal.CryptMgnt.AEScryptData = Nothing
        Try
            If Len(theValue) > 0 Then
                theEncrytor = New LibraryGlobal.CryptMgnt.AEScryptData(IdValue, True, logActivity)
                If theEncrytor IsNot Nothing Then
                    ' The length of the plain value and the "]:[" marker are placed in front
                    ' before encryption, which is the layout localUncode splits on. Example:
                    ' "secret" has 6 characters and is encrypted as "6]:[secret".
                    localCode = theEncrytor.CryptString(CStr(Len(theValue)) & "]:[" & theValue)
                End If
            End If
        Catch ex As Exception
            ' On failure the input is returned unchanged, because it was assigned as the result
            ' before any coding was tried.
            AddError(ContactServerInfoLabel & "- uncoding local value operation failed.|" & ex.Message, False, False, True, True)
        Finally
            theEncrytor = Nothing
        End Try
    End Function
    '--------------------------------------------------------------
    ' CLASS ClientOfServer
    '   To provide client values to the server
    '--------------------------------------------------------------
    Private Class ClientOfServer : Inherits ClassLogIt
        ''' <summary>
        ''' Value of the client's licence-id header; it is also the key of this client in the
        ''' server's client dictionary.
        ''' </summary>
        Public Property userId As String = Nothing
        ''' <summary>
        ''' Set back to True by each new request from the same client, and set to False when its
        ''' admin access is refused in HttpDelegate.
        ''' </summary>
        Public Property activConnexion As Boolean = True
        ''' <summary>
        ''' Time of the latest request: clientsListAdd overwrites it for a known client on each call
        ''' and appends it to accessList.
        ''' </summary>
        Public Property dateStart As Date = Now
        ''' <summary>
        ''' Set once when the object is built, so it keeps the time of the client's first request.
        ''' </summary>
        Public Property dateFirst As Date = Now
        ''' <summary>
        ''' Ten minutes after the object is built; clientsListAdd leaves it unchanged when a known
        ''' client sends another request.
        ''' </summary>
        Public Property timeLimit As Date = Now.AddMinutes(10)
        ''' <summary>
        ''' Host part of the cam-properties header, the text before the colon; it is also used to
        ''' look up networkIP when no address header was sent.
        ''' </summary>
        Public Property HostName As String = Nothing
        Public Property HostStatus As String = Nothing
        ''' <summary>
        ''' Address taken from the cam-httpclient header, or looked up from HostName while still
        ''' empty.
        ''' </summary>
        Public Property networkIP As String = Nothing
        Public Property networkMAC As String = Nothing
        ''' <summary>
        ''' Stays "LOGIN" until a request brings a cam-role header, whose value is decoded with
        ''' localUncode; HttpDelegate treats only the exact value "ADMIN" as the admin role.
        ''' </summary>
        Public Property userRole As String = "LOGIN"
        Public Property userName As String = Nothing
        Public Property userDomain As String = Nothing
        ''' <summary>
        ''' Taken from cam-language, or from cam-language-backup when the first header is absent;
        ''' the page builders only check whether it contains "France".
        ''' </summary>
        Public Property userLanguage As String = Nothing
        ''' <summary>
        ''' Created on first use by SetUserLicence and refreshed from the licence headers on each
        ''' request.
        ''' </summary>
        Public Property userLicence As LibraryGlobal.LicenceKeyManagement.ClassLicence = Nothing
        ' In case of Admin as a user, allow one Access value.
        Public Property defaultPassword As String = Nothing
        ''' <summary>
        ''' One entry per request from this client, each being the dateStart of that request; it
        ''' starts as Nothing and clientsListAdd allocates it.
        ''' </summary>
        Public accessList As List(Of DateTime) = Nothing
        '---------------------------------------------------------------------------------------
        ' procedure : SetUserLicence
        ' goal      : Set client license
        '---------------------------------------------------------------------------------------
        Public Function SetUserLicence(ByVal httpHeaders As Dictionary(Of String, String)) As Boolean
            ' Returns True only when every header present was applied; a missing dictionary
            ' returns False before anything changes.
            SetUserLicence = False
            Try
                If httpHeaders Is Nothing Then Exit Function
                ' The licence object is created once and then reused, so a header missing from a
                ' later request leaves the earlier value in place.
                If userLicence Is Nothing Then userLicence = New ClassLicence
                If userLicence Is Nothing Then Exit Function
                ' next-lines use uncode option of this module
                If httpHeaders.ContainsKey(LCase("Licence-Date")) Then userLicence.LicenceDate = httpHeaders.Item(LCase("Licence-Date"))
                ' Each header name is looked up in its lower-case form. The date, edition and name
                ' headers are copied as plain text; when both edition headers are present,
                ' licence-edition-id is applied last, so its value is the one kept.
                If httpHeaders.ContainsKey(LCase("Licence-Edition")) Then userLicence.AppEdition = httpHeaders.Item(LCase("Licence-Edition"))
                If httpHeaders.ContainsKey(LCase("Licence-Edition-id")) Then userLicence.AppEdition = httpHeaders.Item(LCase("Licence-Edition-id"))
                If httpHeaders.ContainsKey(LCase("Licence-Application-Name")) Then userLicence.AppName = httpHeaders.Item(LCase("Licence-Application-Name"))
                If httpHeaders.ContainsKey(LCase("Licence-Application-Version")) Then
                    ' The version text is split at the dot and each side is converted with CInt,
                    ' so "2.5" gives major 2 and minor 5. A part that CInt can't convert raises,
                    ' and the Catch returns False while keeping the fields already set.
                    userLicence.AppVersionMajor = CInt(LibraryGlobal.StringMgnt.StrBefore(httpHeaders.Item(LCase("Licence-Application-Version")), "."))
                    userLicence.AppVersionMinor = CInt(LibraryGlobal.StringMgnt.StrAfter(httpHeaders.Item(LCase("Licence-Application-Version")), "."))
                End If
                If httpHeaders.ContainsKey(LCase("Licence-Label" & 1)) Then
                    ' The two customer labels, the public key and the hash arrive coded and are
                    ' read back with localUncode.
                    userLicence.CustomerLabel1 = localUncode(httpHeaders.Item(LCase("Licence-Label" & 1)))
                End If
                If httpHeaders.ContainsKey(LCase("Licence-Label" & 2)) Then
                    userLicence.CustomerLabel2 = localUncode(httpHeaders.Item(LCase("Licence-Label" & 2)))
                End If
                If httpHeaders.ContainsKey(LCase("Licence-Public")) Then userLicence.PublicKey = localUncode(httpHeaders.Item(LCase("Licence-Public")))
                ' The decoded hash is stored in HashValue, not in userLicence.
                If httpHeaders.ContainsKey(LCase("Licence-Hash")) Then HashValue = localUncode(httpHeaders.Item(LCase("Licence-Hash")))
                SetUserLicence = True
            Catch ex As Exception
                AddError(InfoLabel & "- getting client license operation failed.|" & ex.Message, False, False, True, True)
            End Try
        End Function
    End Class
    '--------------------------------------------------------------
    ' CLASS ContactServer
    '   To manage HTTP client requests in Server mode
    '--------------------------------------------------------------
    Public Class ContactServer : Inherits ClassLogIt
        ' Service mode: it allows to parameters and also to manage customers databases
        ' Version of Manager is a different one which doesn't allow Server mode.
        Private Property ServiceMode As Boolean = False
        '-------------------------------------------------------------------------
        ' Http headers value
        '-------------------------------------------------------------------------
        ' For future use
        Private Property _clientHeaders As New Dictionary(Of String, String)
        ''' <summary>
        ''' Reads one value from the merged header store; it returns Nothing when the store is
        ''' missing or the key was never set. Keys must match exactly as clientHeadersSet stored
        ''' them.
        ''' </summary>
        Private Function clientHeadersGet(ByVal headerKey As String) As String
            clientHeadersGet = Nothing
            Try
                If _clientHeaders Is Nothing Then Exit Function
                If _clientHeaders.ContainsKey(headerKey) Then clientHeadersGet = _clientHeaders.Item(headerKey)
            Catch ex As Exception
                AddError(InfoLabel & "- getting header value operation failed: " & headerKey & "|" & ex.Message, False, False, True, True)
            End Try
        End Function

        ''' <summary>
        ''' Inserts or overwrites one key in the merged header store, so a header sent again by any
        ''' client replaces the previous value. The store is recreated if it was set to Nothing.
        ''' </summary>
        Private Function clientHeadersSet(ByVal headerKey As String, ByVal headerValue As String) As Boolean
            clientHeadersSet = False
            Try
                If _clientHeaders Is Nothing Then _clientHeaders = New Dictionary(Of String, String)
                If _clientHeaders Is Nothing Then Exit Function
                If _clientHeaders.ContainsKey(headerKey) Then
                    _clientHeaders.Item(headerKey) = headerValue
                Else
                    _clientHeaders.Add(headerKey, headerValue)
                End If
                clientHeadersSet = True
            Catch ex As Exception
                AddError(InfoLabel & "- setting header value operation failed: " & headerKey & "|" & ex.Message, False, False, True, True)
            End Try
        End Function

        ''' <summary>
        ''' Merges a request's headers into the shared store, then registers or updates the calling
        ''' client. It returns that client, or Nothing when the headers are missing, the licence-id
        ''' header is absent or an error occurs.
        ''' </summary>
        Private Function clientHeadersAdd(ByVal headersList As Dictionary(Of String, String)) As ClientOfServer
            ' adding the new key values
            clientHeadersAdd = Nothing
            Try
                If headersList Is Nothing = True Then Exit Function
                ' Every header of the request goes through clientHeadersSet, so the store holds
                ' the latest value of each key across all requests and all clients.
                For Each clientKey As String In headersList.Keys
                    clientHeadersSet(clientKey, headersList.Item(clientKey))
                Next
                ' Call Client management
                clientHeadersAdd = clientsListAdd(headersList)
            Catch ex As Exception
                AddError(InfoLabel & "- adding headers list operation failed.|" & ex.Message, False, False, True, True)
            End Try
        End Function
        '-------------------------------------------------------------------------
        ' Clients list of server
        '-------------------------------------------------------------------------
        Private Property _clientsListOfServer As New Dictionary(Of String, ClientOfServer)
        ''' <summary>
        ''' Finds or creates the ClientOfServer for the request's licence-id value, then fills it
        ''' from the licence and cam-* headers.
        ''' </summary>
        Private Function clientsListAdd(ByVal headersList As Dictionary(Of String, String)) As ClientOfServer
            clientsListAdd = Nothing
            ' Stage marker reported in the error text as ERR-#nn, so a failure can be traced to
            ' the step that raised it.
            Dim errorCount As Integer = 0
            Try
                If headersList Is Nothing = True Then Exit Function
                ' To manage client value information
                errorCount = 10
                Dim currentClient As ClientOfServer = Nothing
                ' Common information about customer
                Dim listName As String = LCase("Licence-ID")
                ' Unable to add client if ID is missind
                If headersList.ContainsKey(listName) = False Then
                    ' Without a licence-id the client can't be keyed, so nothing is stored and
                    ' Nothing is returned.
                    AddError(InfoLabel & "- unable to add Client in list without and ID." & errorCount & "|" & listName, False, False, True, True)
                    Exit Function
                End If
                ' At this level the licence Id is set up
                errorCount = 11
                If _clientsListOfServer Is Nothing = True Then _clientsListOfServer = New Dictionary(Of String, ClientOfServer)
                ' Clients are keyed by the raw licence-id value, so all requests with the same ID
                ' share one object and its fields.
                If _clientsListOfServer.ContainsKey(headersList.Item(listName)) = True Then
                    errorCount = 20
                    ' A new request from a known client with ID is coming. Client info is updated but not the access limit.
                    currentClient = _clientsListOfServer.Item(headersList.Item(listName))
                    ' Limit time is not break in.
                    errorCount = 21
                    ' For a known client only the request time and the active flag are refreshed;
                    ' dateFirst and timeLimit keep their first values.
                    currentClient.dateStart = Now
                    errorCount = 22
                    currentClient.activConnexion = True
                Else
                    errorCount = 30
                    ' A new Client ID is coming. Client info is updated.
                    currentClient = New ClientOfServer
                    errorCount = 31
                    ' A new client gets the ID as its key and takes its other values from the
                    ' ClientOfServer defaults: role LOGIN, dateFirst set to now and timeLimit ten
                    ' minutes later.
                    currentClient.userId = headersList.Item(listName)
                    errorCount = 32
                    _clientsListOfServer.Add(currentClient.userId, currentClient)
                End If
                errorCount = 40
                ' Allowing one access to add a new Admin account
                If currentClient.accessList Is Nothing = True Then currentClient.accessList = New List(Of Date)
                ' The request time is appended on every call, for new and known clients alike, so
                ' the list grows by one entry per request.
                currentClient.accessList.Add(currentClient.dateStart)
                ' Getting license information
                errorCount = 50
                ' Licence fields are refreshed on each request. The Boolean result is not used, so
                ' a licence header that fails to parse does not prevent the client from being
                ' registered.
                currentClient.SetUserLicence(headersList)
                ' Common information about customer
                listName = LCase("CAM-PROPERTIES")
                If headersList.ContainsKey(listName) Then
                    errorCount = 60
                    ' The cam-properties value has the form host:domain/user. Example: "H1:D1/U1"
                    ' gives HostName "H1", userDomain "D1" and userName "U1".
                    currentClient.HostName = LibraryGlobal.StringMgnt.StrBefore(headersList.Item(listName), ":")
                    errorCount = 61
                    currentClient.userDomain = LibraryGlobal.StringMgnt.StrBefore(LibraryGlobal.StringMgnt.StrAfter(headersList.Item(listName), ":"), "/")
                    errorCount = 62
                    currentClient.userName = LibraryGlobal.StringMgnt.StrAfter(LibraryGlobal.StringMgnt.StrAfter(headersList.Item(listName), ":"), "/")
                    errorCount = 63
                End If
                errorCount = 68
                listName = LCase("CAM-Status")
                If headersList.ContainsKey(listName) Then
                    currentClient.HostStatus = headersList.Item(listName)
                End If
                errorCount = 69
                listName = LCase("CAM-HttpClient")
                If headersList.ContainsKey(listName) Then
                    currentClient.networkIP = headersList.Item(listName)
                End If
                ' An address is looked up only when none is known and a host name is. Because
                ' networkIP is kept between requests, a known client's address is looked up once,
                ' unless a later request brings the address header.
                If Len(currentClient.networkIP) <= 0 And Len(currentClient.HostName) > 0 Then
                    currentClient.networkIP = LibraryGlobal.NetWorkMgnt.GetIPAddress(currentClient.HostName)
                End If
                errorCount = 70
                listName = LCase("CAM-ROLE")
                If headersList.ContainsKey(listName) Then
                    ' The role arrives coded and is decoded here; HttpDelegate compares the
                    ' decoded value with "ADMIN".
                    currentClient.userRole = localUncode(headersList.Item(listName), logActivity)
                End If
                errorCount = 71
                listName = LCase("CAM-Language")
                ' cam-language-backup is read only when cam-language is absent; when neither
                ' header is present, the earlier language stays.
                If headersList.ContainsKey(listName) = True Then
                    errorCount = 80
                    currentClient.userLanguage = headersList.Item(listName)
                Else
                    errorCount = 90
                    listName = LCase("CAM-Language-backup")
                    If headersList.ContainsKey(listName) = True Then
                        currentClient.userLanguage = headersList.Item(listName)
                    End If
                End If
                ' The client is returned only when every step ran. After a failure Nothing is
                ' returned, which makes HttpDelegate skip the admin checks, although the client
                ' may already be stored in the dictionary.
                clientsListAdd = currentClient
            Catch ex As Exception
                AddError(InfoLabel & "- adding clients list operation failed: ERR-#" & errorCount & "|" & ex.Message, False, False, True, True)
            End Try
        End Function
        '-------------------------------------------------------------------------
        ' Data of Client in Html code
        '-------------------------------------------------------------------------
        Private Function GetUsersListPage() As String
            ' Builds the HTML of the connected-clients table from the page resources and returns
            ' it; it returns Nothing when the list or the body template is missing, or when an
            ' error occurs.
            GetUsersListPage = Nothing
            Try
                If _clientsListOfServer Is Nothing Then
                    AddError(InfoLabel & "- unable to build web page.|Users list is empty.", False, False, True, True)
                    Exit Function
                End If
                Dim myLogHead As String
                Dim myLogBody As String
                Dim myLogLoop As String = Nothing
                Dim myLogFoot As String = Nothing
                ' The page language comes only from the first stored client: French when its
                ' language text contains "France", otherwise English.
                Dim theLanguage = If(InStr(_clientsListOfServer.First.Value.userLanguage, "France") > 0, "France", "English")

                myLogHead = My.Resources.HTMLheadPage.ToString
                myLogBody = My.Resources.HTMLbodyUserList.ToString
                ' Head placeholders are filled even if the body later turns out to be empty; an
                ' empty head template is used as it is.
                If Len(myLogHead) > 0 Then
                    myLogHead = myLogHead.Replace("[LANG]", If(theLanguage = "France", "fr", "en"))
                    myLogHead = myLogHead.Replace("[TITLE]", My.Application.Info.ProductName)
                    myLogHead = myLogHead.Replace("[DATE-BULLETIN]", Format(Now, "yyyy/MM/dd"))
                    myLogHead = myLogHead.Replace("[DATE-REVISION]", Format(Now, "yyyyMMdd"))
                    myLogHead = myLogHead.Replace("[PRODUCT]", My.Application.Info.ProductName)
                    myLogHead = myLogHead.Replace("[STYLE]", My.Resources.HTMLstylePage.ToString)
                End If
                If Len(myLogBody) <= 0 Then Exit Function
                ' The body template is cut at its markers: text before [LINE_START] is the table
                ' start, text between [LINE_START] and [LINE_END] is the row pattern, and text
                ' after [LINE_END] is the footer.
                myLogLoop = StrBefore(StrAfter(myLogBody, "[LINE_START]"), "[LINE_END]")
                myLogFoot = StrAfter(myLogBody, "[LINE_END]")

                myLogBody = StrBefore(myLogBody, "[LINE_START]")
                ' Column titles come from GetClassLabel, using indexes 1 to 6 of the CMServerClass
                ' class name in the chosen language.
                myLogBody = myLogBody.Replace("[LABEL_CONNECTED]", LibraryGlobal.LanguageMgnt.GetClassLabel(CMServerClass, 1, theLanguage))
                myLogBody = myLogBody.Replace("[LABEL_DATE]", LibraryGlobal.LanguageMgnt.GetClassLabel(CMServerClass, 2, theLanguage))
                myLogBody = myLogBody.Replace("[LABEL_HOST]", LibraryGlobal.LanguageMgnt.GetClassLabel(CMServerClass, 3, theLanguage))
                myLogBody = myLogBody.Replace("[LABEL_USER]", LibraryGlobal.LanguageMgnt.GetClassLabel(CMServerClass, 4, theLanguage))
                myLogBody = myLogBody.Replace("[LABEL_ROLE]", LibraryGlobal.LanguageMgnt.GetClassLabel(CMServerClass, 5, theLanguage))
                myLogBody = myLogBody.Replace("[LABEL_LICENSE]", LibraryGlobal.LanguageMgnt.GetClassLabel(CMServerClass, 6, theLanguage))

                Dim cellValue As String = Nothing
                For Each currentClient In _clientsListOfServer.Values
                    cellValue = Nothing
                    ' A new copy of the row pattern is appended for each client, and the Replace
                    ' calls run over the whole body. Earlier rows have no placeholders left, so
                    ' only the new row is filled.
                    myLogBody &= vbCrLf & myLogLoop
                    myLogBody = myLogBody.Replace("[CELL_DATE]", currentClient.dateStart.ToShortDateString & "<br />" & currentClient.dateStart.ToShortTimeString)
                    cellValue = If(Len(currentClient.HostName) > 0, currentClient.HostName, "")
                    cellValue = Trim(cellValue & If(Len(cellValue) > 0 And Len(currentClient.networkIP) > 0, "<br />", "") & currentClient.networkIP)
                    myLogBody = myLogBody.Replace("[CELL_HOST]", If(Len(cellValue) > 0, cellValue, "&nbsp;"))
                    cellValue = If(Len(currentClient.userDomain) > 0, currentClient.userDomain, "")
                    ' Domain and user name follow the same joining rule as the host cell.
                    cellValue = Trim(cellValue & If(Len(cellValue) > 0 And Len(currentClient.userName) > 0, "<br />", "") & currentClient.userName)
                    myLogBody = myLogBody.Replace("[CELL_USER]", If(Len(cellValue) > 0, cellValue, "&nbsp;"))
                    myLogBody = myLogBody.Replace("[CELL_ROLE]", If(Len(currentClient.userRole) > 0, currentClient.userRole, "&nbsp;"))
                    ' A client without a licence object shows an empty cell. Otherwise both
                    ' customer labels are shown, with a line break between them when both are set.
                    If currentClient.userLicence IsNot Nothing Then
                        myLogBody = myLogBody.Replace("[CELL_LICENSE]", currentClient.userLicence.CustomerLabel1 & If(Len(currentClient.userLicence.CustomerLabel1) > 0 And Len(currentClient.userLicence.CustomerLabel2) > 0, "<br />", "") & currentClient.userLicence.CustomerLabel2)
                    Else : myLogBody = myLogBody.Replace("[CELL_LICENSE]", "&nbsp;")
                    End If
                Next
                ' The head, the filled body and the footer are joined with line breaks.
                GetUsersListPage = myLogHead & vbCrLf & myLogBody & vbCrLf & myLogFoot & vbCrLf
            Catch ex As Exception
                AddError(InfoLabel & "- getting client Web page operation failed.|" & ex.Message, False, False, True, True)
            End Try
        End Function
        '-------------------------------------------------------------------------
        ' Procedure : CallBack
        ' Purpose   : To manage data and perform databases activities on behalf of client requests
        ' No default value: A password is required.
        ' --> Edition can be ADMIN, AGENT or USER
        ' To execute the ADMIN feature, it is required to open Login page
        ' --> LISTlogin to get list of currently Logged-on users, (AUTH Required !)
        ' --> LISTlogs to get Events list in Html format. No decoding is done here. (AUTH Required !)
        ' To execute all other features: it is required to provide the Database folder and the password
        ' --> Each FILE to be loaded directly. It can be AddressBook.xml or Notes.rtf
        ' --> Each includes a Database file (AddressBook.xml), Notes file, Publication file and Temporary file if exists
        '-------------------------------------------------------------------------
        Public Property AdminPasswordAccess As String
            Get
                ' The password is kept only in coded form in _PasswordAccess and is decoded on
                ' every read, so callers always compare plain text.
                AdminPasswordAccess = Nothing
                Try
                    AdminPasswordAccess = localUncode(_PasswordAccess, logActivity)
                Catch ex As Exception
                    AddError(InfoLabel & "- getting server access value operation failed.|" & ex.Message, False, False, True, True)
                End Try
            End Get
            Set(value As String)
                Try
                    ' The value is coded before storing, and that same coded text is written to
                    ' the Access key of the Security section, which the constructor reads back at
                    ' start.
                    _PasswordAccess = localCode(value, logActivity)
                    ' Saving the Database keys in Preferences file (same code is in LanguageMgnt MOD)
                    LibraryGlobal.PreferencesMgnt.SetPreferences("Access", _PasswordAccess, "Security")
                Catch ex As Exception
                    AddError(InfoLabel & "- setting server access value operation failed.|" & ex.Message, False, False, True, True)
                End Try
            End Set
        End Property
        ''' <summary>
        ''' Coded admin password, loaded unchanged from preferences by the constructor and written
        ''' through AdminPasswordAccess. When it is empty, the admin check in HttpDelegate lets a
        ''' request without an access header go through.
        ''' </summary>
        Private Property _PasswordAccess As String = Nothing
        ' The main application folder (Preferences configuration file). IMPORTANT VALUE, no default.
        Private Property MainRootFolder As String
            Get
                Return _MainRootFolder
            End Get
            Set(value As String)
                Try
                    ' The folder is normalised with CheckPath first, because the steps below
                    ' append names such as Backup and Log directly to it.
                    _MainRootFolder = CheckPath(value)
                    ' ProgramMainDir falls back to this folder when it is empty or names a folder
                    ' that doesn't exist.
                    If Directory.Exists(ProgramMainDir) = False Or Len(ProgramMainDir) <= 0 Then ProgramMainDir = _MainRootFolder
                    ' If var "Directory" is not in Prefs file then open the database
                    If LibraryGlobal.PreferencesMgnt.ChangePrefsDirectory(MainRootFolder, logActivity) = False Then
                        AddError(InfoLabel & "- opening preferences file operation failed.|" & MainRootFolder, False, False, True, True)
                    End If
                    ' The Directory preference is seeded with the root folder only when it is
                    ' missing, so an existing data location is kept.
                    If Len(LibraryGlobal.PreferencesMgnt.GetPreferences("Directory")) <= 0 Then
                        LibraryGlobal.PreferencesMgnt.SetPreferences("Directory", _MainRootFolder)
                    End If
                    ' Setting Backup folder
                    Dim thePath = CheckPath(LibraryGlobal.PreferencesMgnt.GetPreferences("BackupFolder", CheckPath(MainRootFolder & "Backup"), "Backup"), False)
                    ' The BackupFolder preference defaults to the root plus Backup; when the
                    ' stored folder doesn't exist, that default path is used and saved in its
                    ' place.
                    If Directory.Exists(thePath) = False Then
                        thePath = MainRootFolder & "Backup"
                        If LibraryGlobal.PreferencesMgnt.SetPreferences("BackupFolder", thePath, "Backup") = False Then
                            AddError("Unable to save backup directory in Prefs file.|" & thePath, False, False, True, True)
                        End If
                    End If
                    ' The backup folder is created if it is still missing before it is passed to
                    ' the log set-up below.
                    If Directory.Exists(thePath) = False AndAlso Directory.CreateDirectory(thePath) Is Nothing Then
                        AddError("Creating backup directory operation failed.|" & thePath, False, False, True, True)
                    End If
                    ' Log activities
                    ChangeLogDirectory(MainRootFolder & "Log", False, thePath)

                Catch ex As Exception
                    AddError(InfoLabel & "- setting root directory server operation failed: " & value & "|" & ex.Message, False, False, True, True)
                End Try
            End Set
        End Property
        Private Property _MainRootFolder As String = Nothing
        ' Main databases locations. Each one can be independent from application files
        Private Property MainDataFolder As String
            Get
                Return _MainDataFolder
            End Get
            Set(value As String)
                Try
                    ' The folder is created when missing, and only then normalised and stored.
                    If Directory.Exists(value) = False AndAlso Directory.CreateDirectory(value) Is Nothing Then
                        AddError("Unable to create DB directory.|" & value, False, False, True, True)
                    End If
                    _MainDataFolder = CheckPath(value)
                    ' Saving the Database keys in Preferences file (same code is in LanguageMgnt MOD)
                    If LibraryGlobal.PreferencesMgnt.SetPreferences("Directory", MainDataFolder, "Global") = False Then
                        AddError("Unable to save DB directory in Prefs file.|" & MainDataFolder, False, False, True, True)
                    End If
                Catch ex As Exception
                    AddError(InfoLabel & "- setting data directory server operation failed: " & value & "|" & ex.Message, False, False, True, True)
                End Try
            End Set
        End Property
        Private Property _MainDataFolder As String = Nothing
        '-------------------------------------------------------------------------
        ' Procedure : New
        ' Purpose   : Allocate resources, activate log.
        '-------------------------------------------------------------------------
        Public Sub New(Optional ByVal traceActivity As Boolean = False,
                       Optional ByVal theDataFolder As String = Nothing,
                       Optional ByVal fileLogsLabel As String = Nothing,
                       Optional ByVal useServiceMode As Boolean = False)
            Try
                ' Tracing, the label and the service mode are set first, so they hold even when
                ' the folder is missing and the rest is skipped. When the folder exists, the Log
                ' preference, saved by the admin TRACE= command, replaces this trace flag below.
                logActivity = traceActivity
                InfoLabel = ContactServerInfoLabel
                ServiceMode = useServiceMode

                ' Library initialization
                If Directory.Exists(theDataFolder) = True Then
                    ' The rest of the set-up runs only when the data folder exists; otherwise the
                    ' object keeps its defaults and loads no preferences, language data or admin
                    ' password. Assigning MainRootFolder runs its setter, which switches the
                    ' preferences location and prepares the backup and log folders.
                    MainRootFolder = CheckPath(theDataFolder)
                    ' When a log label is given, logging moves to the Log subfolder under that
                    ' label.
                    If Len(fileLogsLabel) > 0 Then
                        ChangeLogDirectory(MainRootFolder & "Log",, , fileLogsLabel)
                        logIt("Logs directory: " & MainRootFolder & "Log")
                    End If
                    ' Check if Log activities
                    logActivity = PreferencesMgnt.GetPreferences("Log", logActivity)
                    ' Language data is expected in Language\Language.xml under the root; when that
                    ' file is missing, the backup copy kept in the root is copied there before
                    ' loading.
                    Dim langFile As String = MainRootFolder & "Language\Language.xml"
                    If File.Exists(langFile) = False Then
                        Dim backupFile As String = MainRootFolder & "Language-backup.xml"
                        If File.Exists(backupFile) = True Then
                            ' File.Copy runs only when the language file is missing and the backup
                            ' exists.
                            File.Copy(backupFile, langFile)
                        Else : logIt("Unable to copy language database backup: " & backupFile)
                        End If
                    End If
                    ' Labels error is managed in LoadAppLanguage
                    If LanguageMgnt.LoadAppLanguage(langFile, logActivity, MainRootFolder & "Backup") = False Then
                        ' A failed load is only logged, so the server still starts without
                        ' language data.
                        logIt("Unable to load language database: " & langFile)
                    End If

                    ' Set up the general databases directory. Any reference to a sub-directory will be linked to this one
                    _MainDataFolder = PreferencesMgnt.GetPreferences("Directory", MainDataFolder, "Global")
                    ' The data folder was just read from the Directory key of the Global section
                    ' straight into the backing field, bypassing the setter, so no folder is
                    ' created and no preference is rewritten at start.
                    logIt("Databases directory: " & MainDataFolder)
                    ' Set up a mandatory access to the Databases, needed to activate data downloading
                    _PasswordAccess = LibraryGlobal.PreferencesMgnt.GetPreferences("Access", _PasswordAccess, "Security")
                    ' The coded password is loaded as stored, without decoding; only whether one
                    ' exists is logged, never its content.
                    logIt("An authenticated Admin access is required: " & CStr(Len(_PasswordAccess) > 0))
                    ' The port preference, 8075 when unset, is only logged here; StartServer
                    ' receives its port from the caller.
                    logIt("Prefered access port: " & LibraryGlobal.PreferencesMgnt.GetPreferences("Port", 8075, "HttpNetwork"))
                    ' Clients list allocation
                    If _clientsListOfServer Is Nothing = True Then _clientsListOfServer = New Dictionary(Of String, ClientOfServer)
                    If _clientsListOfServer Is Nothing = True Then
                        AddError(InfoLabel & "- allocating new client list operation failed.", False, False, True, True)
                    End If
                End If
            Catch ex As Exception
                AddError(InfoLabel & "- allocating New object operation failed: " & theDataFolder & "|" & ex.Message, False, False, True, True)
            Finally
                ' Runs whether or not construction failed, marking the end of set-up in the log.
                logIt("--------------------------------------- End of Server Object building.")
            End Try
        End Sub
        '-------------------------------------------------------------------------
        ' Data of Logs in Html code
        '-------------------------------------------------------------------------
        Private Function GetLogsListPage() As String
            ' Builds the HTML page of logged events from the page resources and the log table; it
            ' returns Nothing when the body template is empty or when an error occurs.
            GetLogsListPage = Nothing
            Try
                Dim myLogHead As String = My.Resources.HTMLheadPage.ToString
                Dim myLogBody As String = My.Resources.HTMLbodyLogsList.ToString
                Dim myLogTable As String = Nothing
                Dim myLogHead2 As String = Nothing
                Dim myLogLoop As String = Nothing
                Dim myLogFoot As String = Nothing
                ' French is the default; when a client list exists, the first client's language
                ' decides, as in GetUsersListPage.
                Dim theLanguage As String = "France"
                If _clientsListOfServer IsNot Nothing Then theLanguage = If(InStr(_clientsListOfServer.First.Value.userLanguage, theLanguage) > 0, "France", "English")

                If Len(myLogHead) > 0 Then
                    myLogHead = myLogHead.Replace("[LANG]", If(theLanguage = "France", "fr", "en"))
                    myLogHead = myLogHead.Replace("[TITLE]", My.Application.Info.ProductName)
                    myLogHead = myLogHead.Replace("[DATE-BULLETIN]", Format(Now, "yyyy/MM/dd"))
                    myLogHead = myLogHead.Replace("[DATE-REVISION]", Format(Now, "yyyyMMdd"))
                    myLogHead = myLogHead.Replace("[PRODUCT]", My.Application.Info.ProductName)
                    myLogHead = myLogHead.Replace("[STYLE]", My.Resources.HTMLstylePage.ToString)
                End If
                If Len(myLogBody) > 0 Then
                    ' The section between [TABLE_START] and [TABLE_END] gives the header row, from
                    ' [HEAD_START] to [LINE_START], and the row pattern, from [LINE_START] to
                    ' [LINE_END]. myLogTable is then reused for the part before [HEAD_START],
                    ' which holds the title.
                    myLogTable = StrBefore(StrAfter(myLogBody, "[TABLE_START]"), "[TABLE_END]")
                    myLogHead2 = StrBefore(StrAfter(myLogTable, "[HEAD_START]"), "[LINE_START]")
                    myLogLoop = StrBefore(StrAfter(myLogTable, "[LINE_START]"), "[LINE_END]")
                    myLogTable = StrBefore(StrAfter(myLogBody, "[TABLE_START]"), "[HEAD_START]")
                    ' The log's table registers its labels (the title too) before they are read.
                    Dim errorList As DataTable = GetTableLogs(True, theLanguage)
                    myLogTable = myLogTable.Replace("[LABEL_TITLE]", GetFormTitle("DialogLogEvent", theLanguage))

                    ' The footer is the text after [TABLE_END]. The template text between
                    ' [LINE_END] and [TABLE_END] is not copied; a literal closing table tag is
                    ' written at the end instead.
                    myLogFoot = StrAfter(myLogBody, "[TABLE_END]")
                    myLogBody = StrBefore(myLogBody, "[TABLE_START]")
                    myLogBody &= vbCrLf & myLogTable & vbCrLf

                    If errorList IsNot Nothing Then
                        ' Header labels are the names of the first five columns of the log table
                        ' built in the chosen language.
                        myLogHead2 = myLogHead2.Replace("[LABEL_ID]", errorList.Columns(0).ColumnName)
                        myLogHead2 = myLogHead2.Replace("[LABEL_HOUR]", errorList.Columns(1).ColumnName)
                        myLogHead2 = myLogHead2.Replace("[LABEL_DATE]", errorList.Columns(2).ColumnName)
                        myLogHead2 = myLogHead2.Replace("[LABEL_INFO]", errorList.Columns(3).ColumnName)
                        myLogHead2 = myLogHead2.Replace("[LABEL_DOMAIN]", errorList.Columns(4).ColumnName)
                        myLogBody &= myLogHead2 & vbCrLf

                        ' Filling the lines with data table values
                        For Each myLogLine As DataRow In GetTableLogs().Rows
                            ' Rows come from a second GetTableLogs call with default arguments.
                            ' Each row appends a copy of the pattern and fills its five cells from
                            ' columns 0 to 4, using the same whole-body Replace as the users page.
                            myLogBody &= vbCrLf & myLogLoop & vbCrLf
                            myLogBody = myLogBody.Replace("[CELL_ID]", myLogLine(0).ToString)
                            myLogBody = myLogBody.Replace("[CELL_HOUR]", myLogLine(1).ToString)
                            myLogBody = myLogBody.Replace("[CELL_DATE]", myLogLine(2).ToString)
                            myLogBody = myLogBody.Replace("[CELL_INFO]", myLogLine(3).ToString)
                            myLogBody = myLogBody.Replace("[CELL_DOMAIN]", myLogLine(4).ToString)
                        Next
                    End If
                    ' Without a log table the page still has its title and table start, but no
                    ' header row or lines.
                    GetLogsListPage = myLogHead & vbCrLf & myLogBody & vbCrLf & "</table>" & vbCrLf & myLogFoot & vbCrLf
                End If
            Catch ex As Exception
                AddError(InfoLabel & "- getting logs Web page operation failed.|" & ex.Message, False, False, True, True)
            End Try
        End Function
        '-------------------------------------------------------------------------
        ' procedure : OpenNetRequestDB
        ' Goal      : Open the DB as required by a net request
        '-------------------------------------------------------------------------
        Public Function OpenNetRequestDB(ByRef theAddressBook As AddressBookManager, ByVal theDB As String, ByVal thePassword As String) As String
            ' Returns Nothing on success, with theAddressBook loaded from the folder, or else an
            ' error text: 404 when the folder holds no AddressBook.xml, 401 when loading is
            ' refused, 500 on an exception. Callers test the result with = Nothing, which in
            ' Visual Basic is also true for an empty string.
            OpenNetRequestDB = Nothing
            Try
                ' Checking if target file exists
                If File.Exists(theDB & "AddressBook.xml") = False Then
                    ' theDB is joined directly to the file name, so it must already end with a
                    ' path separator; every caller passes it through CheckPath first.
                    OpenNetRequestDB = "ERROR 404 NOT FOUND"
                    Exit Function
                End If

                ' Any address book passed in is dropped, and a new manager is built for each
                ' request, so nothing is cached between calls.
                theAddressBook = Nothing
                theAddressBook = New AddressBookManager(Nothing, 0, False, logActivity, True)
                If theAddressBook IsNot Nothing Then
                    ' licence is not already documented
                    If currentLicence Is Nothing Then currentLicence = New ClassLicence
                    If currentLicence IsNot Nothing = True Then
                        ' The shared currentLicence is changed in place to a non-empty server
                        ' edition before loading, and that change remains for the rest of the
                        ' process.
                        currentLicence.IsNone = False
                        ' This is to allow the system to pass through the edition filter
                        currentLicence.AppEditionIndex = EditionIndex.Server
                    End If
                    ' Loading the Database
                    If theAddressBook.SetDatabaseDirectory(theDB, Nothing, Nothing, thePassword, False, False, True, False) = False Then
                        ' A False result from SetDatabaseDirectory, called with the folder and the
                        ' client's access value, is reported as 401.
                        OpenNetRequestDB = "ERROR 401 UNAUTHORIZED"
                        Exit Function
                    End If
                End If
            Catch ex As Exception
                AddError(InfoLabel & "- opening db from net request operation failed.|" & ex.Message, False, False, True, True)
                OpenNetRequestDB = "ERROR 500 INTERNAL SERVER ERROR"
            End Try
        End Function

        '-------------------------------------------------------------------------
        ' Procedure : HttpDelegate
        ' Purpose   : To manage data and perform databases activities on behalf of client requests
        ' This is the main dispatch procedure
        '-------------------------------------------------------------------------
        ' CallBack return value: CODED value -> CODED at CallBack level 
        ' CallBack variables   : CODED Header values and data -> CODED inside CallBack receiving procedure
        Private Function HttpDelegate(ByVal httpHeader As LibraryHTTP.HttpServerMod.RequestHeader, theHttpData As String) As String
            ' errorStep records the stage reached and is printed as ERR-#nn when the Catch runs.
            Dim errorStep As Integer = 0
            ' Any path that sets no other value answers 404, a missing header included.
            HttpDelegate = "ERROR 404 NOT FOUND" ' Default value
            Try
                '-----------------------------------------------------------------
                ' HeadCommand: GET, POST, PUT, DELETE, HEAD, ...
                ' HeadHost: requested server
                ' HeadUrl: requested page
                ' HeadForwarded, HeadEncoding, HeadVersion: some other info
                ' HeadReferer, HeadAuthorization, HeadControl: some other info
                ' HeadFrom
                '-----------------------------------------------------------------
                If httpHeader Is Nothing Then
                    logIt("Header content is empty! " & theHttpData)
                    Exit Try
                End If
                errorStep = 10
                Dim targetDB As String = Nothing
                Dim defValue As String = Nothing
                ' The request body is read as ASCII, so each non-ASCII byte becomes a question
                ' mark; the POST and PUT branches split this text into command lines.
                Dim httpData = Trim(Encoding.ASCII.GetString(httpHeader.theContent))
                If logActivity = True Then
                    logIt("Head- Command: " & httpHeader.headCommand)
                    logIt("Head- Host: " & httpHeader.headHost)
                    If Len(httpHeader.headURL) > 0 Then logIt("Head- Url: " & httpHeader.headURL)
                    If Len(httpHeader.headForwarded) > 0 Then logIt("Head- Forwarded: " & httpHeader.headForwarded)
                    If Len(httpHeader.headEncoding) > 0 Then logIt("Head- Encoding: " & httpHeader.headEncoding)
                    If Len(httpHeader.headVersion) > 0 Then logIt("Head- Version: " & httpHeader.headVersion)
                    If Len(httpHeader.headReferer) > 0 Then logIt("Head- Referer: " & httpHeader.headReferer)
                    ' Only the length of the authorization header is logged, never its text.
                    If Len(httpHeader.headAuthorization) > 0 Then logIt("Head- Authorization: " & CStr(Len(httpHeader.headAuthorization)))
                    If Len(httpHeader.headControl) > 0 Then logIt("Head- Control: " & httpHeader.headControl)
                    If Len(httpHeader.headFrom1) > 0 Or Len(httpHeader.headFrom2) > 0 Then logIt("Head- From: " & httpHeader.headFrom1 & " - " & httpHeader.headFrom2)
                End If


                ' To check client licence
                errorStep = 11
                ' All the checks below need the extra headers; without them the request is refused
                ' with 401.
                If httpHeader.otherHeadList Is Nothing Then
                    AddError(InfoLabel & "- headers are missing. Unable to continue.", False, False, True, True)
                    HttpDelegate = "ERROR 401 UNAUTHORIZED"
                    Exit Try
                End If
                logIt("Head- Other count: " & httpHeader.otherHeadList.Count)

                errorStep = 12
                defValue = LCase("Licence-ID")
                If httpHeader.otherHeadList.ContainsKey(defValue) Then logIt("Head- Checking Client: " & httpHeader.otherHeadList.Item(defValue))
                ' The caller is registered before any access check, so refused requests are also
                ' stored in the client list and the header store.
                Dim currentClient As ClientOfServer = clientHeadersAdd(httpHeader.otherHeadList)

                '-----------------------------------------------------------------
                ' Extraction of specific values
                ' Access password for the ADMIN
                ' The user calling must be identified and a specific ID
                ' Licence-date - Licence-Edition - Licence-Edition-id - Licence-ID 
                ' LIC-Application-Name - Licence-Application-Version 
                ' Licence-Label1 - Licence-Label2 - Licence-Public - Licence-Hash
                ' CAM-Access - CAM-Access1 - CAM-Access2
                '-----------------------------------------------------------------
                errorStep = 13
                If currentClient IsNot Nothing Then
                    errorStep = 20
                    Dim defPassword1 As String = Nothing
                    Dim defPassword2 As String = Nothing
                    ' The admin checks apply only to clients whose decoded role is exactly ADMIN;
                    ' other roles go straight to command dispatch.
                    If currentClient.userRole = "ADMIN" Then
                        logIt("Head- Role: " & "ADMIN".ToLower)
                        '-------------------------------------------
                        ' Should only init from client the password when a Reboot is scheduled
                        errorStep = 21
                        defValue = LCase("CAM-ACCESS")
                        If httpHeader.otherHeadList.ContainsKey(defValue) Then
                            ' The access header is kept on the client in its coded form and is
                            ' decoded for the comparison with the stored admin password.
                            currentClient.defaultPassword = httpHeader.otherHeadList.Item(defValue)
                            defPassword1 = localUncode(currentClient.defaultPassword, logActivity)
                            logIt("Head- " & "ACCESS".ToUpperInvariant & ": " & CStr(Len(currentClient.defaultPassword)))
                            ' On a mismatch the client is marked inactive and the answer is
                            ' "ACCESS=False]|[" (CStr(False) gives "False"); no command is run.
                            If AdminPasswordAccess <> defPassword1 Then
                                logIt("Server " & "ACCESS".ToLower & " is not authorized.")
                                currentClient.activConnexion = False
                                HttpDelegate = "ACCESS=" & CStr(False) & "]|["
                                Exit Try
                            Else : logIt("Server " & "ACCESS".ToLower & " is authorized.")
                            End If
                        ElseIf Len(AdminPasswordAccess) > 0 Then
                            ' Without the access header, the request is refused only when an admin
                            ' password is stored; when none is stored, it goes on.
                            logIt("Server " & "ACCESS".ToLower & " is not authorized.")
                            currentClient.activConnexion = False
                            HttpDelegate = "ACCESS=" & CStr(False) & "]|["
                            Exit Try
                        End If
                        '-------------------------------------------
                        ' Manage the change of default password
                        ' Should be executed only once per requesting user
                        errorStep = 22
                        defValue = LCase("CAM-ACCESS")
                        ' A password change needs cam-access1 and cam-access2 together, plus
                        ' cam-access, which was already checked against the stored password above.
                        If httpHeader.otherHeadList.ContainsKey(defValue & 1) And httpHeader.otherHeadList.ContainsKey(defValue & 2) Then
                            errorStep = 23
                            If httpHeader.otherHeadList.ContainsKey(defValue) = False Then
                                HttpDelegate = "ACCESS=" & CStr(False) & "]|["
                                Exit Try
                            End If
                            errorStep = 24
                            defPassword1 = localUncode(httpHeader.otherHeadList.Item(defValue & 1), logActivity)
                            defPassword2 = localUncode(httpHeader.otherHeadList.Item(defValue & 2), logActivity)
                            ' Both new values are decoded and must be equal; if they differ, the
                            ' request is refused with ACCESS=False.
                            If defPassword1 <> defPassword2 Then
                                logIt("Unable to change default " & "ACCESS".ToLower & " with different password.")
                                HttpDelegate = "ACCESS=" & CStr(False) & "]|["
                                Exit Try
                            Else
                                errorStep = 25
                                logIt("Head- " & "ACCESS".ToLower & "1: " & CStr(Len(httpHeader.otherHeadList.Item(defValue & 1))))
                                logIt("Head- " & "ACCESS".ToLower & "2: " & CStr(Len(httpHeader.otherHeadList.Item(defValue & 2))))
                                ' Assigning the property codes the new password and saves it to
                                ' preferences; the client's copy is stored in coded form as well.
                                AdminPasswordAccess = defPassword2
                                currentClient.defaultPassword = localCode(AdminPasswordAccess, logActivity)

                                ' Restart server with new admin password
                                HttpDelegate = "REBOOT=" & CStr(True) & "]|["
                                ' The answer is set to "REBOOT=True]|[" before the server is
                                ' stopped and started again from inside this request; stop or
                                ' start failures are only logged.
                                If StopServer(Not logActivity) = False Then AddError("Stopping Server operation failed.", False, False, True, True)
                                If StartServer(logActivity) = False Then AddError("Restarting Server operation failed.", False, False, True, True)

                                Exit Try
                            End If
                        End If
                    End If

                    ' With tracing on, the licence headers are logged: plain ones as received,
                    ' coded ones (labels, public key, hash) after decoding.
                    If logActivity = True Then
                        errorStep = 26
                        For Each licenceItem In {"Date", "Edition", "Edition-id", "Application-Name", "Application-Version"}
                            defValue = LCase("Licence-" & licenceItem)
                            If httpHeader.otherHeadList.ContainsKey(defValue) = True AndAlso Len(httpHeader.otherHeadList.Item(defValue)) > 0 Then logIt("Head- " & licenceItem & ": " & httpHeader.otherHeadList.Item(defValue))
                        Next
                        For Each licenceItem In {"Label" & 1, "Label" & 2, "Public", "Hash"}
                            defValue = LCase("Licence-" & licenceItem)
                            If httpHeader.otherHeadList.ContainsKey(defValue) = True AndAlso Len(httpHeader.otherHeadList.Item(defValue)) > 0 _
                                Then logIt("Head- " & licenceItem & ": " & localUncode(httpHeader.otherHeadList.Item(defValue)))
                        Next
                    End If
                End If

                '-----------------------------------------------------------------
                ' POST Content is requested
                ' Several possibilites including: dblist, dbcaregory and dbrecord
                '-----------------------------------------------------------------
                errorStep = 27
                ' Dispatch is on the HTTP verb: GET and POST produce data, PUT reads property
                ' lines, DELETE and HEAD answer 501, and any other verb answers 400.
                Select Case httpHeader.headCommand
                    Case "GET"
                        '-----------------------------------------------------------------
                        ' GET: For files (Picture, Sound, Stylesheets, Etc.)
                        ' It can only be authorised to List Logs and to get default files.
                        ' Process is:
                        ' --> Without authentication: 
                        ' ----> Default files
                        ' ----> Pictures (Userlist) (Unsecure Utility Web page)
                        ' --> With Client authentication:
                        ' ----> Pictures (Loglist) (Utility Web page)
                        ' --> With Admin-ROLE authentication:
                        ' ----> Stylesheets 
                        '-----------------------------------------------------------------
                        logIt("GET return: " & theHttpData)
                        errorStep = 30
                        ' GET returns theHttpData, the text the HTTP layer passed in, unchanged.
                        HttpDelegate = theHttpData

                    Case "POST"
                        '-----------------------------------------------------------------
                        ' All content is required using an Html format
                        '-----------------------------------------------------------------
                        ' HTTP POST request list:
                        ' RESTURL: /api/list?type=ADDRESSBOOK&item=ADMIN
                        ' REQUEST: GET / 
                        '          Host: localhost: 9580 
                        ' PREDICTED RESPONSE: 
                        ' HTTP/1.1 200 OK
                        '  Data: {[]}
                        '-----------------------------------------------------------------
                        ' Returned values list:
                        ' {[DBLIST]:{[[nn]:[XXX] ...}
                        ' {[DBCATEGORY]:{[ADDRESSBOOK]:{[][][...]}
                        ' {[DBRECORD]:CONTACT:{ADDRESSBOOKindex}
                        ' {dbsearch]:CONTACT:{ADDRESSBOOKindex}
                        '-----------------------------------------------------------------
                        errorStep = 40
                        ' Each non-empty body line is tested in turn, and the first line naming a
                        ' known command answers and ends the request. The tests use InStr, so the
                        ' plain DB test must come last, because it would also match DBLIST,
                        ' DBCATEGORY and the other DB commands.
                        For Each requestedCommand In Split(httpData, vbCrLf)
                            If Len(Trim(requestedCommand)) > 0 Then
                                If InStr(requestedCommand.Trim, "ADMIN") > 0 Then
                                    logIt("ADMIN...")
                                    errorStep = 9401
                                    ' An ADMIN line needs service mode and the ADMIN role;
                                    ' otherwise the error is logged and the next line is tried, so
                                    ' the answer stays 404 if no other line matches.
                                    If ServiceMode = False Then
                                        AddError("Uncompatible serveur mode. Operation is stopped.", False, False, True, True)
                                    ElseIf currentClient.userRole <> "ADMIN" Then
                                        AddError("Uncompatible role mode. Operation is stopped.", False, False, True, True)
                                    Else
                                        ' ADMIN is tested before the DB commands, so a line that
                                        ' contains both words is handled as an admin command.
                                        HttpDelegate = HttpDelegatePOSTadmin(requestedCommand)
                                        Exit Try
                                    End If
                                ElseIf InStr(requestedCommand.Trim, "DBLIST") > 0 Then
                                    logIt("LIST...")
                                    errorStep = 401
                                    ' DBLIST ignores the rest of its line and lists the known
                                    ' databases.
                                    HttpDelegate = HttpDelegatePOSTdatabaseList()
                                    Exit Try
                                ElseIf InStr(requestedCommand.Trim, "DBCATEGORY") > 0 Then
                                    logIt("CATEGORY...")
                                    errorStep = 402
                                    HttpDelegate = HttpDelegatePOSTdatabaseCategory(requestedCommand)
                                    Exit Try
                                ElseIf InStr(requestedCommand.Trim, "DBRECORD") > 0 Then
                                    logIt("RECORD...")
                                    errorStep = 403
                                    HttpDelegate = HttpDelegatePOSTdatabaseRecord(requestedCommand)
                                    Exit Try
                                ElseIf InStr(requestedCommand.Trim, "DBID") > 0 Then
                                    logIt("ID...")
                                    errorStep = 404
                                    HttpDelegate = HttpDelegatePOSTdatabaseRecordID(requestedCommand)
                                    Exit Try
                                ElseIf InStr(requestedCommand.Trim, "DBSEARCH") > 0 Then
                                    logIt("SEARCH...")
                                    errorStep = 405
                                    HttpDelegate = HttpDelegatePOSTsearch(requestedCommand)
                                    Exit Try
                                ElseIf InStr(requestedCommand.Trim, "DB") > 0 Then
                                    logIt("DB...")
                                    errorStep = 407
                                    If httpHeader.otherHeadList IsNot Nothing Then
                                        If httpHeader.otherHeadList.ContainsKey("ACCESS") Then
                                            errorStep = 408
                                            ' Verify the access of the Client to this DB
                                        End If
                                    End If
                                    ' The line is split on "]|[": segment 1 is the database folder
                                    ' and segment 2 the access value. A line with fewer segments
                                    ' makes the index raise, and the Catch answers 500.
                                    targetDB = CheckPath(Split(requestedCommand, "]|[")(1))
                                    errorStep = 417
                                    Dim theNewDB As AddressBookManager = Nothing
                                    HttpDelegate = OpenNetRequestDB(theNewDB, targetDB, Split(requestedCommand, "]|[")(2))
                                    errorStep = 427
                                    ' An empty open result means the database was loaded; its XML
                                    ' properties become the answer, or 404 - DB when they are
                                    ' empty.
                                    If HttpDelegate = Nothing Then
                                        HttpDelegate = "ERROR 500 INTERNAL SERVER ERROR"
                                        If theNewDB IsNot Nothing Then
                                            errorStep = 4271
                                            HttpDelegate = theNewDB.GetXmlProperties
                                            errorStep = 4272
                                            If Len(HttpDelegate) <= 0 Then HttpDelegate = "ERROR 404 NOT FOUND - DB"
                                        End If
                                    End If
                                    errorStep = 437
                                    ' The manager is released after each request, so nothing stays
                                    ' open between calls.
                                    theNewDB = Nothing
                                    Exit Try
                                End If
                            End If
                        Next
                    '-------------------------------------------------------------------------------
                    Case "PUT"
                        errorStep = 50
                        ' PUT answers 501 unless a DBPROPERTIES line is found; that line opens the
                        ' named database using the same segment layout as the POST DB line.
                        HttpDelegate = "ERROR 501 NOT IMPLEMENTED"
                        For Each requestedCommand In Split(httpData, vbCrLf)
                            If Len(Trim(requestedCommand)) > 0 Then
                                If InStr(requestedCommand.Trim, "DBPROPERTIES") > 0 Then
                                    errorStep = 51
                                    targetDB = CheckPath(Split(requestedCommand, "]|[")(1))

                                    errorStep = 52
                                    Dim theNewDB As AddressBookManager = Nothing
                                    HttpDelegate = OpenNetRequestDB(theNewDB, targetDB, Split(requestedCommand, "]|[")(2))
                                    errorStep = 53
                                    If HttpDelegate = Nothing Then
                                        HttpDelegate = "ERROR 500 INTERNAL SERVER ERROR"
                                        If theNewDB IsNot Nothing Then
                                            errorStep = 54
                                            If Len(HttpDelegate) <= 0 Then HttpDelegate = "ERROR 404 NOT FOUND - DB PROPERTIES"
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    '-------------------------------------------------------------------------------
                    Case "DELETE"
                        errorStep = 60
                        HttpDelegate = "ERROR 501 NOT IMPLEMENTED"
                        ' There is nothing requested in Header.
                        ' We could also provide an error message
                    '-------------------------------------------------------------------------------
                    Case "HEAD"
                        errorStep = 70
                        HttpDelegate = "ERROR 501 NOT IMPLEMENTED"
                        ' There is nothing requested in Header.
                        ' We could also provide an error message
                    '-------------------------------------------------------------------------------
                    Case Else
                        errorStep = 80
                        ' Any verb other than GET, POST, PUT, DELETE and HEAD is treated as a bad
                        ' request.
                        HttpDelegate = "ERROR 400 BAD REQUEST"
                End Select
            Catch ex As Exception
                AddError(InfoLabel & "- delegating http client operation failed: ERR-#" & errorStep & "|" & ex.Message, False, False, True, True)
                ' Any exception raised in this method answers 500, and the stage reached is
                ' logged.
                HttpDelegate = "ERROR 500 INTERNAL SERVER ERROR"
            Finally
                logIt("--------------------------------------- End of delegating.")
                ' Logs are flushed after each request, whether it succeeded or not.
                FlushTheLogs()
            End Try
            ' Exit Try passes through Finally and continues here, so every answer, error or data,
            ' ends with a line break.
            HttpDelegate &= vbCrLf
        End Function
        '-------------------------------------------------------------------------
        ' Procedure : HttpDelegatePOSTadmin
        ' Purpose   : To manage the server settings on behalf of an admin client request
        '-------------------------------------------------------------------------
        Private Function HttpDelegatePOSTadmin(ByVal httpCommand As String) As String
            ' Default answer, kept when service mode is off or the line holds no ADMIN; in those
            ' cases only an error is logged. "ACCESS=" & True gives "ACCESS=True]|[".
            HttpDelegatePOSTadmin = "ACCESS=" & True & "]|["
            Dim errorStep As Integer = 0
            Try
                errorStep = 9401
                If ServiceMode = False Then
                    AddError("Uncompatible service mode: Operation is stopped.", False, False, True, True)
                ElseIf InStr(httpCommand.Trim, "ADMIN") <= 0 Then
                    AddError("Uncompatible role mode: Operation is stopped.", False, False, True, True)
                Else
                    ' RESTURL: /api/setup?type=ADMIN&item=FOLDER&value=
                    ' REQUEST: GET / HttpDelegatePOSTadmin
                    '          Host: localhost: 9580 
                    ' PREDICTED RESPONSE: 
                    ' HTTP/1.1 200 OK
                    '  Data: {[{]:{[myFolder]}
                    ' HTTP/1.1 404 NOT FOUND -> logout. Password not verified
                    '-----------------------------------------------------------------
                    Dim newFolder As String = Nothing
                    Dim newPort As String = Nothing
                    Dim newTrace As Integer = 0

                    Dim RebootServer As Boolean = False
                    Dim returnValue As String = Nothing

                    errorStep = 9402
                    ' The command line is split on "]|[" and each segment is tested in the order
                    ' below. Because InStr matches substrings, BACKUPFOLDER= and SERVICEFOLDER=
                    ' must be tested before FOLDER=, which both contain; BACKUP= does not match
                    ' inside BACKUPVALUE= or BACKUPFOLDER=.
                    For Each requestedCommand In Split(httpCommand, "]|[")
                        If InStr(requestedCommand.Trim, "LISTLOGIN") > 0 Then
                            logIt("Getting users list...")
                            If _clientsListOfServer Is Nothing Then
                                HttpDelegatePOSTadmin = "ERROR 404 NOT FOUND"
                                Exit Function
                            End If
                            Dim usersListFile As String = "UsersList.html"
                            ' Setting root folder 
                            newFolder = CheckPath(LibraryGlobal.PreferencesMgnt.GetPreferences("HttpRoot", CheckPath(MainDataFolder) & "www\", "HttpNetwork"))
                            logIt("Building: " & newFolder & usersListFile)
                            If LibraryGlobal.FileMgnt.PutTextToFile(GetUsersListPage, newFolder & usersListFile) = True Then
                                HttpDelegatePOSTadmin = usersListFile
                            Else
                                AddError(InfoLabel & "- writing HTML users list data operation failed.|" & usersListFile, False, False, True, True)
                                HttpDelegatePOSTadmin = "ERROR "
                            End If
                            Exit Function
                        ElseIf InStr(requestedCommand.Trim, "LISTTRACE") > 0 Then
                            logIt("Getting logs list...")
                            errorStep = 9413
                            ' With tracing on, buffered log lines are flushed first so the page
                            ' includes them.
                            If logActivity = True Then FlushTheLogs()
                            Dim logsListFile As String = "LogsList.html"
                            ' Setting root folder 
                            newFolder = CheckPath(LibraryGlobal.PreferencesMgnt.GetPreferences("HttpRoot", CheckPath(MainDataFolder) & "www\", "HttpNetwork"))
                            logIt("Building: " & newFolder & logsListFile)
                            If LibraryGlobal.FileMgnt.PutTextToFile(GetLogsListPage, newFolder & logsListFile) = True Then
                                HttpDelegatePOSTadmin = logsListFile
                            Else
                                AddError(InfoLabel & "- writing HTML logs list data operation failed.|" & logsListFile, False, False, True, True)
                                HttpDelegatePOSTadmin = "ERROR "
                            End If
                            Exit Function
                        ElseIf InStr(requestedCommand.Trim, "ACCESS=") > 0 Then
                            logIt("Server values...")
                            errorStep = 9403
                            ' ACCESS= returns all current settings as NAME=value segments, each
                            ' ended by "]|[", such as
                            ' "ACCESS=True]|[FOLDER=...]|[PORT=8075]|[TRACE=False]|[...". It then
                            ' leaves the loop, so no later segment is applied.
                            returnValue = "ACCESS=" & True
                            returnValue &= "]|["
                            returnValue &= "FOLDER=" & PreferencesMgnt.GetPreferences("Directory", MainDataFolder, "Global")
                            returnValue &= "]|["
                            returnValue &= "PORT=" & PreferencesMgnt.GetPreferences("Port", 8075, "HttpNetwork")
                            returnValue &= "]|["
                            returnValue &= "TRACE=" & logActivity
                            returnValue &= "]|["
                            ' BACKUP is True when the rotation preference is above zero, with 0 as
                            ' its default; BACKUPVALUE reports the rotation itself, with 6 as its
                            ' default.
                            returnValue &= "BACKUP=" & (PreferencesMgnt.GetPreferences("BackupMonthRotation", 0, "Backup") > 0)
                            returnValue &= "]|["
                            returnValue &= "BACKUPVALUE=" & PreferencesMgnt.GetPreferences("BackupMonthRotation", 6, "Backup")
                            returnValue &= "]|["
                            returnValue &= "BACKUPFOLDER=" & PreferencesMgnt.GetPreferences("BackupFolder", CheckPath(MainDataFolder) & "Backup", "Backup")
                            returnValue &= "]|["
                            returnValue &= "SERVICEFOLDER=" & PreferencesMgnt.GetPreferences("HttpRoot", CheckPath(MainDataFolder) & "www\", "HttpNetwork")
                            returnValue &= "]|["
                            Exit For
                        ElseIf InStr(requestedCommand.Trim, "ACCESS_CHECK=") > 0 Then
                            logIt("Check Access...")
                            errorStep = 9404
                            ' ACCESS_CHECK= only confirms the access that HttpDelegate already
                            ' checked, and leaves the loop.
                            returnValue = "ACCESS=" & True
                            returnValue &= "]|["
                            Exit For
                        ElseIf InStr(requestedCommand.Trim, "BACKUP=") > 0 Then
                            logIt("Set Backup...")
                            errorStep = 9408
                            ' False sets the rotation to zero; True sets it to 6 only when it is
                            ' zero or less. Example: a stored 0 becomes 6, and a stored 3 stays 3.
                            If CBool(StringMgnt.StrAfter(requestedCommand, "BACKUP=")) = False Then
                                logIt("Admin backup rotation changed to zero.")
                                PreferencesMgnt.SetPreferences("BackupMonthRotation", 0, "Backup")
                            Else
                                logIt("Rotation: default")
                                If PreferencesMgnt.GetPreferences("BackupMonthRotation", 0, "Backup") <= 0 Then
                                    logIt("Admin backup rotation changed to default.")
                                    PreferencesMgnt.SetPreferences("BackupMonthRotation", 6, "Backup")
                                End If
                            End If
                            returnValue = "200 OK"
                        ElseIf InStr(requestedCommand.Trim, "BACKUPVALUE=") > 0 Then
                            logIt("Set Backup cycle...")
                            errorStep = 9409
                            newTrace = 0
                            ' A non-numeric value counts as 0; negative numbers are ignored, and
                            ' the preference is written only when the value changes. Example:
                            ' BACKUPVALUE=12 with 6 stored saves 12.
                            If IsNumeric(StringMgnt.StrAfter(requestedCommand, "BACKUPVALUE=")) Then newTrace = CInt(StringMgnt.StrAfter(requestedCommand, "BACKUPVALUE="))
                            If newTrace >= 0 And newTrace <> PreferencesMgnt.GetPreferences("BackupMonthRotation", 0, "Backup") Then
                                logIt("Admin backup rotation changed: " & newTrace)
                                PreferencesMgnt.SetPreferences("BackupMonthRotation", newTrace, "Backup")
                            End If
                            returnValue = "200 OK"
                        ElseIf InStr(requestedCommand.Trim, "BACKUPFOLDER=") > 0 Then
                            logIt("Set Backup folder...")
                            errorStep = 9410
                            newFolder = CheckPath(StringMgnt.StrAfter(requestedCommand, "BACKUPFOLDER="))
                            ' An empty path falls back to the Backup subfolder of the stored data
                            ' folder. The folder is created if needed, and it is saved only when
                            ' it exists and differs from the stored one.
                            If Len(newFolder) <= 0 Then newFolder = CheckPath(CheckPath(PreferencesMgnt.GetPreferences("Directory", MainDataFolder, "Global")) & "Backup")
                            If Directory.Exists(newFolder) = False Then
                                If Directory.CreateDirectory(newFolder) Is Nothing Then AddError("Unable to create backup directory.|" & newFolder, False, False, True, True)
                            End If
                            If Directory.Exists(newFolder) = True And newFolder <> PreferencesMgnt.GetPreferences("BackupFolder", Nothing, "Backup") Then
                                logIt("Admin backup folder changed: " & newFolder)
                                PreferencesMgnt.SetPreferences("BackupFolder", newFolder, "Backup")
                            End If
                            returnValue = "200 OK"
                        ElseIf InStr(requestedCommand.Trim, "SERVICEFOLDER=") > 0 Then
                            logIt("Set Service folder...")
                            errorStep = 9412
                            newFolder = CheckPath(StringMgnt.StrAfter(requestedCommand, "SERVICEFOLDER="))
                            Dim defaultServicePath As String = CheckPath(MainDataFolder) & "www\"
                            ' Same rule as the backup folder, with the www subfolder of the data
                            ' folder as the fallback and HttpRoot as the stored key.
                            If Len(newFolder) <= 0 Then newFolder = CheckPath(PreferencesMgnt.GetPreferences("HttpRoot", defaultServicePath, "HttpNetwork"))
                            If Directory.Exists(newFolder) = False Then
                                If Directory.CreateDirectory(newFolder) Is Nothing Then AddError("Unable to create service directory.|" & newFolder, False, False, True, True)
                            End If
                            If Directory.Exists(newFolder) = True And newFolder <> PreferencesMgnt.GetPreferences("HttpRoot", Nothing, "HttpNetwork") Then
                                logIt("Admin service folder changed: " & newFolder)
                                PreferencesMgnt.SetPreferences("HttpRoot", newFolder, "HttpNetwork")
                            End If
                            returnValue = "200 OK"
                        ElseIf InStr(requestedCommand.Trim, "FOLDER=") > 0 Then
                            logIt("Set Database folder...")
                            errorStep = 9407
                            newFolder = StringMgnt.StrAfter(requestedCommand, "FOLDER=")
                            ' The data folder changes only to an existing folder different from
                            ' the current one; the setter saves it, and a restart is scheduled.
                            If MainDataFolder <> newFolder AndAlso Directory.Exists(newFolder) = True Then
                                logIt("Admin main database folder changed: " & newFolder)
                                RebootServer = True
                                MainDataFolder = newFolder
                            End If
                        ElseIf InStr(requestedCommand.Trim, "PORT=") > 0 Then
                            logIt("Set Port number...")
                            errorStep = 9411
                            newPort = StringMgnt.StrAfter(requestedCommand, "PORT=")
                            ' A positive number different from the stored port is saved and
                            ' schedules a restart; any other value is ignored.
                            If IsNumeric(newPort) = True AndAlso (CInt(newPort) > 0 And PreferencesMgnt.GetPreferences("Port", Nothing, "HttpNetwork") <> newPort) Then
                                RebootServer = True
                                logIt("Admin port number changed: " & newPort)
                                PreferencesMgnt.SetPreferences("Port", newPort, "HttpNetwork")
                            End If
                        ElseIf InStr(requestedCommand.Trim, "TRACE=") > 0 Then
                            logIt("Set Log activity...")
                            errorStep = 9412
                            ' Logs are flushed when tracing is turned off; the flag is saved as
                            ' the Log preference, which the constructor reads on start.
                            logActivity = CBool(StringMgnt.StrAfter(requestedCommand, "TRACE="))
                            If logActivity = False Then FlushTheLogs()
                            logIt("Admin activate trace: " & CStr(logActivity))
                            PreferencesMgnt.SetPreferences("Log", logActivity)
                        End If
                    Next
                    ' reset
                    If RebootServer Then
                        ' After a folder or port change, the answer becomes "REBOOT=True]|[",
                        ' replacing any earlier result, and the server is stopped and started
                        ' again.
                        logIt("Restart...")
                        ' The access is updated at the begining of reboot procedure. Restart server with new admin password
                        returnValue = "REBOOT=" & CStr(True) & "]|["

                        If StopServer(Not logActivity) = False Then AddError("Stopping Server operation failed.", False, False, True, True)
                        If StartServer(logActivity) = False Then AddError("Restarting Server operation failed.", False, False, True, True)
                    End If
                    logIt("Data return length: " & returnValue.Length)
                    ' Setter branches set returnValue to "200 OK", but FOLDER=, PORT= and TRACE=
                    ' do not, so the answer reflects the last branch that assigned it.
                    HttpDelegatePOSTadmin = returnValue
                End If
            Catch ex As Exception
                AddError(InfoLabel & "- delegating POST http admin operation failed: ERR-#" & errorStep & "|" & ex.Message, False, False, True, True)
                HttpDelegatePOSTadmin = "ERROR 500 INTERNAL SERVER ERROR"
            End Try
        End Function
        '-----------------------------------------------------------------
        ' DBLIST request template:
        ' RESTURL: /api/list?type=ADDRESSBOOK&item=LIST
        ' REQUEST: GET / HttpDelegatePOSTdatabaseList
        '          Host: localhost: 9580 
        ' PREDICTED RESPONSE: 
        ' HTTP/1.1 200 OK
        '  Data: {[DBLIST]:{[0]:{[SERVICE]:{False}]|[dbPath1];...[](;..)}
        '               {[DBLIST]:{[[nn]:[XXX]]|[1]:{dalkbfbjggktfukjsodbhfkndloqml}]|[dbpath2]
        '                                           {dbgkjsodbnfkiligjgjfoqkfjoqkldvpqlqldktsg}...
        ' HTTP/1.1 404 NOT FOUND
        ' HTTP/1.1 500 INTERNAL SERVER ERROR
        '-----------------------------------------------------------------
        Private Function HttpDelegatePOSTdatabaseList() As String
            HttpDelegatePOSTdatabaseList = Nothing
            Dim errorStep As Integer = 0
            Dim resultList As String = Nothing
            Try
                Dim availableDB As Dictionary(Of String, String) = New Dictionary(Of String, String)

                errorStep = 401
                ' The answer starts with the service flag and whether an admin password is set.
                ' Example: with service mode off and a password stored, it starts with
                ' "]|[SERVICE]|[False]|[True]|[".
                resultList = "]|[SERVICE]|[" & ServiceMode.ToString & "]|[" & CStr(Len(AdminPasswordAccess) > 0) & "]|["
                ' Only in service mode are the subfolders of the data folder scanned; each one
                ' holding AddressBook.xml adds a line "]|[folder]|[<IsXmlFile result>]|[".
                If ServiceMode = True And Directory.Exists(MainDataFolder) = True Then
                    errorStep = 411
                    ' Assigning through the property runs the setter again, which rewrites the
                    ' Directory preference.
                    MainDataFolder = CheckPath(MainDataFolder)
                    errorStep = 412
                    For Each subfolder In Directory.GetDirectories(MainDataFolder)
                        errorStep = 413
                        Dim thePath As String = CheckPath(subfolder)
                        Dim theDB As String = thePath & "AddressBook.xml"
                        errorStep = 414
                        If File.Exists(theDB) = True AndAlso availableDB.ContainsKey(thePath) = False Then
                            logIt("DB available in main data folder: " & thePath)
                            resultList &= vbCrLf & "]|[" & thePath & "]|[" & IsXmlFile(theDB) & "]|["
                        End If
                    Next
                End If
                ' Search for and List all KEY in RECENT FILES Section
                For theID As Integer = 1 To 5
                    ' Up to five recent files, keys File1 to File5 of the RecentFiles section, are
                    ' added the same way in either mode; empty keys are skipped.
                    Dim defData As String = LibraryGlobal.PreferencesMgnt.GetPreferences("File" & theID, Nothing, "RecentFiles")
                    If Len(Trim(defData)) > 0 Then
                        errorStep = 415
                        defData = CheckPath(defData)
                        ' In service mode each recent folder is also recorded in availableDB.
                        If ServiceMode = True Then availableDB.Add(defData, defData)
                        logIt("DB available: " & defData)
                        resultList &= vbCrLf & "]|[" & defData & "]|[" & IsXmlFile(defData & "AddressBook.xml") & "]|["
                    End If
                Next

                logIt("DB list return length: " & resultList.Length)
                ' Each entry starts on its own line, and the list ends with a line break.
                HttpDelegatePOSTdatabaseList = resultList & vbCrLf
            Catch ex As Exception
                AddError(InfoLabel & "- delegating POST http database operation failed: ERR-#" & errorStep & "|" & ex.Message, False, False, True, True)
                HttpDelegatePOSTdatabaseList = "ERROR 500 INTERNAL SERVER ERROR"
            End Try
        End Function
        '-----------------------------------------------------------------
        ' DBCATEGORY request template:
        ' RESTURL: /api/list?type=ADDRESSBOOK&item=ALL
        ' REQUEST: GET / HttpDelegatePOSTdatabaseCategory
        '          Host: localhost: 9580 
        ' PREDICTED RESPONSE: 
        ' HTTP/1.1 200 OK
        '  Data: {[DBCATEGORY]:{[ADDRESSBOOK]:[dbPath]:{[]}
        '                       {[NOTES]:[dbPath]:{...]}
        '               {[DBCATEGORY]:ADDRESSBOOK:{[SETID]:{232322323]|[CLOACLID]:{5555]}}
        ' HTTP/1.1 404 NOT FOUND
        ' HTTP/1.1 500 INTERNAL SERVER ERROR
        '-----------------------------------------------------------------
        Private Function HttpDelegatePOSTdatabaseCategory(ByVal httpCommand As String) As String
            HttpDelegatePOSTdatabaseCategory = Nothing
            Dim errorStep As Integer = 0
            ' Starts as a 500 text; it is replaced below by the open result or by the category
            ' data.
            Dim resultList As String = "ERROR 500 INTERNAL SERVER ERROR" & vbCrLf
            ' DB objects are destroyed from memory using ":Nothing" .
            Dim newDB As AddressBookManager = Nothing
            Dim theData As DataSet = Nothing
            Try
                ' RESTURL: /api/categories/Contact;Alias;Internet;Phone;Job;Address?dbpath=<database folder>&dbaccess=<access>
                ' RESTURL: /api/category?type=TYPE&item=ITEM&hd=<database folder> -- value is crypted
                '-----------------------------------------------------------------
                ' REQUEST: GET / HttpDelegatePOSTdatabaseCategory
                '          Host: localhost: 9580 
                ' PREDICTED RESPONSE: 
                ' HTTP/1.1 200 OK
                '-----------------------------------------------------------------
                ' HTTP/1.1 404 NOT FOUND
                ' HTTP/1.1 500 INTERNAL SERVER ERROR
                '-----------------------------------------------------------------
                ' Category means: TYPE (ADDRESSBOOK) = ITEM (ALL, TYPE of DATA)
                ' ItemList contains the includes list, each one being separated by a semi-column ";"
                '-----------------------------------------------------------------
                Dim myList As String() = Split(httpCommand, "]|[")
                ' [1]: target DB
                ' [2]: access to coded DB
                ' [3]: List of keys to export
                ' [0]: order type: Header of list
                ' Will no tbe used: [4]: Multiple or single
                ' Will no tbe used: [5]: Sorting order
                ' Will no tbe used: dbaccess
                ' Will no tbe used: order
                ' Will no tbe used: sort
                ' Will no tbe used: xsl stylesheet...?.. added on this level ???
                errorStep = 403
                ' Segments after splitting on "]|[": 0 holds DBCATEGORY and the category name, 1
                ' the database folder, 2 the access value, 3 the field list separated by ";".
                ' Example: "DBCATEGORY CONTACT]|[<folder>]|[<access>]|[A;B" asks for fields A and
                ' B of the contacts.
                Dim targetDB As String = CheckPath(myList(1))
                Dim targetDBaccess As String = myList(2)
                Dim targetDBitem As String = myList(3)


                theData = New DataSet
                errorStep = 412
                If theData Is Nothing Then
                    AddError("Unable to allocate content for receiving data: " & errorStep & "|Database Category.", False, False, True, True)
                    Exit Function
                End If

                ' If the database fails to open, its error text (404, 401 or 500) becomes the
                ' answer.
                resultList = OpenNetRequestDB(newDB, targetDB, targetDBaccess)
                errorStep = 422
                If resultList = Nothing Then
                    resultList = "ERROR 500 INTERNAL SERVER ERROR" & vbCrLf
                    If newDB IsNot Nothing Then
                        resultList = Nothing

                        errorStep = 432
                        ' The category name is what remains of segment 0 after DBCATEGORY is
                        ' removed and the text is trimmed; a name not listed below leaves the
                        ' result empty, which gives 404 - CATEGORY.
                        Dim targetCat As String = myList(0).Replace("DBCATEGORY", Nothing).Trim
                        ' Checking contacts DB loading
                        Select Case targetCat
                            Case "CONTACT"

                                logIt("Asking to access to CONTACT")
                                errorStep = 4321
                                If newDB.theContacts IsNot Nothing = True Then
                                    ' Using the db is loaded
                                    If newDB.theContacts.GetTable(theData, True, False, ListMgnt.StringToList(targetDBitem, ";", True), False) = True Then
                                        logIt("Transforming content to Xml. CONTACT")
                                        errorStep = 43210
                                        resultList = theData.GetXml
                                    Else : logIt("Request result is empty: CONTACT")
                                    End If
                                Else : logIt("Database is empty: CONTACT")
                                End If
                            Case "COMPANY"
                                logIt("Asking to access to COMPANY")
                                errorStep = 4322
                                If newDB.theCompanies IsNot Nothing = True Then
                                    ' Using the db is loaded
                                    If newDB.theCompanies.GetTable(theData, True, False, ListMgnt.StringToList(targetDBitem, ";", True), False) = True Then
                                        logIt("Transforming content to Xml. COMPANY")
                                        errorStep = 43220
                                        resultList = theData.GetXml
                                    Else : logIt("Request result is empty: COMPANY")
                                    End If
                                Else : logIt("Database is empty: COMPANY")
                                End If
                            Case "INVOICE"
                                logIt("Asking to access to INVOICE")
                                errorStep = 4323
                                If newDB.theBills IsNot Nothing = True Then
                                    ' Using the db is loaded
                                    If newDB.theBills.GetTable(theData, True, False, ListMgnt.StringToList(targetDBitem, ";", True), False, Nothing, False, Nothing, "Recipient") = True Then
                                        logIt("Transforming content to Xml. INVOICE")
                                        errorStep = 43230
                                        resultList = theData.GetXml
                                    Else : logIt("Request result is empty: INVOICE")
                                    End If
                                Else : logIt("Database is empty: INVOICE")
                                End If
                            Case "PRODUCT"
                                logIt("Asking to access to PRODUCT")
                                errorStep = 4323
                                If newDB.theProducts IsNot Nothing = True Then
                                    ' Using the db is loaded
                                    If newDB.theProducts.GetTable(theData, True, False, ListMgnt.StringToList(targetDBitem, ";", True), False, False, Nothing, False) = True Then
                                        logIt("Transforming content to Xml. PRODUCT")
                                        errorStep = 43230
                                        resultList = theData.GetXml
                                    Else : logIt("Request result is empty: PRODUCT")
                                    End If
                                Else : logIt("Database is empty: PRODUCT")
                                End If
                        End Select
                        errorStep = 442
                        If Len(resultList) <= 0 Then resultList = "ERROR 404 NOT FOUND - CATEGORY"
                    End If
                End If
                logIt("Category list return length: " & resultList.Length)
                HttpDelegatePOSTdatabaseCategory = resultList
            Catch ex As Exception
                AddError(InfoLabel & "- delegating POST http category operation failed: ERR-#" & errorStep & "|" & ex.Message, False, False, True, True)
                HttpDelegatePOSTdatabaseCategory = "ERROR 500 INTERNAL SERVER ERROR"
            Finally
                ' References are cleared in Finally on every path.
                newDB = Nothing
                theData = Nothing
            End Try
        End Function
        '-----------------------------------------------------------------
        ' DBRECORD request template
        ' RESTURL: api/record?type=TYPE&item=ITEM&hd=<database folder>
        ' REQUEST: GET / HttpDelegatePOSTdatabaseRecord
        '          Host: localhost: 9580 
        ' HTTP Header request cmd: DBRECORD]|[NETWORK
        ' HTTP Content request data: DBRECORD]|[<database folder>]|[0]|
        ' PREDICTED RESPONSE: 
        ' HTTP/1.1 200 OK
        ' Data: <table>
        '           <tr>
        '               <th>Title</th>
        '               <th>Firstname</th>
        '               <th>Lastname</th>
        '           </tr>
        '           <tr>
        '               <td>Title</td>
        '               <td>Jack</td>
        '               <td>Grim</td>
        '           </tr>
        '       </table>
        '-----------------------------------------------------------------
        ' HTTP/1.1 404 NOT FOUND
        ' HTTP/1.1 500 INTERNAL SERVER ERROR
        '-----------------------------------------------------------------
        Private Function HttpDelegatePOSTdatabaseRecord(ByVal httpCommand As String) As String
            ' Answers the HTML view of one record, rendered with the XSL file of its category.
            HttpDelegatePOSTdatabaseRecord = "ERROR 404 NOT FOUND"
            Dim errorStep As Integer = 0
            Dim resultData As String = Nothing
            ' DB objects are destroyed from memory using ":Nothing" .
            Dim newDB As AddressBookManager = Nothing
            Try
                Dim myList As String() = Split(httpCommand, "]|[")
                ' [1]: target DB
                ' [2]: access to coded DB
                ' [3]: ID of record in fact
                Dim targetDB As String = CheckPath(myList(1))
                Dim targetDBaccess As String = myList(2)
                ' Segment 3 is the record ID; the database is opened only for a numeric ID.
                Dim targetDBrecordID As String = myList(3)

                errorStep = 413
                If IsNumeric(targetDBrecordID) Then

                    resultData = OpenNetRequestDB(newDB, targetDB, targetDBaccess)
                    errorStep = 423
                    If resultData = Nothing Then
                        resultData = "ERROR 500 INTERNAL SERVER ERROR"
                        If newDB IsNot Nothing Then
                            resultData = Nothing
                            '-------------------------------------------------------------------
                            ' STEP 4 : DBRECORD: 
                            '-------------------------------------------------------------------
                            errorStep = 433
                            ' The category is segment 0 with DBRECORD removed. CONTACT, COMPANY,
                            ' INVOICE and PRODUCT use Contact.xsl, Company.xsl, Invoice.xsl and
                            ' Product.xsl; any other name gives 404 - RECORD.
                            Dim targetCat As String = Split(httpCommand, "]|[")(0).Replace("DBRECORD", Nothing).Trim
                            ' Checking contacts DB loading
                            Select Case targetCat
                                Case "CONTACT"
                                    errorStep = 4331
                                    resultData = newDB.GetHtmlFromXmlContact(targetDBrecordID, "Contact.xsl", True)

                                Case "COMPANY"
                                    errorStep = 4332
                                    resultData = newDB.GetHtmlFromXmlCompany(targetDBrecordID, "Company.xsl", True)

                                Case "INVOICE"
                                    errorStep = 4333
                                    resultData = newDB.GetHtmlFromXmlInvoice(targetDBrecordID, "Invoice.xsl", True)

                                Case "PRODUCT"
                                    errorStep = 4334
                                    resultData = newDB.GetHtmlFromXmlProduct(targetDBrecordID, "Product.xsl", True)
                            End Select
                            errorStep = 443
                            If Len(resultData) <= 0 Then resultData = "ERROR 404 NOT FOUND - RECORD"
                        End If
                    End If
                End If
                logIt("Record content return length: " & resultData.Length)
                ' An empty result is turned into a 500 answer.
                HttpDelegatePOSTdatabaseRecord = If(Len(resultData) <= 0, "ERROR 500 INTERNAL SERVER ERROR", resultData)
            Catch ex As Exception
                AddError(InfoLabel & "- delegating POST http record operation failed: ERR-#" & errorStep & "|" & ex.Message, False, False, True, True)
                HttpDelegatePOSTdatabaseRecord = "ERROR 500 INTERNAL SERVER ERROR"
            Finally
                newDB = Nothing
            End Try
        End Function
        '-----------------------------------------------------------------
        ' DBID request template
        ' RESTURL: api/get?type=TYPE&item=ITEM&hd=<database folder>
        ' REQUEST: GET / HttpDelegatePOSTdatabaseRecordID
        '          Host: localhost: 9580 
        ' HTTP Header request cmd: DBID]|[NETWORK
        ' HTTP Content request data: DBID]|[<database folder>]|[<record id>]|
        ' PREDICTED RESPONSE: 
        ' HTTP/1.1 200 OK
        ' Data: <table>
        '           <tr>
        '               <th>Title</th>
        '               <th>Firstname</th>
        '               <th>Lastname</th>
        '           </tr>
        '           <tr>
        '               <td>Title</td>
        '               <td>Jack</td>
        '               <td>Grim</td>
        '           </tr>
        '       </table>
        '-----------------------------------------------------------------
        ' HTTP/1.1 404 NOT FOUND
        ' HTTP/1.1 500 INTERNAL SERVER ERROR
        '-----------------------------------------------------------------
        Private Function HttpDelegatePOSTdatabaseRecordID(ByVal httpCommand As String) As String
            ' Answers the raw XML of one record, found by its id attribute.
            HttpDelegatePOSTdatabaseRecordID = "ERROR 404 NOT FOUND"
            Dim errorStep As Integer = 0
            Dim resultData As String = Nothing
            ' DB objects are destroyed from memory using ":Nothing" .
            Dim newDB As AddressBookManager = Nothing
            Try
                Dim myList As String() = Split(httpCommand, "]|[")
                ' [1]: target DB
                ' [2]: access to coded DB
                ' [3]: ID of record in fact
                Dim targetDB As String = CheckPath(myList(1))
                Dim targetDBaccess As String = myList(2)
                Dim targetDBid As String = myList(3)

                errorStep = 414
                If IsNumeric(targetDBid) Then

                    resultData = OpenNetRequestDB(newDB, targetDB, targetDBaccess)
                    errorStep = 424
                    If resultData = Nothing Then
                        resultData = "ERROR 500 INTERNAL SERVER ERROR"
                        If newDB IsNot Nothing Then
                            ' Records are looked up under /Root/ followed by the plural collection
                            ' name, for example /Root/Contacts/Contact for CONTACT.
                            Const XMLpath = "/Root/"
                            resultData = Nothing
                            '-------------------------------------------------------------------
                            ' STEP 4 : DBID: 
                            '-------------------------------------------------------------------
                            errorStep = 434
                            Dim targetCat As String = Split(httpCommand, "]|[")(0).Replace("DBID", Nothing).Trim
                            ' Checking contacts DB loading
                            Select Case targetCat
                                Case "CONTACT"
                                    If newDB.theContacts Is Nothing Then Exit Select
                                    errorStep = 4341
                                    ' When isPathExist returns zero or less, the collection has no
                                    ' record, so the search ends with an empty result, which
                                    ' becomes 404 - ID.
                                    If newDB.theContacts.isPathExist(XMLpath & "Contacts/Contact", False, Nothing, -1) <= 0 Then Exit Select
                                    errorStep = 43411
                                    ' FindElement searches the Contact children of /Root/Contacts
                                    ' for an id attribute equal to the requested ID; OuterXml
                                    ' includes the element's own tag.
                                    Dim theContactElement As Xml.XmlNode = newDB.theContacts.FindElement(XMLpath & "Contacts", "Contact", "id", targetDBid)
                                    errorStep = 43412
                                    If theContactElement Is Nothing Then Exit Select
                                    resultData = theContactElement.OuterXml

                                Case "COMPANY"
                                    If newDB.theCompanies Is Nothing Then Exit Select
                                    errorStep = 4342
                                    If newDB.theCompanies.isPathExist(XMLpath & "Companies/Company", False, Nothing, -1) <= 0 Then Exit Select
                                    errorStep = 43421
                                    Dim theCompanyElement As Xml.XmlNode = newDB.theCompanies.FindElement(XMLpath & "Companies", "Company", "id", targetDBid)
                                    errorStep = 43422
                                    If theCompanyElement Is Nothing Then Exit Select
                                    resultData = theCompanyElement.OuterXml

                                Case "INVOICE"
                                    If newDB.theBills Is Nothing Then Exit Select
                                    errorStep = 4343
                                    If newDB.theBills.isPathExist(XMLpath & "Invoices/Invoice", False, Nothing, -1) <= 0 Then Exit Select
                                    errorStep = 43431
                                    Dim theInvoiceElement As Xml.XmlNode = newDB.theBills.FindElement(XMLpath & "Invoices", "Invoice", "id", targetDBid)
                                    errorStep = 43432
                                    If theInvoiceElement Is Nothing Then Exit Select
                                    resultData = theInvoiceElement.OuterXml
                                Case "PRODUCT"
                                    If newDB.theProducts Is Nothing Then Exit Select
                                    errorStep = 4344
                                    If newDB.theProducts.isPathExist(XMLpath & "Products/Product", False, Nothing, -1) <= 0 Then Exit Select
                                    errorStep = 43441
                                    Dim theProductElement As Xml.XmlNode = newDB.theProducts.FindElement(XMLpath & "Products", "Product", "id", targetDBid)
                                    errorStep = 43442
                                    If theProductElement Is Nothing Then Exit Select
                                    resultData = theProductElement.OuterXml
                            End Select
                            errorStep = 444
                            ' A category not listed, or a record not found, gives 404 - ID.
                            If Len(resultData) <= 0 Then resultData = "ERROR 404 NOT FOUND - ID"
                        End If
                    End If
                End If
                logIt("Record id content return length: " & resultData.Length)
                HttpDelegatePOSTdatabaseRecordID = If(Len(resultData) < 0, "ERROR 500 INTERNAL SERVER ERROR", resultData)
            Catch ex As Exception
                AddError(InfoLabel & "- delegating POST http record from ID operation failed: ERR-#" & errorStep & "|" & ex.Message, False, False, True, True)
                HttpDelegatePOSTdatabaseRecordID = "ERROR 500 INTERNAL SERVER ERROR"
            Finally
                newDB = Nothing
            End Try
        End Function
        '------------------------------------------------------------------------------------------
        ' SEARCH request template
        ' REQUEST: GET / HttpDelegatePOSTsearch
        '          Host: localhost: 9580 
        ' HTTP Header request cmd: DBSEARCH 
        '------------------------------------------------------------------------------------------
        ' DBSEARCH]|[<searched text>]|[1;1;1;1]|[<database folder>]|[<access>]|
        '------------------------------------------------------------------------------------------
        Private Function HttpDelegatePOSTsearch(ByVal httpCommand As String) As String
            HttpDelegatePOSTsearch = Nothing
            Dim errorStep As Integer = 0
            ' DB objects are destroyed from memory using ":Nothing" .
            Dim newDB As AddressBookManager = Nothing
            Try
                Dim returnData As String = Nothing
                ' Segment 1 holds the searched text and three flags separated by ";"; segment 2 is
                ' the folder, 3 the access value and 4 an item value. The text can't contain ";",
                ' which would shift the flags. Example: "abc;1;0;1" searches for abc with flags
                ' True, False and True, since CBool("1") is True and CBool("0") is False.
                Dim privateData As String() = Split(Split(httpCommand, "]|[")(1), ";")
                Dim targetDB As String = CheckPath(Split(httpCommand, "]|[")(2))
                Dim targetDBaccess As String = Split(httpCommand, "]|[")(3)
                Dim targetDBitem As String = Split(httpCommand, "]|[")(4)

                errorStep = 415
                returnData = OpenNetRequestDB(newDB, targetDB, targetDBaccess)
                errorStep = 425
                If returnData = Nothing Then
                    returnData = "ERROR 500 INTERNAL SERVER ERROR"
                    If newDB IsNot Nothing Then

                        Dim targetCat As String = Trim(Split(httpCommand, "]|[")(0).Replace("DBSEARCH", ""))
                        Select Case targetCat
                            Case "CONTACT"
                                If newDB.theContacts Is Nothing Then Exit Select
                                errorStep = 42510
                                ' The flags go to Search as its second, third and fifth arguments,
                                ' with /Root/ as the path; through ?. a Nothing result becomes an
                                ' empty answer, which then becomes 404 - SEARCH.
                                Dim searchResult As DataSet = newDB.theContacts.Search(privateData(0), CBool(privateData(1)), CBool(privateData(2)), "/Root/", CBool(privateData(3)))
                                errorStep = 42511
                                returnData = searchResult?.GetXml
                            Case "COMPANY"
                                If newDB.theCompanies Is Nothing Then Exit Select
                                errorStep = 42520
                                Dim searchResult As DataSet = newDB.theCompanies.Search(privateData(0), CBool(privateData(1)), CBool(privateData(2)), "/Root/", CBool(privateData(3)))
                                errorStep = 42521
                                returnData = searchResult?.GetXml
                            Case "INVOICE"
                                If newDB.theBills Is Nothing Then Exit Select
                                errorStep = 42530
                                Dim searchResult As DataSet = newDB.theBills.Search(privateData(0), CBool(privateData(1)), CBool(privateData(2)), "/Root/", CBool(privateData(3)))
                                errorStep = 42531
                                returnData = searchResult?.GetXml
                            Case "PRODUCT"
                                If newDB.theProducts Is Nothing Then Exit Select
                                errorStep = 42540
                                Dim searchResult As DataSet = newDB.theProducts.Search(privateData(0), CBool(privateData(1)), CBool(privateData(2)), "/Root/", CBool(privateData(3)))
                                errorStep = 42541
                                returnData = searchResult?.GetXml
                            Case Else
                                ' An unknown category answers 404 - DB SEARCH.
                                returnData = "ERROR 404 NOT FOUND - DB SEARCH"
                        End Select
                        If Len(returnData) <= 0 Then returnData = "ERROR 404 NOT FOUND - SEARCH"
                    End If
                End If
                errorStep = 435
                logIt("Search content return length: " & returnData.Length)
                HttpDelegatePOSTsearch = returnData
            Catch ex As Exception
                AddError(InfoLabel & "- delegating POST http search operation failed: ERR-#" & errorStep & "|" & ex.Message, False, False, True, True)
                HttpDelegatePOSTsearch = "ERROR 500 INTERNAL SERVER ERROR"
            Finally
                newDB = Nothing
            End Try
        End Function
        '-------------------------------------------------------------------------
        ' Procedure : StartServer
        ' Purpose   : Start the HTTP server with the request dispatcher
        '-------------------------------------------------------------------------
        Public Function StartServer(Optional startLog As Boolean = False,
                                    Optional ByVal serverRootDir As String = Nothing,
                                    Optional ByVal portNumber As Integer = -1) As Boolean
            ' Registers HttpDelegate as the request handler, so every request the HTTP library
            ' receives runs through it. The root folder and the port (-1 by default) are passed
            ' through with the current trace flag, and the result is the library's start result.
            StartServer = False
            Try

                ' To start activity trace
                If startLog = True Then StartOrStopLog()

                ' Starting HTTP server
                StartServer = HttpServerMod.StartWebServer(New HttpServerMod.HttpServerDelegate(AddressOf HttpDelegate), logActivity, serverRootDir, portNumber)

            Catch ex As Exception
                AddError(InfoLabel & "- starting Contact Server operation failed: " & portNumber & "|" & ex.Message, False, False, True, True)
            End Try
        End Function
        '-------------------------------------------------------------------------
        ' Procedure : StopServer
        ' Purpose   : Stop the HTTP server
        '-------------------------------------------------------------------------
        Public Function StopServer(Optional stopLog As Boolean = False) As Boolean
            StopServer = False
            Try

                ' StartOrStopLog(True) stops logging. During restarts HttpDelegate passes Not
                ' logActivity here, so the log is stopped only when tracing is off.
                If stopLog = True Then StartOrStopLog(True)

                ' Stopping HTTP Server
                StopServer = HttpServerMod.StopWebServer

            Catch ex As Exception
                AddError(InfoLabel & "- stopping Server Mode operation failed.|" & ex.Message, False, False, True, True)
            Finally
                ' The library's server reference is cleared even when stopping fails, so the next
                ' StartServer begins without an old server object.
                HttpServerMod.WebServer = Nothing
            End Try
        End Function
    End Class
End Module
