' Scaffold (group F2, HTTP and Library.Tool): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryHTTP

    ''' <summary>Embedded HTTP server.</summary>
    Public Module HttpServerMod

        ''' <summary>Answers a request.</summary>
        Public Delegate Function HttpServerDelegate(httpHeader As RequestHeader, theHttpData As String) As String

        ''' <summary>The running server.</summary>
        Public Property WebServer As ClassWebServer

        ''' <summary>Starts the server.</summary>
        Public Function StartWebServer(theDelegate As HttpServerDelegate, traceActivity As Boolean, theRootDirectory As String, thePort As Integer) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Stops the server.</summary>
        Public Function StopWebServer() As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Type of WebServer.</summary>
        Public Class ClassWebServer
            ''' <summary>Shows the configuration window.</summary>
            Public Function DisplayConfiguration() As Boolean
                Throw New NotImplementedException()
            End Function
        End Class

        ''' <summary>A parsed request.</summary>
        Public Class RequestHeader
            ''' <summary>Command.</summary>
            Public Property headCommand As String
            ''' <summary>URL.</summary>
            Public Property headURL As String
            ''' <summary>Version.</summary>
            Public Property headVersion As String
            ''' <summary>Host.</summary>
            Public Property headHost As String
            ''' <summary>Forwarded.</summary>
            Public Property headForwarded As String
            ''' <summary>Encoding.</summary>
            Public Property headEncoding As String
            ''' <summary>Referer.</summary>
            Public Property headReferer As String
            ''' <summary>Authorization.</summary>
            Public Property headAuthorization As String
            ''' <summary>Cache control.</summary>
            Public Property headControl As String
            ''' <summary>From.</summary>
            Public Property headFrom1 As String
            ''' <summary>From (second form).</summary>
            Public Property headFrom2 As String
            ''' <summary>Other headers.</summary>
            Public Property otherHeadList As Dictionary(Of String, String)
            ''' <summary>Body.</summary>
            Public Property theContent As Byte()
        End Class

    End Module

    ''' <summary>HTTP client.</summary>
    Public Module HttpClientMod

        ''' <summary>GET request.</summary>
        Public Function GETrequest(theUrl As String, theUser As String, thePassword As String, theRetry As Integer, theTimeout As Integer,
                                   theHeaders As Dictionary(Of String, String), theProxy As String, theAgent As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>POST request.</summary>
        Public Function POSTrequest(theUrl As String, theData As String, theUser As String, thePassword As String, theRetry As Integer, theTimeout As Integer,
                                    theContentType As String, theCookies As Object, theCertificate As Object,
                                    theHeaders As Dictionary(Of String, String), theProxy As String, theAgent As String) As String
            Throw New NotImplementedException()
        End Function

    End Module

End Namespace

Namespace Library.Tool

    ''' <summary>Application identity.</summary>
    Public Class ApplicationDetails
        ''' <summary>Company.</summary>
        Public Shared ReadOnly Property CompanyName As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>Title.</summary>
        Public Shared ReadOnly Property ProductTitle As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>Version.</summary>
        Public Shared ReadOnly Property ProductVersion As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>Name.</summary>
        Public Shared ReadOnly Property ProductName As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>Description.</summary>
        Public Shared ReadOnly Property ProductDescription As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>Copyright.</summary>
        Public Shared ReadOnly Property CopyRightsDetail As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class

    ''' <summary>A text log file.</summary>
    Public Class LogRecord
        Implements IDisposable
        ''' <summary>New log.</summary>
        Public Sub New(logFilePath As String, serverName As String, appName As String, role As String)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Writes a line.</summary>
        Public Sub LogIt(message As String, isError As Boolean, flushOrDisplay As Boolean)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Closes the log.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>Single-instance detection.</summary>
    Public Class DetectUsing
        ''' <summary>True when another instance runs.</summary>
        Public Function CheckUsing() As Boolean
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>Text encodings.</summary>
    Public Class TextConvert
        ''' <summary>Quoted-printable of a text.</summary>
        Public Shared Function EncodeQuotedPrintable(theValue As String) As String
            Throw New NotImplementedException()
        End Function
    End Class

End Namespace
