' Scaffold (group F1, application services): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryGlobal

    ''' <summary>Application and OS helpers.</summary>
    Public Module AppMgnt

        ''' <summary>Documents folder of the program.</summary>
        Public Function GetDocumentsPath(Optional createIt As Boolean = False, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Dials a phone number; True when it can be dialled.</summary>
        Public Function CallThisNumber(theNumber As String, Optional theOwner As Object = Nothing, Optional callIt As Boolean = False, Optional theLabel As Object = Nothing) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Opens the blog.</summary>
        Public Sub DisplayBlog()
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Opens the video channel.</summary>
        Public Sub DisplayYoutube()
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Opens the social page.</summary>
        Public Sub DisplayTwitter()
            Throw New NotImplementedException()
        End Sub

        ''' <summary>System information.</summary>
        Public Function GetSystemInformation() As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Main board information.</summary>
        Public Function GetSystemMainBoardCard() As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Processor information.</summary>
        Public Function GetSystemProcessor() As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Processor architecture.</summary>
        Public Function GetArchitecture() As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Up time of the system.</summary>
        Public Function GetSystemUptime(longFormat As Boolean, dayLabel As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Shows the system information tool.</summary>
        Public Sub ShowSystemInfo()
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Offers to see a new version.</summary>
        Public Function CheckNewVersionDialog(theUrl As String, theTitle As String, theMessage As String, theOwner As Object, traceActivity As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Ends the program.</summary>
        Public Sub CloseProgram()
            Throw New NotImplementedException()
        End Sub

    End Module

    ''' <summary>Licence keys.</summary>
    Public Module LicenceKeyManagement

        ''' <summary>Beta marker.</summary>
        Public Const cBETA As String = "Beta"

        ''' <summary>Editions.</summary>
        Public Enum EditionIndex
            ApplicationShareware = 0
            Personal = 1
            Professional = 2
            Advanced = 3
            Enterprise = 4
            Server = 5
            ContactAddress = 6
            ContactAddressLogo = 7
            ContactAddressAdvert1 = 8
            ContactAddressAdvert3 = 9
            ContactAddressLogoAdvert3 = 10
            ECRMContact = 11
        End Enum

        ''' <summary>The licence in use.</summary>
        Public Property currentLicence As ClassLicence
        ''' <summary>Adverts are shown.</summary>
        Public Property AdvertizingView As Boolean
        ''' <summary>Beta number, 0 for a release.</summary>
        Public Property BetaEdition As Integer

        ''' <summary>A licence.</summary>
        Public Class ClassLicence

            ''' <summary>New licence.</summary>
            Public Sub New(Optional traceActivity As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Licence id.</summary>
            Public Property Id As Long
            ''' <summary>Customer label 1.</summary>
            Public Property CustomerLabel1 As String
            ''' <summary>Customer label 2.</summary>
            Public Property CustomerLabel2 As String
            ''' <summary>Key 1.</summary>
            Public Property EncryptKey1 As String
            ''' <summary>Key 2.</summary>
            Public Property EncryptKey2 As String
            ''' <summary>Public key.</summary>
            Public Property PublicKey As String
            ''' <summary>Licence date.</summary>
            Public Property LicenceDate As String
            ''' <summary>Application name.</summary>
            Public Property AppName As String
            ''' <summary>Edition name.</summary>
            Public Property AppEdition As String
            ''' <summary>Edition.</summary>
            Public Property AppEditionIndex As EditionIndex
            ''' <summary>Major version.</summary>
            Public Property AppVersionMajor As Integer
            ''' <summary>Minor version.</summary>
            Public Property AppVersionMinor As Integer
            ''' <summary>No licence.</summary>
            Public Property IsNone As Boolean
            ''' <summary>Personal edition.</summary>
            Public Property IsPersonal As Boolean
            ''' <summary>Professional edition.</summary>
            Public Property IsProfessional As Boolean
            ''' <summary>Advanced edition.</summary>
            Public Property IsAdvanced As Boolean
            ''' <summary>Enterprise edition.</summary>
            Public Property IsEnterprise As Boolean

            ''' <summary>Premium edition labels.</summary>
            Public ReadOnly Property GetLabelEditionListPremium As Collection
                Get
                    Throw New NotImplementedException()
                End Get
            End Property

            ''' <summary>Label of the edition.</summary>
            Public Function GetLabelEdition() As String
                Throw New NotImplementedException()
            End Function

            ''' <summary>Licence dialog.</summary>
            Public Function GetDialog(AddUser As Boolean, AddDemo As Boolean, CancelAdvert As Boolean, RemoveDurationProtection As Boolean,
                                      VersionMention As String, BuyAdress As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the keys file.</summary>
            Public Function OpenKeys(theFile As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Writes the keys file.</summary>
            Public Function SaveKeys(theFile As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Checks the licence of an application.</summary>
            Public Function CheckLicence(theApplication As String) As Boolean
                Throw New NotImplementedException()
            End Function

        End Class

    End Module

    ''' <summary>E-mail helpers.</summary>
    Public Module EmailMgnt

        ''' <summary>True when the text is an e-mail address.</summary>
        Public Function IsEmail(theValue As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Opens a new mail.</summary>
        Public Sub DisplaySendMail(Optional theSubject As String = Nothing, Optional theBody As String = Nothing, Optional theCC As String = Nothing,
                                   Optional theBCC As String = Nothing, Optional theReceivers As String = Nothing, Optional theAttachment As String = Nothing,
                                   Optional theSender As String = Nothing, Optional theOwner As Object = Nothing, Optional isHtml As Boolean = False,
                                   Optional traceActivity As Boolean = False, Optional theLabel As Object = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Opens the opinion mail.</summary>
        Public Sub DisplaySendOpinion(traceActivity As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Reads the mailing settings into the dialog.</summary>
        Public Sub ReadEmailingConfiguration(theDialog As DialogEmailing, theReceivers As String, theSuffix As String)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Stores the mailing settings of the dialog.</summary>
        Public Sub SaveEmailingConfiguration(theDialog As DialogEmailing, theSuffix As String)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Sends a mailing.</summary>
        Public Function SendMailling(theMailing As ClassEmailMngt, traceActivity As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>One outgoing message.</summary>
        Public Class ClassEmailMessage
            ''' <summary>Receiver.</summary>
            Public Property theReceiver As String
            ''' <summary>Body.</summary>
            Public Property theMessage As String
            ''' <summary>Copies the values of the dialog.</summary>
            Public Sub SetValueFrom(theDialog As DialogEmailing)
                Throw New NotImplementedException()
            End Sub
        End Class

        ''' <summary>SMTP access settings (type of ClassEmailMngt.theSmtpAccess).</summary>
        Public Class ClassSmtpAccess
            ''' <summary>Copies the values of the dialog.</summary>
            Public Sub SetValueFrom(theDialog As DialogEmailing)
                Throw New NotImplementedException()
            End Sub
        End Class

        ''' <summary>A mailing batch.</summary>
        Public Class ClassEmailMngt
            ''' <summary>New batch.</summary>
            Public Sub New(traceActivity As Boolean, displayIt As Boolean)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>SMTP access.</summary>
            Public Property theSmtpAccess As ClassSmtpAccess
            ''' <summary>Messages.</summary>
            Public Property theMessageList As List(Of ClassEmailMessage)
        End Class

    End Module

    ''' <summary>Mass-mailing window.</summary>
    Public Class DialogEmailing
        Inherits Form
        ''' <summary>Tags of the message.</summary>
        Public Property EmailTagList As New ListBox
        ''' <summary>Signature.</summary>
        Public Property TextSignature As New TextBox
        ''' <summary>New window.</summary>
        Public Sub New(traceActivity As Boolean, readOnlyMode As Boolean, helpLink As String)
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>Network helpers.</summary>
    Public Module NetWorkMgnt

        ''' <summary>IP address of a host.</summary>
        Public Function GetIPAddress(theHost As String, Optional ipV6 As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

    End Module

End Namespace
