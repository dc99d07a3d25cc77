Namespace LibraryGlobal

    ''' <summary>
    ''' Folder paths, file copies and file backups.
    ''' </summary>
    Public Module FileSystemLib

        ''' <summary>
        ''' Picks the separator to append: an explicit theSeparator wins, otherwise the one kind of
        ''' slash the path uses, and the platform separator when it has both or neither; "docs/2020"
        ''' gives "/", "C:\Data" gives "\", "a/b\c" gives Path.DirectorySeparatorChar.
        ''' </summary>
        Private Function SeparatorOf(ByVal thePath As String, ByVal theSeparator As String) As String
            If Len(theSeparator) > 0 Then Return theSeparator
            If thePath.Contains("/") AndAlso Not thePath.Contains("\") Then Return "/"
            If thePath.Contains("\") AndAlso Not thePath.Contains("/") Then Return "\"
            Return Path.DirectorySeparatorChar.ToString
        End Function

        ''' <summary>
        ''' thePath ending with a separator ("" stays ""); createIt creates the folder when
        ''' missing.
        ''' </summary>
        Public Function CheckPath(ByVal thePath As String, Optional ByVal createIt As Boolean = False, Optional ByVal theSeparator As String = Nothing) As String
            ' Empty or Nothing returns "" and creates nothing, even with createIt.
            If Len(thePath) <= 0 Then Return ""
            Dim result As String = thePath
            ' Either slash counts as a trailing separator, so "C:/x/" is not given a second one;
            ' otherwise "docs/2020" becomes "docs/2020/".
            If Not (result.EndsWith("\") OrElse result.EndsWith("/")) Then result &= SeparatorOf(thePath, theSeparator)
            Try
                ' A failed creation is only logged and the separated path is still returned, so
                ' the result does not tell whether the folder exists.
                If createIt AndAlso Not Directory.Exists(result) Then Directory.CreateDirectory(result)
            Catch ex As Exception
                AddError("FileSystemLib- creating folder operation failed: " & result & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return result
        End Function

        ''' <summary>
        ''' thePath without its trailing separators; Nothing with checkExist when the folder
        ''' does not exist.
        ''' </summary>
        Public Function UnCheckPath(ByVal thePath As String, Optional ByVal checkExist As Boolean = False, Optional ByVal theSeparator As String = Nothing) As String
            If Len(thePath) <= 0 Then Return ""
            ' Both slashes are trimmed first, then any characters of theSeparator; "C:\Data\\"
            ' becomes "C:\Data".
            Dim result As String = thePath.TrimEnd("\"c, "/"c)
            If Len(theSeparator) > 0 Then result = result.TrimEnd(theSeparator.ToCharArray)
            ' A path made only of separators, such as "/", trims to "", so its first character is
            ' returned to keep a root.
            If result.Length = 0 Then result = thePath.Substring(0, 1)
            ' With checkExist a missing folder gives Nothing, while empty input above gave "".
            If checkExist AndAlso Not Directory.Exists(result) Then Return Nothing
            Return result
        End Function

        ''' <summary>
        ''' Copies theSource to theDestination. An existing destination is first copied to the
        ''' extension backupExtension with backupExisting, and is kept (False) without
        ''' overwrite.
        ''' </summary>
        Public Function CopyTheFile(ByVal theSource As String, ByVal theDestination As String, Optional ByVal backupExisting As Boolean = False,
                                    Optional ByVal overwrite As Boolean = True, Optional ByVal backupExtension As String = "sav") As Boolean
            Try
                ' A missing source is written to the activity log rather than the error list.
                If Not File.Exists(theSource) Then
                    WriteTheLog("Unable to copy missing file: " & theSource, "FileSystemLib")
                    Return False
                End If
                If File.Exists(theDestination) Then
                    ' With overwrite False an existing destination is left untouched and no backup
                    ' is taken.
                    If Not overwrite Then Return False
                    ' The backup swaps the extension, so "report.txt" with "sav" becomes
                    ' "report.sav", replacing any earlier backup of that name.
                    If backupExisting Then File.Copy(theDestination, Path.ChangeExtension(theDestination, If(Len(backupExtension) > 0, backupExtension, "sav")), True)
                End If
                ' GetFullPath resolves a relative destination against the current directory so
                ' that its folder can be found and created before copying.
                Dim theDir As String = Path.GetDirectoryName(Path.GetFullPath(theDestination))
                If Not Directory.Exists(theDir) Then Directory.CreateDirectory(theDir)
                ' Overwriting is passed as True because the no-overwrite case has already
                ' returned.
                File.Copy(theSource, theDestination, True)
                Return True
            Catch ex As Exception
                AddError("FileSystemLib- copying file operation failed: " & theSource & " -> " & theDestination & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Copies theFile to backupFolder (default: beside it) as "Name_bak_MM.ext" (month of
        ''' the day), or "Name_bak_yyyyMMddHHmmss_MM.ext" withTimeStamp; an existing backup is
        ''' replaced only with overwrite.
        ''' </summary>
        Public Function BackupFile(ByVal theFile As String, Optional ByVal theSuffix As String = "bak", Optional ByVal withTimeStamp As Boolean = False,
                                   Optional ByVal overwrite As Boolean = True, Optional ByVal backupFolder As String = Nothing) As Boolean
            Try
                If Not File.Exists(theFile) Then Return False
                ' CheckPath with createIt creates the backup folder if needed and ends it with a
                ' separator so the name can be appended.
                Dim theFolder As String = CheckPath(If(Len(backupFolder) > 0, backupFolder, Path.GetDirectoryName(Path.GetFullPath(theFile))), True)
                ' "C:\d\list.csv" backed up in March with the defaults gives
                ' "C:\d\list_bak_03.csv"; because only the month is used, a backup a year later
                ' reuses that name and replaces it when overwrite is True.
                Dim theName As String = theFolder & Path.GetFileNameWithoutExtension(theFile) & "_" & If(Len(theSuffix) > 0, theSuffix, "bak") & "_" &
                                        If(withTimeStamp, Now.ToString("yyyyMMddHHmmss") & "_", "") & Now.ToString("MM") & Path.GetExtension(theFile)
                If File.Exists(theName) AndAlso Not overwrite Then Return False
                File.Copy(theFile, theName, True)
                ' Marks the backup with the time it was made rather than the time carried over
                ' from the copied file.
                File.SetLastWriteTime(theName, Now)
                Return True
            Catch ex As Exception
                AddError("FileSystemLib- backing up file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' The files of thePath that match thePattern; Nothing when the folder does not exist.
        ''' </summary>
        Public Function GetDirectoryFiles(ByVal thePath As String, Optional ByVal thePattern As String = "*.*") As String()
            Try
                ' A missing folder returns Nothing, not an empty array, so callers must test for
                ' it.
                If Not Directory.Exists(thePath) Then Return Nothing
                ' An empty pattern falls back to "*.*"; only files directly in the folder are
                ' listed.
                Return Directory.GetFiles(thePath, If(Len(thePattern) > 0, thePattern, "*.*"))
            Catch ex As Exception
                AddError("FileSystemLib- listing folder operation failed: " & thePath & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Renames theFile to the extension theExtension (replacing a file of that name).
        ''' </summary>
        Public Function RenameFileExtension(ByVal theFile As String, ByVal theExtension As String) As Boolean
            Try
                If Not File.Exists(theFile) Then Return False
                ' "a.txt" with "bak" or ".bak" gives "a.bak".
                Dim theName As String = Path.ChangeExtension(theFile, theExtension)
                ' An existing target is deleted first because File.Move does not replace an
                ' existing file.
                If File.Exists(theName) Then File.Delete(theName)
                File.Move(theFile, theName)
                Return True
            Catch ex As Exception
                AddError("FileSystemLib- renaming file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

    End Module

End Namespace
