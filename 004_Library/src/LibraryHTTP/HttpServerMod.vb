Namespace LibraryHTTP

    ''' <summary>
    ''' Embedded HTTP server: one listening port that answers plain HTTP and HTTPS (TLS is detected by the
    ''' first byte of a connection) and hands every request to one delegate, one request at a time.
    ''' Port, root folder, address and certificate come from the preferences (section HttpNetwork).
    ''' </summary>
    Public Module HttpServerMod

        ''' <summary>
        ''' Request handler: gets the parsed request and, for a GET, the text of the requested file
        ''' (Nothing when missing), else the body; returns the answer. An answer that starts with
        ''' "ERROR nnn" is sent with status nnn.
        ''' </summary>
        Public Delegate Function HttpServerDelegate(ByVal httpHeader As RequestHeader, ByVal theHttpData As String) As String

        ''' <summary>
        ''' The running server (Nothing when no server runs).
        ''' </summary>
        Public WebServer As ClassWebServer

        Private Const cSection As String = "HttpNetwork"
        Private Const cMaxContent As Integer = 16 * 1024 * 1024
        ' The delegate, the preferences and the logs are not thread-safe: one request (or start, stop) at a time.
        Private ReadOnly requestLock As New Object
        Private runningServer As ClassWebServer

        ''' <summary>
        ''' Starts the server (or keeps the one running on the same port) with this request handler.
        ''' </summary>
        ''' <param name="theCallBack">Handler of every request.</param>
        ''' <param name="logActivity">True to log every request and its status.</param>
        ''' <param name="rootDir">Folder of the files served by GET; Nothing for the preference HttpRoot.</param>
        ''' <param name="portNumber">Port; 0 or less for the preference Port (default 8075).</param>
        ''' <returns>True when the server listens.</returns>
        Public Function StartWebServer(ByVal theCallBack As HttpServerDelegate, Optional ByVal logActivity As Boolean = False,
                                       Optional ByVal rootDir As String = Nothing, Optional ByVal portNumber As Integer = -1) As Boolean
            StartWebServer = False
            SyncLock requestLock
                Try
                    If portNumber <= 0 Then portNumber = CInt(LibraryGlobal.PreferencesMgnt.GetPreferences("Port", 8075, cSection))
                    If runningServer IsNot Nothing AndAlso runningServer.Port <> portNumber Then
                        runningServer.Halt()
                        runningServer = Nothing
                    End If
                    Dim theServer As ClassWebServer = If(runningServer, New ClassWebServer(portNumber))
                    theServer.callBack = theCallBack
                    theServer.logActivity = logActivity
                    theServer.fixedRoot = rootDir
                    If runningServer Is Nothing Then
                        Dim theAddress As String = Environment.GetEnvironmentVariable("HTTP_SERVER_ADDRESS")
                        If Len(theAddress) <= 0 Then theAddress = CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("Address", "", cSection))
                        theServer.Listen(If(Len(theAddress) > 0, Net.IPAddress.Parse(theAddress), Net.IPAddress.Any))
                        runningServer = theServer
                    End If
                    WebServer = runningServer
                    StartWebServer = True
                Catch ex As Exception
                    LibraryGlobal.ErrorListMgnt.AddError("HttpServer- starting web server operation failed: " & portNumber & "|" & ex.Message, False, False, True, True)
                End Try
            End SyncLock
        End Function

        ''' <summary>
        ''' Stops listening. Requests in progress still get their answer.
        ''' </summary>
        ''' <returns>True, also when no server was running.</returns>
        Public Function StopWebServer() As Boolean
            StopWebServer = False
            SyncLock requestLock
                Try
                    If runningServer IsNot Nothing Then runningServer.Halt()
                    runningServer = Nothing
                    WebServer = Nothing
                    StopWebServer = True
                Catch ex As Exception
                    LibraryGlobal.ErrorListMgnt.AddError("HttpServer- stopping web server operation failed.|" & ex.Message, False, False, True, True)
                End Try
            End SyncLock
        End Function

        ' Folder of the files served by GET: the preference HttpRoot, by default "www" in the data folder.
        Private Function GetRootFolder() As String
            Dim dataFolder As String = CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("Directory", "", "Global"))
            If Len(dataFolder) > 0 AndAlso Not dataFolder.EndsWith("\") AndAlso Not dataFolder.EndsWith("/") Then dataFolder &= "\"
            Return CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("HttpRoot", dataFolder & "www\", cSection))
        End Function

        ' Backslashes are folder separators in the preferences, also on Unix.
        Private Function LocalPath(ByVal thePath As String) As String
            If IO.Path.DirectorySeparatorChar = "/"c Then Return thePath.Replace("\"c, "/"c)
            Return thePath
        End Function

        ''' <summary>
        ''' A running server: its port, its listening socket and its TLS certificate.
        ''' </summary>
        Public Class ClassWebServer
            Friend ReadOnly Port As Integer
            Friend callBack As HttpServerDelegate
            Friend logActivity As Boolean
            Friend fixedRoot As String
            Private listener As Net.Sockets.TcpListener
            Private certificate As Security.Cryptography.X509Certificates.X509Certificate2
            Private stopping As Boolean

            Friend Sub New(ByVal thePort As Integer)
                Port = thePort
            End Sub

            ''' <summary>
            ''' Shows the port and root folder of the server and saves them in the preferences (used from the next start).
            ''' </summary>
            ''' <returns>False when the dialog failed.</returns>
            Public Function DisplayConfiguration() As Boolean
                DisplayConfiguration = False
                Try
                    Using theDialog As New Form, portLabel As New Label, portBox As New NumericUpDown, rootLabel As New Label,
                          rootBox As New TextBox, okButton As New Button, cancelButton As New Button
                        theDialog.Text = "HTTP server"
                        theDialog.FormBorderStyle = FormBorderStyle.FixedDialog
                        theDialog.MinimizeBox = False
                        theDialog.MaximizeBox = False
                        theDialog.StartPosition = FormStartPosition.CenterParent
                        theDialog.ClientSize = New Size(420, 110)
                        portLabel.SetBounds(10, 14, 90, 20)
                        portLabel.Text = "Port"
                        portBox.SetBounds(100, 10, 90, 20)
                        portBox.Minimum = 1
                        portBox.Maximum = 65535
                        portBox.Value = Port
                        rootLabel.SetBounds(10, 44, 90, 20)
                        rootLabel.Text = "Root folder"
                        rootBox.SetBounds(100, 40, 310, 20)
                        SyncLock requestLock
                            rootBox.Text = If(fixedRoot, GetRootFolder())
                        End SyncLock
                        okButton.SetBounds(250, 75, 75, 25)
                        okButton.Text = "OK"
                        okButton.DialogResult = DialogResult.OK
                        cancelButton.SetBounds(335, 75, 75, 25)
                        cancelButton.Text = "Cancel"
                        cancelButton.DialogResult = DialogResult.Cancel
                        theDialog.Controls.AddRange({portLabel, portBox, rootLabel, rootBox, okButton, cancelButton})
                        theDialog.AcceptButton = okButton
                        theDialog.CancelButton = cancelButton
                        If theDialog.ShowDialog() = DialogResult.OK Then
                            SyncLock requestLock
                                LibraryGlobal.PreferencesMgnt.SetPreferences("Port", CInt(portBox.Value), cSection)
                                LibraryGlobal.PreferencesMgnt.SetPreferences("HttpRoot", rootBox.Text, cSection)
                            End SyncLock
                        End If
                    End Using
                    DisplayConfiguration = True
                Catch ex As Exception
                    LibraryGlobal.ErrorListMgnt.AddError("HttpServer- displaying configuration operation failed.|" & ex.Message, False, False, True, True)
                End Try
            End Function

            ' Binds the port (throws when it is taken) and starts the accept loop.
            Friend Sub Listen(ByVal theAddress As Net.IPAddress)
                certificate = LoadCertificate()
                listener = New Net.Sockets.TcpListener(theAddress, Port)
                listener.Server.SetSocketOption(Net.Sockets.SocketOptionLevel.Socket, Net.Sockets.SocketOptionName.ReuseAddress, True)
                listener.Start()
                Dim acceptThread As New Threading.Thread(AddressOf AcceptLoop)
                acceptThread.IsBackground = True
                acceptThread.Start()
            End Sub

            Friend Sub Halt()
                stopping = True
                listener.Stop()
            End Sub

            ' Certificate file: the preference Certificate, by default server.pfx beside the root folder,
            ' made (self-signed) when missing. Without one, only plain HTTP is answered.
            Private Function LoadCertificate() As Security.Cryptography.X509Certificates.X509Certificate2
                LoadCertificate = Nothing
                Try
                    Dim thePath As String = CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("Certificate", "", cSection))
                    Dim thePassword As String = CStr(LibraryGlobal.PreferencesMgnt.GetPreferences("CertificatePassword", "", cSection))
                    If Len(thePath) <= 0 Then
                        Dim theRoot As String = LocalPath(If(fixedRoot, GetRootFolder())).TrimEnd(IO.Path.DirectorySeparatorChar)
                        thePath = IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(theRoot)), "server.pfx")
                    End If
                    If Not IO.File.Exists(LocalPath(thePath)) Then
                        MakeCertificate(LocalPath(thePath), thePassword)
                        LibraryGlobal.PreferencesMgnt.SetPreferences("Certificate", thePath, cSection)
                    End If
                    LoadCertificate = New Security.Cryptography.X509Certificates.X509Certificate2(LocalPath(thePath), thePassword)
                Catch ex As Exception
                    LibraryGlobal.ErrorListMgnt.AddError("HttpServer- loading TLS certificate operation failed. Only plain HTTP is answered.|" & ex.Message, False, False, True, True)
                End Try
            End Function

            ' Writes a new self-signed certificate and its private key to a PKCS#12 file.
            Private Shared Sub MakeCertificate(ByVal thePath As String, ByVal thePassword As String)
                Dim theKey As New Security.Cryptography.RSACryptoServiceProvider(2048)
                Dim serialNumber(15) As Byte
                Security.Cryptography.RandomNumberGenerator.Create().GetBytes(serialNumber)
                serialNumber(0) = serialNumber(0) And CByte(&H7F)
                Dim theBuilder As New Mono.Security.X509.X509CertificateBuilder(3)
                theBuilder.SerialNumber = serialNumber
                theBuilder.IssuerName = "CN=" & Environment.MachineName
                theBuilder.SubjectName = theBuilder.IssuerName
                theBuilder.NotBefore = Date.UtcNow.AddDays(-1)
                theBuilder.NotAfter = Date.UtcNow.AddYears(10)
                theBuilder.SubjectPublicKey = theKey
                theBuilder.Hash = "SHA256"
                Dim thePfx As New Mono.Security.X509.PKCS12()
                thePfx.Password = thePassword
                thePfx.AddCertificate(New Mono.Security.X509.X509Certificate(theBuilder.Sign(theKey)))
                thePfx.AddPkcs8ShroudedKeyBag(theKey)
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(thePath))
                thePfx.SaveToFile(thePath)
            End Sub

            Private Sub AcceptLoop()
                Do
                    Dim theClient As Net.Sockets.TcpClient = Nothing
                    Try
                        theClient = listener.AcceptTcpClient()
                    Catch ex As Exception
                        If Not stopping Then LibraryGlobal.ErrorListMgnt.AddError("HttpServer- accepting connection operation failed: " & Port & "|" & ex.Message, False, False, True, True)
                        Exit Do
                    End Try
                    Threading.ThreadPool.QueueUserWorkItem(AddressOf Answer, theClient)
                Loop
            End Sub

            ' Reads one request from a connection, passes it to the delegate and writes the answer.
            Private Sub Answer(ByVal state As Object)
                Dim theClient As Net.Sockets.TcpClient = DirectCast(state, Net.Sockets.TcpClient)
                Dim requestLine As String = Nothing
                Try
                    theClient.ReceiveTimeout = 30000
                    theClient.SendTimeout = 30000
                    Dim theStream As IO.Stream = theClient.GetStream()
                    Dim firstByte(0) As Byte
                    If theClient.Client.Receive(firstByte, 1, Net.Sockets.SocketFlags.Peek) <> 1 Then Exit Try
                    If firstByte(0) = &H16 Then
                        If certificate Is Nothing Then Exit Try
                        Dim secureStream As New Net.Security.SslStream(theStream, False)
                        secureStream.AuthenticateAsServer(certificate, False, Security.Authentication.SslProtocols.Tls12 Or Security.Authentication.SslProtocols.Tls11 Or Security.Authentication.SslProtocols.Tls, False)
                        theStream = secureStream
                    End If

                    ' Request line and headers, up to the empty line.
                    Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
                    Dim received As New IO.MemoryStream
                    Dim buffer(8191) As Byte
                    Dim headEnd As Integer = -1
                    Do While headEnd < 0
                        Dim count As Integer = theStream.Read(buffer, 0, buffer.Length)
                        If count <= 0 OrElse received.Length > 65536 Then Exit Try
                        received.Write(buffer, 0, count)
                        headEnd = latin1.GetString(received.GetBuffer(), 0, CInt(received.Length)).IndexOf(vbCrLf & vbCrLf)
                    Loop
                    ' Header values are UTF-8 (as Mono's client sends them) or, when not valid UTF-8, ISO-8859-1.
                    Dim headText As String
                    Try
                        headText = New Text.UTF8Encoding(False, True).GetString(received.GetBuffer(), 0, headEnd)
                    Catch ex As Text.DecoderFallbackException
                        headText = latin1.GetString(received.GetBuffer(), 0, headEnd)
                    End Try
                    Dim headLines As String() = Split(headText, vbCrLf)
                    requestLine = headLines(0)
                    Dim headList As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    For Each headLine In headLines.Skip(1)
                        Dim colon As Integer = headLine.IndexOf(":"c)
                        If colon <= 0 Then Continue For
                        Dim theKey As String = headLine.Substring(0, colon).Trim.ToLowerInvariant
                        Dim theValue As String = headLine.Substring(colon + 1).Trim
                        headList(theKey) = If(headList.ContainsKey(theKey), headList(theKey) & ", " & theValue, theValue)
                    Next

                    ' Body: Content-Length bytes.
                    Dim theAnswer As String
                    Dim theHeader As RequestHeader = Nothing
                    Dim contentLength As Long = 0
                    If headList.ContainsKey("content-length") AndAlso Not Long.TryParse(headList("content-length"), contentLength) Then contentLength = -1
                    If headList.ContainsKey("transfer-encoding") Then
                        theAnswer = "ERROR 411 LENGTH REQUIRED"
                    ElseIf contentLength < 0 OrElse contentLength > cMaxContent Then
                        theAnswer = "ERROR 413 PAYLOAD TOO LARGE"
                    Else
                        Dim theContent(CInt(contentLength) - 1) As Byte
                        Dim filled As Integer = CInt(Math.Min(contentLength, received.Length - headEnd - 4))
                        Array.Copy(received.GetBuffer(), headEnd + 4, theContent, 0, filled)
                        If filled < contentLength AndAlso headList.ContainsKey("expect") AndAlso headList("expect").ToLowerInvariant = "100-continue" Then
                            Dim continueLine As Byte() = latin1.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                            theStream.Write(continueLine, 0, continueLine.Length)
                        End If
                        Do While filled < contentLength
                            Dim count As Integer = theStream.Read(theContent, filled, CInt(contentLength) - filled)
                            If count <= 0 Then Exit Try
                            filled += count
                        Loop
                        theHeader = New RequestHeader(requestLine, headList, theContent, CType(theClient.Client.RemoteEndPoint, Net.IPEndPoint).Address.ToString)
                        SyncLock requestLock
                            Dim theData As String = Text.Encoding.UTF8.GetString(theContent)
                            If theHeader.headCommand = "GET" OrElse theHeader.headCommand = "HEAD" Then theData = ReadFile(theHeader.headURL)
                            theAnswer = callBack(theHeader, theData)
                        End SyncLock
                    End If

                    ' Status from "ERROR nnn ...", else 200; a blank answer to a GET is 404.
                    Dim statusLine As String = "200 OK"
                    theAnswer = If(theAnswer, "")
                    Dim isGet As Boolean = theHeader IsNot Nothing AndAlso theHeader.headCommand = "GET"
                    If isGet AndAlso theAnswer.Trim().Length = 0 Then theAnswer = "ERROR 404 NOT FOUND"
                    Dim errorMatch = Text.RegularExpressions.Regex.Match(theAnswer.TrimStart, "^ERROR ([1-5][0-9][0-9])( [^\r\n]*)?")
                    If errorMatch.Success Then statusLine = errorMatch.Groups(1).Value & If(errorMatch.Groups(2).Length > 0, errorMatch.Groups(2).Value, " ERROR")
                    Dim contentType As String = "text/plain"
                    If isGet AndAlso Not errorMatch.Success Then contentType = Web.MimeMapping.GetMimeMapping(UrlPath(theHeader.headURL))
                    Dim theBody As Byte()
                    If IsText(contentType) Then
                        theBody = Text.Encoding.UTF8.GetBytes(theAnswer.Trim)
                        contentType &= "; charset=utf-8"
                    Else
                        ' Binary file: its bytes went through ISO-8859-1, without the line end that the delegate may add.
                        If theAnswer.EndsWith(vbCrLf) Then theAnswer = theAnswer.Substring(0, theAnswer.Length - 2)
                        theBody = latin1.GetBytes(theAnswer)
                    End If
                    If theHeader IsNot Nothing AndAlso theHeader.headCommand = "HEAD" Then theBody = New Byte() {}
                    Dim theHead As Byte() = latin1.GetBytes("HTTP/1.1 " & statusLine & vbCrLf & "Content-Type: " & contentType & vbCrLf &
                                                           "Content-Length: " & theBody.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                    theStream.Write(theHead, 0, theHead.Length)
                    theStream.Write(theBody, 0, theBody.Length)
                    theStream.Flush()
                    If logActivity Then
                        SyncLock requestLock
                            LibraryGlobal.LogEventManagement.WriteTheLog("HttpServer- " & theClient.Client.RemoteEndPoint.ToString & " " & requestLine & " -> " & statusLine)
                        End SyncLock
                    End If
                Catch ex As Exception
                    SyncLock requestLock
                        LibraryGlobal.ErrorListMgnt.AddError("HttpServer- answering request operation failed: " & requestLine & "|" & ex.Message, False, False, True, True)
                    End SyncLock
                Finally
                    theClient.Close()
                End Try
            End Sub

            ' Text of a file under the root folder, or Nothing when it is missing or outside the root.
            Private Function ReadFile(ByVal theUrl As String) As String
                ReadFile = Nothing
                Dim theName As String = LocalPath(Uri.UnescapeDataString(UrlPath(theUrl))).TrimStart("/"c, "\"c)
                If Len(theName) <= 0 Then Exit Function
                Dim theRoot As String = IO.Path.GetFullPath(LocalPath(If(fixedRoot, GetRootFolder())))
                If Not theRoot.EndsWith(IO.Path.DirectorySeparatorChar) Then theRoot &= IO.Path.DirectorySeparatorChar
                Dim theFile As String = IO.Path.GetFullPath(IO.Path.Combine(theRoot, theName))
                If Not theFile.StartsWith(theRoot) OrElse Not IO.File.Exists(theFile) Then Exit Function
                If IsText(Web.MimeMapping.GetMimeMapping(theFile)) Then Return IO.File.ReadAllText(theFile, Text.Encoding.UTF8)
                Return Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(theFile))
            End Function

            Private Shared Function UrlPath(ByVal theUrl As String) As String
                Dim mark As Integer = If(theUrl, "").IndexOf("?"c)
                Return If(mark >= 0, theUrl.Substring(0, mark), If(theUrl, ""))
            End Function

            Private Shared Function IsText(ByVal contentType As String) As Boolean
                Return contentType.StartsWith("text/") OrElse contentType.Contains("xml") OrElse contentType.Contains("javascript") OrElse contentType.Contains("json")
            End Function
        End Class

        ''' <summary>
        ''' One parsed HTTP request: method, target, version, the usual headers, every header by
        ''' lower-case name, and the raw body.
        ''' </summary>
        Public Class RequestHeader
            ''' <summary>Method as sent: GET, POST, PUT...</summary>
            Public ReadOnly Property headCommand As String
            ''' <summary>Request target (path and query).</summary>
            Public ReadOnly Property headURL As String
            ''' <summary>Protocol version, e.g. HTTP/1.1.</summary>
            Public ReadOnly Property headVersion As String
            ''' <summary>Host header.</summary>
            Public ReadOnly Property headHost As String
            ''' <summary>X-Forwarded-For or Forwarded header.</summary>
            Public ReadOnly Property headForwarded As String
            ''' <summary>Accept-Encoding header.</summary>
            Public ReadOnly Property headEncoding As String
            ''' <summary>Referer header.</summary>
            Public ReadOnly Property headReferer As String
            ''' <summary>Authorization header.</summary>
            Public ReadOnly Property headAuthorization As String
            ''' <summary>Cache-Control header.</summary>
            Public ReadOnly Property headControl As String
            ''' <summary>Address of the client.</summary>
            Public ReadOnly Property headFrom1 As String
            ''' <summary>From header.</summary>
            Public ReadOnly Property headFrom2 As String
            ''' <summary>Every header, keyed by lower-case name (lookups ignore case).</summary>
            Public ReadOnly Property otherHeadList As Dictionary(Of String, String)
            ''' <summary>Raw body (empty when there is none).</summary>
            Public ReadOnly Property theContent As Byte()

            Friend Sub New(ByVal requestLine As String, ByVal headList As Dictionary(Of String, String), ByVal content As Byte(), ByVal remoteAddress As String)
                Dim requestParts As String() = requestLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                headCommand = If(requestParts.Length > 0, requestParts(0), "")
                headURL = If(requestParts.Length > 1, requestParts(1), "")
                headVersion = If(requestParts.Length > 2, requestParts(2), "")
                otherHeadList = headList
                theContent = content
                headFrom1 = remoteAddress
                headHost = Item("host")
                headForwarded = If(Item("x-forwarded-for"), Item("forwarded"))
                headEncoding = Item("accept-encoding")
                headReferer = Item("referer")
                headAuthorization = Item("authorization")
                headControl = Item("cache-control")
                headFrom2 = Item("from")
            End Sub

            Private Function Item(ByVal theKey As String) As String
                Return If(otherHeadList.ContainsKey(theKey), otherHeadList(theKey), Nothing)
            End Function
        End Class

    End Module

End Namespace
