Namespace LibraryHTTP

    ''' <summary>
    ''' HTTP client: GET and POST requests that return the body of the answer, whatever its status.
    ''' </summary>
    Public Module HttpClientMod

        ' Certificate seen first for each host:port (trusted from then on when it is not signed by a known authority).
        Private ReadOnly knownCertificates As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Sends a GET request.
        ''' </summary>
        ''' <param name="theUrl">Address (spaces and line ends around it are ignored).</param>
        ''' <param name="theProxy">Proxy address, or Nothing for none.</param>
        ''' <param name="theAccept">Accept header, or Nothing.</param>
        ''' <param name="retryCount">Further tries when the server can't be reached.</param>
        ''' <param name="timeOut">Time-out in milliseconds.</param>
        ''' <param name="theHeaders">Other headers (a header whose value is Nothing is not sent).</param>
        ''' <param name="userName">User name for the server, or empty.</param>
        ''' <param name="userPassword">Password for the server.</param>
        ''' <returns>The body of the answer (also for an error status), or Nothing when the server can't be reached.</returns>
        Public Function GETrequest(ByVal theUrl As String, Optional ByVal theProxy As String = Nothing, Optional ByVal theAccept As String = Nothing,
                                   Optional ByVal retryCount As Integer = 0, Optional ByVal timeOut As Integer = 30000,
                                   Optional ByVal theHeaders As Dictionary(Of String, String) = Nothing,
                                   Optional ByVal userName As String = Nothing, Optional ByVal userPassword As String = Nothing) As String
            Return SendRequest("GET", theUrl, Nothing, theProxy, theAccept, retryCount, timeOut, Nothing, Nothing, Nothing, theHeaders, userName, userPassword)
        End Function

        ''' <summary>
        ''' Sends a POST request whose body is the data as it is, in UTF-8.
        ''' </summary>
        ''' <param name="theUrl">Address (spaces and line ends around it are ignored).</param>
        ''' <param name="theData">Body, sent unchanged.</param>
        ''' <param name="theProxy">Proxy address, or Nothing for none.</param>
        ''' <param name="theAccept">Accept header, or Nothing.</param>
        ''' <param name="retryCount">Further tries when the server can't be reached.</param>
        ''' <param name="timeOut">Time-out in milliseconds.</param>
        ''' <param name="contentType">Content-Type header.</param>
        ''' <param name="theReferer">Referer header, or Nothing.</param>
        ''' <param name="userAgent">User-Agent header, or Nothing.</param>
        ''' <param name="theHeaders">Other headers (a header whose value is Nothing is not sent).</param>
        ''' <param name="userName">User name for the server, or empty.</param>
        ''' <param name="userPassword">Password for the server.</param>
        ''' <returns>The body of the answer (also for an error status), or Nothing when the server can't be reached.</returns>
        Public Function POSTrequest(ByVal theUrl As String, ByVal theData As String, Optional ByVal theProxy As String = Nothing,
                                    Optional ByVal theAccept As String = Nothing, Optional ByVal retryCount As Integer = 0,
                                    Optional ByVal timeOut As Integer = 30000, Optional ByVal contentType As String = Nothing,
                                    Optional ByVal theReferer As String = Nothing, Optional ByVal userAgent As String = Nothing,
                                    Optional ByVal theHeaders As Dictionary(Of String, String) = Nothing,
                                    Optional ByVal userName As String = Nothing, Optional ByVal userPassword As String = Nothing) As String
            Return SendRequest("POST", theUrl, If(theData, ""), theProxy, theAccept, retryCount, timeOut, contentType, theReferer, userAgent, theHeaders, userName, userPassword)
        End Function

        Private Function SendRequest(ByVal theMethod As String, ByVal theUrl As String, ByVal theData As String, ByVal theProxy As String,
                                     ByVal theAccept As String, ByVal retryCount As Integer, ByVal timeOut As Integer, ByVal contentType As String,
                                     ByVal theReferer As String, ByVal userAgent As String, ByVal theHeaders As Dictionary(Of String, String),
                                     ByVal userName As String, ByVal userPassword As String) As String
            SendRequest = Nothing
            For tryNumber As Integer = 0 To Math.Max(0, retryCount)
                Try
                    Dim theRequest As Net.HttpWebRequest = CType(Net.WebRequest.Create(theUrl.Trim()), Net.HttpWebRequest)
                    theRequest.Method = theMethod
                    theRequest.Timeout = timeOut
                    theRequest.ReadWriteTimeout = timeOut
                    theRequest.ServicePoint.Expect100Continue = False
                    Dim theServer As String = theRequest.RequestUri.Authority
                    theRequest.ServerCertificateValidationCallback = Function(sender, theCertificate, theChain, theErrors) CheckServerCertificate(theServer, theCertificate, theErrors)
                    theRequest.Proxy = If(Len(theProxy) > 0, New Net.WebProxy(theProxy), Nothing)
                    If Len(theAccept) > 0 Then theRequest.Accept = theAccept
                    If Len(theReferer) > 0 Then theRequest.Referer = theReferer
                    If Len(userAgent) > 0 Then theRequest.UserAgent = userAgent
                    If Len(userName) > 0 Then theRequest.Credentials = New Net.NetworkCredential(userName, userPassword)
                    If theHeaders IsNot Nothing Then
                        For Each theHeader In theHeaders
                            If theHeader.Value IsNot Nothing Then theRequest.Headers(theHeader.Key) = theHeader.Value
                        Next
                    End If
                    If theData IsNot Nothing Then
                        Dim theBody As Byte() = Text.Encoding.UTF8.GetBytes(theData)
                        theRequest.ContentType = contentType
                        theRequest.ContentLength = theBody.Length
                        Using theStream = theRequest.GetRequestStream()
                            theStream.Write(theBody, 0, theBody.Length)
                        End Using
                    End If
                    Dim theResponse As Net.WebResponse = Nothing
                    Try
                        theResponse = theRequest.GetResponse()
                    Catch ex As Net.WebException When ex.Response IsNot Nothing
                        theResponse = ex.Response
                    End Try
                    Using theReader As New IO.StreamReader(theResponse.GetResponseStream(), Text.Encoding.UTF8)
                        SendRequest = theReader.ReadToEnd()
                    End Using
                    theResponse.Close()
                    Exit For
                Catch ex As Exception
                    If tryNumber >= retryCount Then LibraryGlobal.ErrorListMgnt.AddError("HttpClient- " & theMethod & " request operation failed: " & theUrl & "|" & ex.Message, False, False, True, True)
                End Try
            Next
        End Function

        ' Accepts a certificate signed by a known authority, or the one first seen for this host and port.
        Private Function CheckServerCertificate(ByVal theServer As String, ByVal theCertificate As Security.Cryptography.X509Certificates.X509Certificate,
                                                ByVal theErrors As Net.Security.SslPolicyErrors) As Boolean
            If theErrors = Net.Security.SslPolicyErrors.None Then Return True
            If theCertificate Is Nothing Then Return False
            SyncLock knownCertificates
                If Not knownCertificates.ContainsKey(theServer) Then knownCertificates.Add(theServer, theCertificate.GetCertHashString())
                Return knownCertificates(theServer) = theCertificate.GetCertHashString()
            End SyncLock
        End Function

    End Module

End Namespace
