Namespace LibraryGlobal

    ''' <summary>
    ''' The application's activity log: lines written by WriteTheLog (and by the logIt of every
    ''' ClassLogIt object) are kept in theAppLogs, an XML store saved in the log folder
    ''' (ChangeLogDirectory) when flushed, and shown by GetTableLogs and DisplayLog.
    ''' </summary>
    Public Module LogEventManagement

        ''' <summary>
        ''' Kind of a log line; the spellings in use name the same kinds.
        ''' </summary>
        Public Enum TypeOfLog
            Info = 0
            INFO_MESSAGE = 0
            Activity = 1
            File = 2
            LOG_DBASE = 3
            SQL = 4
            [Error] = 10
            Errors = 10
            LogError = 10
            ERROR_MESSAGE = 10
            errorMessage = 10
            ApplicationError = 11
            System_Error = 12
            _Exception = 13
            Bug = 14
            DisplayMsgBox = 20
        End Enum

        Private ReadOnly LogLock As New Object
        Private _appLogs As ClassAppLogs = Nothing
        Private _logStarted As Boolean = True
        Private _exitHooked As Boolean = False
        ' Lines kept in memory before the log file is written.
        Private Const FlushEvery As Integer = 20

        ''' <summary>
        ''' Base class of the program's data and view classes: a label for its log lines, a
        ''' trace switch and a record identity (Id, Created, Changed, HashValue).
        ''' </summary>
        Public Class ClassLogIt
            Private Shared ReadOnly IdLock As New Object
            Private Shared _lastId As Long = 0

            ''' <summary>
            ''' Prefix of this object's log lines and errors.
            ''' </summary>
            Public Property InfoLabel As String = "LogIt"
            ''' <summary>
            ''' When set, logIt writes to the application log.
            ''' </summary>
            Public Property logActivity As Boolean = False
            Public Property Id As Long = 0
            Public Property Created As Date = Now
            Public Property Changed As Date = Now
            Public Property HashValue As String = Nothing

            ''' <summary>
            ''' A new object gets a new Id.
            ''' </summary>
            Public Sub New()
                GenerateId()
            End Sub

            ''' <summary>
            ''' Gives the object a new Id, unique in this process (milliseconds since year 1,
            ''' raised by one when two objects ask in the same millisecond).
            ''' </summary>
            Public Sub GenerateId()
                SyncLock IdLock
                    Dim theValue As Long = Date.Now.Ticks \ TimeSpan.TicksPerMillisecond
                    If theValue <= _lastId Then theValue = _lastId + 1
                    _lastId = theValue
                    Id = theValue
                End SyncLock
            End Sub

            ''' <summary>
            ''' Writes theInformation to the application log when logActivity (or forceIt) is
            ''' set; displayIt also shows it where a display exists.
            ''' </summary>
            Public Sub logIt(ByVal theInformation As String, Optional ByVal forceIt As Boolean = False, Optional ByVal displayIt As Boolean = False, Optional ByVal LogSeverity As EventLogEntryType = EventLogEntryType.Information)
                If logActivity OrElse forceIt Then WriteTheLog(theInformation, InfoLabel, displayIt, LogSeverity = EventLogEntryType.Error, LogSeverity, False)
            End Sub
        End Class

        ''' <summary>
        ''' The log store: one Log element per line under /Root/Logs, at most MaxLines (the
        ''' oldest go first).
        ''' </summary>
        Public Class ClassAppLogs
            Inherits XmlDataMgnt.XmlMgnt

            Private Const LogsPath As String = "/Root/Logs"
            Private Const MaxLines As Integer = 10000
            Private _lineId As Long = 0
            Friend UnsavedLines As Integer = 0

            ''' <summary>
            ''' Opens (or starts) the log file; without a file the lines stay in memory.
            ''' </summary>
            Public Sub New(Optional ByVal logFile As String = Nothing)
                MyBase.New(False, False, Nothing)
                InfoLabel = "Logs"
                backupRotation = 1
                Open(logFile, False)
                SetDefaultLabels()
            End Sub

            ' Default labels of the log window and table (kept when already there).
            Private Sub SetDefaultLabels()
                If LanguageMgnt.currentLanguage Is Nothing Then Exit Sub
                Dim labels As String()() = {New String() {"France", "Journal d'activité", "Num.", "Heure", "Date", "Information", "Domaine"},
                                            New String() {"English", "Activity log", "Num.", "Hour", "Date", "Information", "Domain"}}
                For Each culture As String() In labels
                    LanguageMgnt.currentLanguage.SetFormTitle("DialogLogEvent", culture(1), culture(0), True, False)
                    For i As Integer = 1 To 5
                        LanguageMgnt.currentLanguage.SetClassMessage("DialogLogEvent", i, culture(i + 1), culture(0), True, False)
                    Next
                Next
            End Sub

            ''' <summary>
            ''' Switches to logFile. The lines not yet in any file move to it; clearLogs sets the
            ''' file's earlier content aside (".old") and starts it empty.
            ''' </summary>
            Friend Sub Open(ByVal logFile As String, ByVal clearLogs As Boolean)
                Dim carried As New List(Of XmlNode)
                If Len(theXmlFile) > 0 Then
                    Flush()
                ElseIf _theXmlDoc IsNot Nothing AndAlso _theXmlDoc.SelectSingleNode(LogsPath) IsNot Nothing Then
                    carried.AddRange(_theXmlDoc.SelectSingleNode(LogsPath).ChildNodes.Cast(Of XmlNode))
                End If
                theXmlFile = logFile
                If clearLogs AndAlso File.Exists(logFile) Then FileSystemLib.RenameFileExtension(logFile, "old")
                If Not (File.Exists(logFile) AndAlso LoadTheFile(logFile)) Then
                    If File.Exists(logFile) Then FileSystemLib.RenameFileExtension(logFile, "old")
                    theXmlFile = logFile
                    CreateDefaultRoot("Logs")
                End If
                isPathExist(LogsPath, True)
                Dim logs As XmlNode = GetNode(LogsPath)
                For Each line As XmlNode In carried
                    logs.AppendChild(logs.OwnerDocument.ImportNode(line, True))
                Next
                Dim lastLine As XmlNode = logs.LastChild
                If lastLine IsNot Nothing Then Long.TryParse(XmlDataMgnt.GetAttribute(lastLine, "id"), _lineId)
                UnsavedLines = carried.Count
            End Sub

            ''' <summary>
            ''' Adds one line (kept in memory until Flush).
            ''' </summary>
            Friend Sub AddLine(ByVal theDomain As String, ByVal theInformation As String, ByVal theType As String)
                Dim logs As XmlNode = GetNode(LogsPath)
                If logs Is Nothing Then
                    isPathExist(LogsPath, True)
                    logs = GetNode(LogsPath)
                End If
                _lineId += 1
                Dim line As XmlElement = logs.OwnerDocument.CreateElement("Log")
                line.SetAttribute("id", _lineId.ToString)
                line.SetAttribute("date", Now.ToString("yyyy-MM-dd"))
                line.SetAttribute("hour", Now.ToString("HH:mm:ss"))
                line.SetAttribute("domain", If(theDomain, ""))
                line.SetAttribute("type", If(theType, ""))
                line.InnerText = If(theInformation, "")
                logs.AppendChild(line)
                Do While logs.ChildNodes.Count > MaxLines
                    logs.RemoveChild(logs.FirstChild)
                Loop
                UnsavedLines += 1
            End Sub

            ''' <summary>
            ''' Writes the log file (when a log folder is set).
            ''' </summary>
            Friend Sub Flush()
                If UnsavedLines = 0 OrElse Len(theXmlFile) <= 0 Then Exit Sub
                UnsavedLines = 0
                SaveIt(True, Nothing, False, True)
            End Sub

            ''' <summary>
            ''' The lines as a table: Id, Hour, Date, Info, Domain, Type; with localized, the
            ''' column names are the labels of theCountry (or of the current language).
            ''' </summary>
            Friend Function GetTable(ByVal localized As Boolean, ByVal theCountry As String) As DataTable
                Dim names As String() = {"Id", "Hour", "Date", "Info", "Domain"}
                If localized Then
                    SetDefaultLabels()
                    For i As Integer = 1 To 5
                        Dim theLabel As String = LanguageMgnt.GetClassLabel("DialogLogEvent", i, theCountry, False)
                        If Len(theLabel) > 0 AndAlso Not names.Contains(theLabel) Then names(i - 1) = theLabel
                    Next
                End If
                Dim theTable As New DataTable("Logs")
                theTable.Columns.Add(names(0), GetType(Long))
                For i As Integer = 1 To 4
                    theTable.Columns.Add(names(i), GetType(String))
                Next
                theTable.Columns.Add("Type", GetType(String))
                Dim logs As XmlNode = GetNode(LogsPath)
                If logs IsNot Nothing Then
                    For Each line As XmlNode In logs.ChildNodes
                        Dim theId As Long
                        Long.TryParse(XmlDataMgnt.GetAttribute(line, "id"), theId)
                        theTable.Rows.Add(theId, XmlDataMgnt.GetAttribute(line, "hour"), XmlDataMgnt.GetAttribute(line, "date"), line.InnerText,
                                          XmlDataMgnt.GetAttribute(line, "domain"), XmlDataMgnt.GetAttribute(line, "type"))
                    Next
                End If
                Return theTable
            End Function
        End Class

        ''' <summary>
        ''' The application's log store (Nothing until the first line or the first
        ''' ChangeLogDirectory).
        ''' </summary>
        Public ReadOnly Property theAppLogs As ClassAppLogs
            Get
                Return _appLogs
            End Get
        End Property

        ' The log store, created (in memory) on first use; the log is written at exit.
        Private Function AppLogs() As ClassAppLogs
            If _appLogs Is Nothing Then _appLogs = New ClassAppLogs()
            If Not _exitHooked Then
                _exitHooked = True
                AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf CloseLog
            End If
            Return _appLogs
        End Function

        ''' <summary>
        ''' True where dialogs can be shown: an interactive session with a display (on Mono,
        ''' where UserInteractive is always False, a DISPLAY); a service has none.
        ''' </summary>
        Friend Function IsDisplayAvailable() As Boolean
            If Type.GetType("Mono.Runtime") Is Nothing Then Return Environment.UserInteractive AndAlso SystemInformation.UserInteractive
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then Return True
            Return Len(Environment.GetEnvironmentVariable("DISPLAY")) > 0 OrElse Len(Environment.GetEnvironmentVariable("WAYLAND_DISPLAY")) > 0
        End Function

        ''' <summary>
        ''' Adds a line to the application log. The line is kept when the log is started
        ''' (StartOrStopLog) or when it is an error. Errors and flushIt write the log file at
        ''' once; displayIt also shows the line where a display exists.
        ''' </summary>
        Public Sub WriteTheLog(ByVal theInformation As String, Optional ByVal theDomain As String = Nothing, Optional ByVal displayIt As Boolean = False,
                               Optional ByVal isError As Boolean = False, Optional ByVal theSeverity As EventLogEntryType = EventLogEntryType.Information, Optional ByVal flushIt As Boolean = False)
            Try
                isError = isError OrElse theSeverity = EventLogEntryType.Error
                SyncLock LogLock
                    If _logStarted OrElse isError Then
                        Dim logs As ClassAppLogs = AppLogs()
                        logs.AddLine(theDomain, theInformation, If(isError, EventLogEntryType.Error, theSeverity).ToString)
                        If isError OrElse flushIt OrElse logs.UnsavedLines >= FlushEvery Then logs.Flush()
                    End If
                End SyncLock
                If displayIt AndAlso IsDisplayAvailable() Then MessageBox.Show(theInformation, If(Len(theDomain) > 0, theDomain, Application.ProductName))
            Catch ex As Exception
                Trace.WriteLine("LogEventManagement- writing log failed: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Same as above, the domain of the line being the kind theType.
        ''' </summary>
        Public Sub WriteTheLog(ByVal theInformation As String, ByVal theType As TypeOfLog, Optional ByVal displayIt As Boolean = False,
                               Optional ByVal isError As Boolean = False, Optional ByVal theSeverity As EventLogEntryType = EventLogEntryType.Information, Optional ByVal flushIt As Boolean = False)
            WriteTheLog(theInformation, theType.ToString, displayIt, isError OrElse theType >= TypeOfLog.Error AndAlso theType < TypeOfLog.DisplayMsgBox, theSeverity, flushIt)
        End Sub

        ''' <summary>
        ''' Puts the log file in logDirectory (created when missing): "Logs.xml", or
        ''' fileLogsLabel & ".xml". Lines not yet written go to it; clearLogs starts it empty.
        ''' Its backups go to backupFolder.
        ''' </summary>
        Public Sub ChangeLogDirectory(ByVal logDirectory As String, Optional ByVal clearLogs As Boolean = False, Optional ByVal backupFolder As String = Nothing, Optional ByVal fileLogsLabel As String = Nothing)
            Try
                If Len(logDirectory) <= 0 Then Exit Sub
                If Not Directory.Exists(logDirectory) Then Directory.CreateDirectory(logDirectory)
                Dim logFile As String = FileSystemLib.CheckPath(logDirectory) & If(Len(fileLogsLabel) > 0, fileLogsLabel, "Logs") & ".xml"
                SyncLock LogLock
                    Dim logs As ClassAppLogs = AppLogs()
                    If Len(backupFolder) > 0 Then logs.backupFolderTarget = backupFolder
                    If String.Equals(logs.theXmlFile, logFile, StringComparison.OrdinalIgnoreCase) AndAlso Not clearLogs Then Exit Sub
                    logs.Open(logFile, clearLogs)
                    logs.Flush()
                End SyncLock
            Catch ex As Exception
                AddError("LogEventManagement- changing log directory operation failed: " & logDirectory & "|" & ex.Message, False, False, False, True, TypeOfLog.File)
            End Try
        End Sub

        ''' <summary>
        ''' Starts (logActivity True) or stops the log: a stopped log keeps only errors.
        ''' </summary>
        Public Sub StartOrStopLog(Optional ByVal logActivity As Boolean = True)
            SyncLock LogLock
                _logStarted = True
                WriteTheLog(If(logActivity, "Log started.", "Log stopped."), "Logs", False, False, EventLogEntryType.Information, True)
                _logStarted = logActivity
            End SyncLock
        End Sub

        ''' <summary>
        ''' Writes the lines kept in memory to the log file.
        ''' </summary>
        Public Sub FlushTheLogs()
            Try
                SyncLock LogLock
                    If _appLogs IsNot Nothing Then _appLogs.Flush()
                End SyncLock
            Catch ex As Exception
                Trace.WriteLine("LogEventManagement- flushing log failed: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Ends the log (at shutdown): a last line, then the file is written.
        ''' </summary>
        Public Sub CloseLog(ByVal sender As Object, ByVal e As EventArgs)
            Try
                SyncLock LogLock
                    If _appLogs Is Nothing Then Exit Sub
                    _appLogs.AddLine("Logs", "Log closed.", EventLogEntryType.Information.ToString)
                    _appLogs.Flush()
                End SyncLock
            Catch ex As Exception
                Trace.WriteLine("LogEventManagement- closing log failed: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' The log lines as a table of at least 5 columns: Id, Hour, Date, Info, Domain (then
        ''' Type). With localizedHeaders the column names are labels of theCountry.
        ''' </summary>
        Public Function GetTableLogs(Optional ByVal localizedHeaders As Boolean = False, Optional ByVal theCountry As String = Nothing) As DataTable
            SyncLock LogLock
                Return AppLogs().GetTable(localizedHeaders, theCountry)
            End SyncLock
        End Function

        ''' <summary>
        ''' Shows the log lines in a window; False where no display exists.
        ''' </summary>
        Public Function DisplayLog(Optional ByVal modalDialog As Boolean = True, Optional ByVal theOwner As IWin32Window = Nothing) As Boolean
            Try
                If Not IsDisplayAvailable() Then Return False
                FlushTheLogs()
                Dim title As String = LanguageMgnt.GetFormTitle("DialogLogEvent", Nothing)
                Dim theDialog As New TableDialog(If(Len(title) > 0, title, "Logs"), GetTableLogs(True), False)
                If modalDialog Then
                    theDialog.ShowDialog(theOwner)
                    theDialog.Dispose()
                Else
                    theDialog.Show(theOwner)
                End If
                Return True
            Catch ex As Exception
                AddError("LogEventManagement- displaying logs operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
            Return False
        End Function

    End Module

End Namespace
