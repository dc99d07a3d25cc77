Namespace Library.Tool

    ''' <summary>
    ''' Detects another copy of the running program: the first copy keeps a lock on a file named after
    ''' the program and the user, in the temporary folder, as long as it runs.
    ''' </summary>
    Public Class DetectUsing

        Private Shared lockFile As IO.FileStream

        ''' <summary>
        ''' True when another copy of the program already runs; otherwise this copy takes the lock.
        ''' </summary>
        Public Function CheckUsing() As Boolean
            CheckUsing = False
            SyncLock GetType(DetectUsing)
                If lockFile IsNot Nothing Then Exit Function
                Dim theProgram As String = Process.GetCurrentProcess().ProcessName
                If Reflection.Assembly.GetEntryAssembly() IsNot Nothing Then theProgram = Reflection.Assembly.GetEntryAssembly().GetName().Name
                Dim theFile As IO.FileStream = Nothing
                Try
                    theFile = New IO.FileStream(IO.Path.Combine(IO.Path.GetTempPath(), theProgram & "-" & Environment.UserName & ".lock"),
                                                IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    theFile.Lock(0, 1)
                    lockFile = theFile
                Catch ex As IO.IOException When theFile IsNot Nothing
                    ' The lock is held: another copy runs.
                    theFile.Dispose()
                    CheckUsing = True
                Catch ex As Exception
                    ' The lock file can't be used: nothing tells of another copy.
                    If theFile IsNot Nothing Then theFile.Dispose()
                End Try
            End SyncLock
        End Function

    End Class

End Namespace
