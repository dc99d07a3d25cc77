Namespace Library.Tool

    ''' <summary>
    ''' A text log file: one dated line per message. Without a file (empty path, or a file that can't be
    ''' opened) the lines go to the standard error.
    ''' </summary>
    Public Class LogRecord
        Implements IDisposable

        Private logWriter As IO.StreamWriter
        Private ReadOnly logSource As String
        Private ReadOnly logName As String
        Private ReadOnly logRole As String

        ''' <summary>
        ''' Opens (or creates, with its folders) the log file, to add lines at its end.
        ''' </summary>
        ''' <param name="theLogFile">Path of the file; backslashes are separators also on Unix. Empty for no file.</param>
        ''' <param name="theSource">Who writes (the server name).</param>
        ''' <param name="theLogName">Name of the application log.</param>
        ''' <param name="theRole">Role written on each line (e.g. SERVICE, SERVER).</param>
        Public Sub New(ByVal theLogFile As String, ByVal theSource As String, ByVal theLogName As String, ByVal theRole As String)
            logSource = theSource
            logName = theLogName
            logRole = theRole
            If Len(theLogFile) <= 0 Then Exit Sub
            Try
                If IO.Path.DirectorySeparatorChar = "/"c Then theLogFile = theLogFile.Replace("\"c, "/"c)
                Dim theFolder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(theLogFile))
                IO.Directory.CreateDirectory(theFolder)
                logWriter = New IO.StreamWriter(New IO.FileStream(theLogFile, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite), New Text.UTF8Encoding(False))
                logWriter.AutoFlush = True
            Catch ex As Exception
                Console.Error.WriteLine(logName & " - unable to open log file " & theLogFile & ": " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Writes one line: date, role, source, ERROR for an error, and the message.
        ''' </summary>
        ''' <param name="theMessage">Text of the line.</param>
        ''' <param name="isError">True for an error.</param>
        ''' <param name="alsoToSystemLog">True to also write the line to the standard error (key status lines).</param>
        Public Sub LogIt(ByVal theMessage As String, ByVal isError As Boolean, ByVal alsoToSystemLog As Boolean)
            Dim theLine As String = Format(Now, "yyyy-MM-dd HH:mm:ss") & " [" & logRole & "] " & logSource & If(isError, " ERROR", "") & ": " & theMessage
            SyncLock Me
                If logWriter IsNot Nothing Then logWriter.WriteLine(theLine)
                If alsoToSystemLog OrElse logWriter Is Nothing Then Console.Error.WriteLine(logName & " " & theLine)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Closes the log file.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            SyncLock Me
                If logWriter IsNot Nothing Then logWriter.Dispose()
                logWriter = Nothing
            End SyncLock
        End Sub

    End Class

End Namespace
