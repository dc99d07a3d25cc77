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

    ''' <summary>User preferences.</summary>
    Public Module PreferencesMgnt

        ''' <summary>The preferences store.</summary>
        Public Property theAppPrefs As ClassPreferences
        ''' <summary>True while a form loads.</summary>
        Public Property FormIsLoading As Boolean

        ''' <summary>Stores a preference.</summary>
        Public Function SetPreferences(theKey As String, theValue As Object, Optional theSection As String = Nothing) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Stores the items of a list view.</summary>
        Public Function SetPreferences(theKey As String, theSection As String, theList As ListView) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Restores the items of a list view.</summary>
        Public Function GetPreferences(theKey As String, theSection As String, theList As ListView) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Reads a preference.</summary>
        Public Function GetPreferences(theKey As String, Optional defaultValue As Object = Nothing, Optional theSection As String = Nothing, Optional traceActivity As Boolean = False) As Object
            Throw New NotImplementedException()
        End Function

        ''' <summary>Reads a list of preferences.</summary>
        Public Function GetPreferencesColl(theKey As String, theSection As String) As Collection
            Throw New NotImplementedException()
        End Function

        ''' <summary>Stores a list of preferences.</summary>
        Public Function SetPreferencesCollList(theKey As String, theList As Collection, theSection As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Restores the checked items of a list view.</summary>
        Public Sub GetPreferencesCheck(theKey As String, theList As ListView, Optional theSection As String = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Stores the checked items of a list view.</summary>
        Public Sub SetPreferencesCheck(theKey As String, theList As ListView, Optional theSection As String = Nothing, Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Restores the column widths of a list view.</summary>
        Public Sub GetPreferencesSize(ByRef theList As ListView, theSection As String)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Stores the column widths of a list view.</summary>
        Public Sub SetPreferencesSize(theList As ListView, theSection As String)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Stores the size of a form.</summary>
        Public Sub SaveFormSizePrefs(theForm As Form)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Restores the size of a form.</summary>
        Public Sub LoadFormSizePrefs(theForm As Form)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Adds a recent file.</summary>
        Public Sub AddRecentFile(theFile As String, theForm As Form)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Removes a recent file.</summary>
        Public Sub RemoveRecentFile(theFile As String, Optional theForm As Form = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Path of a recent file entry.</summary>
        Public Function GetRecentFile(theEntry As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Fills the recent files menu.</summary>
        Public Sub LoadRecentFiles(theForm As Form, Optional theMenu As String = Nothing, Optional theSection As String = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Moves the preferences folder.</summary>
        Public Function ChangePrefsDirectory(theDirectory As String, traceActivity As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>An option store.</summary>
        Public Class ClassPreferences
            Inherits XmlDataMgnt.XmlMgnt

            ''' <summary>Store of a file.</summary>
            Public Sub New(theFile As String, traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Stores an option.</summary>
            Public Sub SetOption(theKey As String, theValue As Object, theSection As String, Optional saveIt As Boolean = True)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Reads an option.</summary>
            Public Function GetOption(theKey As String, defaultValue As String, theSection As String) As String
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads a list option.</summary>
            Public Function GetOption(theKey As String, theList As List(Of String), theSection As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads a check option.</summary>
            Public Function GetOptionCheck(theKey As String, defaultValue As Boolean, theSection As String) As Boolean
                Throw New NotImplementedException()
            End Function

        End Class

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

    ''' <summary>Path and file helpers.</summary>
    Public Module FileSystemLib

        ''' <summary>Path with a trailing separator.</summary>
        Public Function CheckPath(thePath As String, Optional createIt As Boolean = False, Optional theOwner As Object = Nothing) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Path without a trailing separator.</summary>
        Public Function UnCheckPath(thePath As String, traceActivity As Boolean, theOwner As Object) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Copies a file.</summary>
        Public Function CopyTheFile(theSource As String, theDestination As String, Optional overwriteIt As Boolean = True, Optional traceActivity As Boolean = False, Optional theLabel As String = Nothing) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Backs up a file.</summary>
        Public Sub BackupFile(theFile As String, Optional theRotation As Integer = 0, Optional byMonth As Boolean = False, Optional traceActivity As Boolean = False, Optional backupFolder As String = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Files of a folder.</summary>
        Public Function GetDirectoryFiles(theDirectory As String, thePattern As String) As String()
            Throw New NotImplementedException()
        End Function

        ''' <summary>Changes the extension of a file.</summary>
        Public Sub RenameFileExtension(theFile As String, theExtension As String)
            Throw New NotImplementedException()
        End Sub

    End Module

    ''' <summary>Whole-file read and write.</summary>
    Public Module FileMgnt

        ''' <summary>Writes a text to a file.</summary>
        Public Function PutTextToFile(theText As String, theFile As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Bytes of a file.</summary>
        Public Function GetFileContent(theFile As String) As Byte()
            Throw New NotImplementedException()
        End Function

    End Module

    ''' <summary>Hashes and encryption.</summary>
    Public Module CryptMgnt

        ''' <summary>Encrypts a text.</summary>
        Public Function GenericCrypt(theValue As String, Optional theKey As String = Nothing, Optional theSalt As String = Nothing, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Decrypts a text.</summary>
        Public Function GenericUnCrypt(theValue As String, Optional theKey As String = Nothing, Optional theSalt As String = Nothing, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>MD5 of the program file.</summary>
        Public Function GetCurrentMd5() As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>MD5 of a text.</summary>
        Public Function GetHashDataMD5(theValue As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>RIPEMD160 of a file.</summary>
        Public Function GetHashFileRIPEMD160(theFile As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>SHA256 of a file.</summary>
        Public Function GetHashFileSHA256(theFile As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>SHA512 of a file.</summary>
        Public Function GetHashFileSHA512(theFile As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>AES text encryptor.</summary>
        Public Class AEScryptData
            ''' <summary>New encryptor of a key.</summary>
            Public Sub New(theKey As String, useSalt As Boolean, traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>Encrypts a text.</summary>
            Public Function CryptString(theValue As String) As String
                Throw New NotImplementedException()
            End Function
            ''' <summary>Decrypts a text.</summary>
            Public Function UncryptString(theValue As String, traceActivity As Boolean) As String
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
