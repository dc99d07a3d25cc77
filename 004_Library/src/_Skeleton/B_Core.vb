' Scaffold (group B, core: log, errors, language): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryGlobal

    ''' <summary>Message ids of the contact dialog.</summary>
    Public Enum MsgId
        msgsure = 1
        msgdosplitcell = 2
        msgclearselected = 3
    End Enum

    ''' <summary>Activity log.</summary>
    Public Module LogEventManagement

        ''' <summary>Kinds of log entries (aliases share a value).</summary>
        Public Enum TypeOfLog
            [Error] = 0
            Errors = 0
            ApplicationError = 0
            _Exception = 0
            Bug = 0
            System_Error = 0
            ERROR_MESSAGE = 0
            LogError = 0
            errorMessage = 0
            Info = 1
            INFO_MESSAGE = 1
            Activity = 2
            File = 3
            LOG_DBASE = 4
            SQL = 4
            DisplayMsgBox = 5
        End Enum

        ''' <summary>The application log store.</summary>
        Public Property theAppLogs As ClassAppLogs

        ''' <summary>Writes a log line.</summary>
        Public Sub WriteTheLog(theInformation As String, Optional theLabel As String = Nothing, Optional displayIt As Boolean = False,
                               Optional forceIt As Boolean = False, Optional theSeverity As EventLogEntryType = EventLogEntryType.Information,
                               Optional flushIt As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Writes a log line of a kind.</summary>
        Public Sub WriteTheLog(theInformation As String, theType As TypeOfLog, Optional displayIt As Boolean = False, Optional forceIt As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Moves the log folder.</summary>
        Public Sub ChangeLogDirectory(theDirectory As String, Optional traceActivity As Boolean = False, Optional backupFolder As String = Nothing, Optional theLabel As String = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Starts or stops logging.</summary>
        Public Sub StartOrStopLog(Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Displays the logs window.</summary>
        Public Function DisplayLog(Optional traceActivity As Boolean = False, Optional theOwner As Object = Nothing) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Writes the pending log lines.</summary>
        Public Sub FlushTheLogs()
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Closes the log (also usable as an event handler).</summary>
        Public Sub CloseLog(sender As Object, e As EventArgs)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Logs as a table.</summary>
        Public Function GetTableLogs(Optional onlyErrors As Boolean = False, Optional theLanguage As String = Nothing) As DataTable
            Throw New NotImplementedException()
        End Function

        ''' <summary>Type of theAppLogs.</summary>
        Public Class ClassAppLogs
            Inherits XmlDataMgnt.XmlMgnt
        End Class

        ''' <summary>Base class: log label, activity flag, record identity.</summary>
        Public Class ClassLogIt

            ''' <summary>Log prefix.</summary>
            Public Property InfoLabel As String
            ''' <summary>Log activity.</summary>
            Public Property logActivity As Boolean
            ''' <summary>Record id.</summary>
            Public Property Id As Long
            ''' <summary>Creation date.</summary>
            Public Property Created As Date
            ''' <summary>Change date.</summary>
            Public Property Changed As Date
            ''' <summary>Hash of the record.</summary>
            Public Property HashValue As String

            ''' <summary>Writes a log line.</summary>
            Public Sub logIt(theInformation As String, Optional displayIt As Boolean = False, Optional forceIt As Boolean = False,
                             Optional LogSeverity As EventLogEntryType = EventLogEntryType.Information)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Gives a new id.</summary>
            Public Sub GenerateId()
                Throw New NotImplementedException()
            End Sub

        End Class

    End Module

    ''' <summary>Central error list.</summary>
    Public Module ErrorListMgnt

        ''' <summary>Separator of the parts of an error text.</summary>
        Public Const cTagLimit As String = "|"
        ''' <summary>Separator of the parts of a key.</summary>
        Public Const cTagKey As String = "]|["

        ''' <summary>The error list.</summary>
        Public Property theErrorList As ClassErrorList
        ''' <summary>Status bar button of the errors.</summary>
        Public Property errorButtonDisplay As ToolStripStatusLabel

        ''' <summary>Logs an error.</summary>
        Public Sub AddError(theError As String, Optional displayIt As Boolean = False, Optional forceIt As Boolean = False,
                            Optional writeLog As Boolean = False, Optional addList As Boolean = False,
                            Optional theType As LogEventManagement.TypeOfLog = LogEventManagement.TypeOfLog.Error)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Type of theErrorList.</summary>
        Public Class ClassErrorList

            ''' <summary>True when errors are listed.</summary>
            Public Function stateErrorList() As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Displays the list.</summary>
            Public Sub Display()
                Throw New NotImplementedException()
            End Sub

        End Class

    End Module

    ''' <summary>Labels and messages.</summary>
    Public Module LanguageMgnt

        ''' <summary>Message ids.</summary>
        Public Enum eMsg
            ProjectURL = 100
        End Enum

        ''' <summary>Message ids of the dialog buttons.</summary>
        Public Enum userMessageID
            okButton = 33
            newButton = 34
            changeButton = 35
            deleteButton = 36
            duplicatedButton = 37
        End Enum

        ''' <summary>The loaded language.</summary>
        Public Property currentLanguage As Language

        ''' <summary>Label of a class.</summary>
        Public Function GetClassLabel(className As String, Optional labelIndex As Integer = 0, Optional defaultValue As String = Nothing, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Count of labels of a class.</summary>
        Public Function GetClassLabelCount(className As String, theCountry As String, Optional traceActivity As Boolean = False) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Title of a class.</summary>
        Public Function GetClassTitle(className As String, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>A message.</summary>
        Public Function GetMessage(messageId As Integer, Optional defaultValue As String = Nothing) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>A message of a form.</summary>
        Public Function GetFormMessage(formName As String, messageIndex As Integer, Optional defaultValue As String = Nothing, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Registers a message of a form.</summary>
        Public Sub SetFormMessage(formName As String, messageIndex As Integer, defaultValue As String, theLanguage As String, addIt As Boolean, updateIt As Boolean, Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Title of a form.</summary>
        Public Function GetFormTitle(formName As String, theLanguage As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Label of a control.</summary>
        Public Function GetControlLabel(formName As String, controlName As String, Optional defaultValue As String = Nothing, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Optimized (upper case) label.</summary>
        Public Function GetOptimizedLabel(theLabel As String, Optional upperCase As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Stores an optimized label.</summary>
        Public Sub SetOptimizedLabel(theLabel As String, theValue As String)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Reads the labels of a window.</summary>
        Public Function ReadLabelWindow(theForm As Form, theComponents As ComponentModel.IContainer, Optional theOwner As Object = Nothing, Optional updateIt As Boolean = False, Optional traceActivity As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Registers the labels of a window.</summary>
        Public Function GetObjectForm(theForm As Form, theComponents As ComponentModel.IContainer, Optional theOwner As Object = Nothing, Optional updateIt As Boolean = False, Optional traceActivity As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Handles the language key of a window.</summary>
        Public Function CheckDisplayLanguageKeyPress(theForm As Form, theComponents As ComponentModel.IContainer, e As KeyEventArgs, Optional updateIt As Boolean = False, Optional traceActivity As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when the language is French.</summary>
        Public Function isFrenchLanguage(Optional traceActivity As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Loads the language file.</summary>
        Public Function LoadAppLanguage(theFile As String, traceActivity As Boolean, backupFolder As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>The language database.</summary>
        Public Class Language
            Inherits XmlDataMgnt.XmlMgnt

            ''' <summary>Country in use.</summary>
            Public Property currentCountry As String
            ''' <summary>The labels file.</summary>
            Public Property dataFile As String

            ''' <summary>Registers a class message.</summary>
            Public Sub SetClassMessage(classLabel As String, messageIndex As Integer, defaultValue As String, theLanguage As String, Optional addIt As Boolean = True, Optional updateIt As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Registers a form message.</summary>
            Public Sub SetFormMessage(formName As String, messageIndex As Integer, defaultValue As String, theLanguage As String, Optional addIt As Boolean = True, Optional updateIt As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>A form message.</summary>
            Public Function GetFormMessage(formName As String, messageIndex As Integer) As String
                Throw New NotImplementedException()
            End Function

            ''' <summary>A message.</summary>
            Public Function GetMessage(messageId As Integer, Optional defaultValue As String = Nothing, Optional traceActivity As Boolean = False) As String
                Throw New NotImplementedException()
            End Function

            ''' <summary>Registers a class title.</summary>
            Public Function SetClassTitle(classLabel As String, className As String, theLanguage As String, addIt As Boolean, updateIt As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Registers a form title.</summary>
            Public Sub SetFormTitle(formName As String, theTitle As String, theLanguage As String, Optional addIt As Boolean = True, Optional updateIt As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Registers a control text.</summary>
            Public Sub SetControlText(formName As String, controlName As String, theText As String, theLanguage As String, addIt As Boolean, updateIt As Boolean)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>A control text.</summary>
            Public Function GetControlText(formName As String, controlName As String, theLanguage As String) As String
                Throw New NotImplementedException()
            End Function

            ''' <summary>Displays the language database.</summary>
            Public Function Display(theOwner As Object, allowChange As Boolean, allowAdd As Boolean, formName As String, traceActivity As Boolean) As DialogResult
                Throw New NotImplementedException()
            End Function

            ''' <summary>Shows a busy message.</summary>
            Public Sub SetBusy(theLabel As ToolStripLabel, theMessage As String)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Countries of the database.</summary>
            Public Function GetCountries() As List(Of String)
                Throw New NotImplementedException()
            End Function

            ''' <summary>Selects the country.</summary>
            Public Function SetCountryUsing(theCountry As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Writes the database.</summary>
            Public Sub WriteToFile(theFile As String, forceIt As Boolean, displayIt As Boolean)
                Throw New NotImplementedException()
            End Sub

        End Class

    End Module

    ''' <summary>Task labels.</summary>
    Public Module TaskMgnt
        ''' <summary>Message ids of tasks.</summary>
        Public Enum TaskLabels
            OPEN = 26
            SAVE = 27
            [SELECT] = 28
        End Enum
    End Module

    ''' <summary>Parameter labels.</summary>
    Public Module ParamMgnt
        ''' <summary>Message ids of parameters.</summary>
        Public Enum ParamID
            ParamXmlFile = 88
        End Enum
    End Module

End Namespace
