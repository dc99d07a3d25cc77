Namespace LibraryGlobal

    ''' <summary>
    ''' Whole-file reads and writes.
    ''' </summary>
    Public Module FileMgnt

        ''' <summary>
        ''' Writes theText to theFile (UTF-8, replacing it).
        ''' </summary>
        Public Function PutTextToFile(ByVal theText As String, ByVal theFile As String) As Boolean
            Try
                File.WriteAllText(theFile, If(theText, ""), Encoding.UTF8)
                Return True
            Catch ex As Exception
                AddError("FileMgnt- writing text file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' The bytes of theFile; Nothing when it cannot be read.
        ''' </summary>
        Public Function GetFileContent(ByVal theFile As String) As Byte()
            Try
                If File.Exists(theFile) Then Return File.ReadAllBytes(theFile)
            Catch ex As Exception
                AddError("FileMgnt- reading file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return Nothing
        End Function

    End Module

End Namespace
