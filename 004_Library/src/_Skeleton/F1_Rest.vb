' Scaffold (group F1, rest): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryGlobal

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

End Namespace
