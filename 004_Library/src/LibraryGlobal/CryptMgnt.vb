Namespace LibraryGlobal

    ''' <summary>
    ''' Hashes of files and strings, and AES encryption of strings and files with a pass phrase.
    ''' An encrypted value is Base64 text of a random salt, a random IV and the AES-CBC cipher;
    ''' the key is derived from the pass phrase with PBKDF2, so any process that knows the pass
    ''' phrase can read it back.
    ''' </summary>
    Public Module CryptMgnt

        ' Pass phrase of GenericCrypt when none is given: values such as a stored book password
        ' are then only hidden from a plain reading of the file.
        Private Const GenericPassPhrase As String = "LibraryGlobal-CryptMgnt-Generic"
        Private Const SaltSize As Integer = 16
        Private Const KeyIterations As Integer = 10000

        ''' <summary>
        ''' AES encryptor of strings built from a pass phrase (the server's header coding).
        ''' </summary>
        Public Class AEScryptData
            Private ReadOnly _passPhrase As String
            Private ReadOnly _urlSafe As Boolean
            Private ReadOnly _logActivity As Boolean

            ''' <summary>
            ''' urlSafe writes Base64 with "-" and "_" and no padding, so the result passes in an
            ''' HTTP header or a form body unchanged.
            ''' </summary>
            Public Sub New(ByVal passPhrase As String, Optional ByVal urlSafe As Boolean = False, Optional ByVal logActivity As Boolean = False)
                _passPhrase = passPhrase
                _urlSafe = urlSafe
                _logActivity = logActivity
            End Sub

            ''' <summary>
            ''' Returns the encrypted text of theValue; Nothing or "" gives "".
            ''' </summary>
            Public Function CryptString(ByVal theValue As String) As String
                If Len(theValue) <= 0 Then Return ""
                Dim result As String = Convert.ToBase64String(EncryptBytes(Encoding.UTF8.GetBytes(theValue), _passPhrase))
                If _urlSafe Then result = result.TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
                If _logActivity Then WriteTheLog("AES string coded: " & Len(theValue) & " chars", "CryptMgnt")
                Return result
            End Function

            ''' <summary>
            ''' Returns the plain text of a CryptString result. A value that cannot be decrypted
            ''' throws, unless returnInputOnError is set: it is then returned unchanged.
            ''' </summary>
            Public Function UncryptString(ByVal theValue As String, Optional ByVal returnInputOnError As Boolean = False) As String
                If Len(theValue) <= 0 Then Return ""
                Try
                    Dim text As String = theValue.Trim.Replace("-"c, "+"c).Replace("_"c, "/"c)
                    If text.Length Mod 4 <> 0 Then text &= New String("="c, 4 - text.Length Mod 4)
                    Return Encoding.UTF8.GetString(DecryptBytes(Convert.FromBase64String(text), _passPhrase))
                Catch ex As Exception
                    If Not returnInputOnError Then Throw
                    If _logActivity Then WriteTheLog("AES string is not coded: " & ex.Message, "CryptMgnt")
                    Return theValue
                End Try
            End Function
        End Class

        ''' <summary>
        ''' Encrypts theValue with thePassPhrase (by default the library's own pass phrase) and
        ''' returns Base64 text; "" for an empty value or a failure.
        ''' </summary>
        Public Function GenericCrypt(ByVal theValue As String, Optional ByVal thePassPhrase As String = Nothing, Optional ByVal theSalt As String = Nothing, Optional ByVal logActivity As Boolean = False) As String
            Try
                If Len(theValue) <= 0 Then Return ""
                Return Convert.ToBase64String(EncryptBytes(Encoding.UTF8.GetBytes(theValue), GenericKey(thePassPhrase, theSalt)))
            Catch ex As Exception
                AddError("CryptMgnt- generic coding operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
            Return ""
        End Function

        ''' <summary>
        ''' Reverses GenericCrypt with the same pass phrase and salt; "" for an empty value or a
        ''' value that cannot be decrypted.
        ''' </summary>
        Public Function GenericUnCrypt(ByVal theValue As String, Optional ByVal thePassPhrase As String = Nothing, Optional ByVal theSalt As String = Nothing, Optional ByVal logActivity As Boolean = False) As String
            Try
                If Len(theValue) <= 0 Then Return ""
                Return Encoding.UTF8.GetString(DecryptBytes(Convert.FromBase64String(theValue.Trim), GenericKey(thePassPhrase, theSalt)))
            Catch ex As Exception
                AddError("CryptMgnt- generic uncoding operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
            Return ""
        End Function

        Private Function GenericKey(ByVal thePassPhrase As String, ByVal theSalt As String) As String
            Return If(Len(thePassPhrase) > 0, thePassPhrase, GenericPassPhrase) & theSalt
        End Function

        ''' <summary>
        ''' MD5 (lower-case hex) of the running program's file.
        ''' </summary>
        Public Function GetCurrentMd5() As String
            Dim theAssembly As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly())
            Using theHash As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
                Return HashFile(theHash, theAssembly.Location)
            End Using
        End Function

        ''' <summary>
        ''' MD5 (lower-case hex) of the UTF-8 bytes of theData.
        ''' </summary>
        Public Function GetHashDataMD5(ByVal theData As String) As String
            Using theHash As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
                Return ToHex(theHash.ComputeHash(Encoding.UTF8.GetBytes(If(theData, ""))))
            End Using
        End Function

        ''' <summary>
        ''' SHA-256 (lower-case hex) of a file's content.
        ''' </summary>
        Public Function GetHashFileSHA256(ByVal theFile As String) As String
            Using theHash As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
                Return HashFile(theHash, theFile)
            End Using
        End Function

        ''' <summary>
        ''' SHA-512 (lower-case hex) of a file's content.
        ''' </summary>
        Public Function GetHashFileSHA512(ByVal theFile As String) As String
            Using theHash As Security.Cryptography.SHA512 = Security.Cryptography.SHA512.Create()
                Return HashFile(theHash, theFile)
            End Using
        End Function

        ''' <summary>
        ''' RIPEMD-160 (lower-case hex) of a file's content.
        ''' </summary>
        Public Function GetHashFileRIPEMD160(ByVal theFile As String) As String
            Using theHash As New Security.Cryptography.RIPEMD160Managed()
                Return HashFile(theHash, theFile)
            End Using
        End Function

        Private Function HashFile(ByVal theHash As Security.Cryptography.HashAlgorithm, ByVal theFile As String) As String
            Try
                Using theStream As FileStream = File.OpenRead(theFile)
                    Return ToHex(theHash.ComputeHash(theStream))
                End Using
            Catch ex As Exception
                AddError("CryptMgnt- hashing file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return ""
        End Function

        Private Function ToHex(ByVal theBytes As Byte()) As String
            Dim sb As New StringBuilder(theBytes.Length * 2)
            For Each b As Byte In theBytes
                sb.Append(b.ToString("x2"))
            Next
            Return sb.ToString
        End Function

        ''' <summary>
        ''' salt + IV + AES-CBC cipher of theData, with a key derived from thePassPhrase.
        ''' </summary>
        Friend Function EncryptBytes(ByVal theData As Byte(), ByVal thePassPhrase As String) As Byte()
            Dim salt(SaltSize - 1) As Byte
            Using rng As Security.Cryptography.RandomNumberGenerator = Security.Cryptography.RandomNumberGenerator.Create()
                rng.GetBytes(salt)
            End Using
            Using theAes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create(), keyMaker As New Security.Cryptography.Rfc2898DeriveBytes(If(thePassPhrase, ""), salt, KeyIterations)
                theAes.Key = keyMaker.GetBytes(32)
                theAes.GenerateIV()
                Using output As New MemoryStream()
                    output.Write(salt, 0, salt.Length)
                    output.Write(theAes.IV, 0, theAes.IV.Length)
                    Using cs As New Security.Cryptography.CryptoStream(output, theAes.CreateEncryptor(), Security.Cryptography.CryptoStreamMode.Write)
                        cs.Write(theData, 0, theData.Length)
                    End Using
                    Return output.ToArray
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Reverses EncryptBytes; a wrong pass phrase throws a CryptographicException.
        ''' </summary>
        Friend Function DecryptBytes(ByVal theData As Byte(), ByVal thePassPhrase As String) As Byte()
            If theData Is Nothing OrElse theData.Length < SaltSize + 32 Then Throw New Security.Cryptography.CryptographicException("The encrypted data is too short.")
            Dim salt(SaltSize - 1) As Byte
            Array.Copy(theData, 0, salt, 0, SaltSize)
            Using theAes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create(), keyMaker As New Security.Cryptography.Rfc2898DeriveBytes(If(thePassPhrase, ""), salt, KeyIterations)
                theAes.Key = keyMaker.GetBytes(32)
                Dim iv(15) As Byte
                Array.Copy(theData, SaltSize, iv, 0, 16)
                theAes.IV = iv
                Using output As New MemoryStream()
                    Using cs As New Security.Cryptography.CryptoStream(output, theAes.CreateDecryptor(), Security.Cryptography.CryptoStreamMode.Write)
                        cs.Write(theData, SaltSize + 16, theData.Length - SaltSize - 16)
                    End Using
                    Return output.ToArray
                End Using
            End Using
        End Function

    End Module

End Namespace
