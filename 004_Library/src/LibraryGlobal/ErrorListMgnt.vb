Namespace LibraryGlobal

    ''' <summary>
    ''' The application's error list: AddError records an error ("Label- what failed|detail"),
    ''' writes it to the log and, where a display exists, can show it; theErrorList keeps the
    ''' errors of the session and shows them in a window.
    ''' </summary>
    Public Module ErrorListMgnt

        ''' <summary>
        ''' Separates the message of an error from its detail.
        ''' </summary>
        Public Const cTagLimit As String = "|"
        ''' <summary>
        ''' Separates the two parts of a compound key (an Outlook entry and its store).
        ''' </summary>
        Public Const cTagKey As String = "]|["

        Private _errorButton As ToolStripItem = Nothing

        ''' <summary>
        ''' The errors of the session.
        ''' </summary>
        Public ReadOnly Property theErrorList As New ClassErrorList

        ''' <summary>
        ''' The status-bar button of the main window: it is enabled when the list holds errors.
        ''' </summary>
        Public Property errorButtonDisplay As ToolStripItem
            Get
                Return _errorButton
            End Get
            Set(value As ToolStripItem)
                _errorButton = value
                UpdateErrorButton()
            End Set
        End Property

        Private Sub UpdateErrorButton()
            Dim theButton As ToolStripItem = _errorButton
            If theButton Is Nothing Then Exit Sub
            Dim hasErrors As Boolean = theErrorList.stateErrorList()
            Dim owner As ToolStrip = theButton.Owner
            If owner IsNot Nothing AndAlso owner.InvokeRequired Then
                owner.BeginInvoke(New Action(Sub() theButton.Enabled = hasErrors))
            Else
                theButton.Enabled = hasErrors
            End If
        End Sub

        ''' <summary>
        ''' One recorded error.
        ''' </summary>
        Public Class ErrorItem
            Public Property [When] As Date
            Public Property Kind As TypeOfLog
            Public Property Domain As String
            Public Property Message As String
            Public Property Detail As String
        End Class

        ''' <summary>
        ''' The list behind theErrorList.
        ''' </summary>
        Public Class ClassErrorList
            Private ReadOnly _items As New List(Of ErrorItem)

            ''' <summary>
            ''' True when the list holds errors.
            ''' </summary>
            Public Function stateErrorList() As Boolean
                SyncLock _items
                    Return _items.Count > 0
                End SyncLock
            End Function

            ''' <summary>
            ''' A copy of the recorded errors, oldest first.
            ''' </summary>
            Public Function Items() As List(Of ErrorItem)
                SyncLock _items
                    Return New List(Of ErrorItem)(_items)
                End SyncLock
            End Function

            Friend Sub Add(ByVal theItem As ErrorItem)
                SyncLock _items
                    _items.Add(theItem)
                End SyncLock
            End Sub

            ''' <summary>
            ''' Empties the list.
            ''' </summary>
            Public Sub Clear()
                SyncLock _items
                    _items.Clear()
                End SyncLock
                UpdateErrorButton()
            End Sub

            ''' <summary>
            ''' The errors as a table: Date, Type, Domain, Message, Detail.
            ''' </summary>
            Public Function GetTable() As DataTable
                Dim theTable As New DataTable("Errors")
                theTable.Columns.Add("Date", GetType(Date))
                theTable.Columns.Add("Type", GetType(String))
                theTable.Columns.Add("Domain", GetType(String))
                theTable.Columns.Add("Message", GetType(String))
                theTable.Columns.Add("Detail", GetType(String))
                For Each theItem As ErrorItem In Items()
                    theTable.Rows.Add(theItem.[When], theItem.Kind.ToString, theItem.Domain, theItem.Message, theItem.Detail)
                Next
                Return theTable
            End Function

            ''' <summary>
            ''' Shows the errors in a window (where a display exists), with a button that empties
            ''' the list.
            ''' </summary>
            Public Sub Display()
                If Not IsDisplayAvailable() Then Exit Sub
                Using theDialog As New TableDialog(Application.ProductName & " - Errors", GetTable(), False, "Clear", Sub(d)
                                                                                                                    Clear()
                                                                                                                    d.Grid.DataSource = GetTable()
                                                                                                                End Sub)
                    theDialog.ShowDialog()
                End Using
            End Sub
        End Class

        ''' <summary>
        ''' Records theError ("Label- what failed|detail"): in the error list (addToList), in the
        ''' log (logIt); displayIt shows it and displayErrorList opens the list, where a display
        ''' exists.
        ''' </summary>
        Public Sub AddError(ByVal theError As String, Optional ByVal displayIt As Boolean = False, Optional ByVal displayErrorList As Boolean = False,
                            Optional ByVal logIt As Boolean = True, Optional ByVal addToList As Boolean = True, Optional ByVal theType As TypeOfLog = TypeOfLog.Error)
            Try
                Dim theMessage As String = If(theError, "")
                Dim theDetail As String = Nothing
                Dim pos As Integer = theMessage.IndexOf(cTagLimit, StringComparison.Ordinal)
                If pos >= 0 Then
                    theDetail = theMessage.Substring(pos + cTagLimit.Length)
                    theMessage = theMessage.Substring(0, pos)
                End If
                Dim theDomain As String = theType.ToString
                pos = theMessage.IndexOf("- ", StringComparison.Ordinal)
                If pos > 0 AndAlso pos < 40 Then theDomain = theMessage.Substring(0, pos)
                If addToList Then
                    theErrorList.Add(New ErrorItem With {.[When] = Now, .Kind = theType, .Domain = theDomain, .Message = theMessage, .Detail = theDetail})
                    UpdateErrorButton()
                End If
                Dim isError As Boolean = theType <> TypeOfLog.Info AndAlso theType <> TypeOfLog.Activity
                If logIt Then WriteTheLog(theMessage & If(Len(theDetail) > 0, " [" & theDetail & "]", ""), theDomain, False, isError, If(isError, EventLogEntryType.Error, EventLogEntryType.Information), True)
                If IsDisplayAvailable() Then
                    If displayIt Then MessageBox.Show(theMessage & If(Len(theDetail) > 0, vbCrLf & vbCrLf & theDetail, ""), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    If displayErrorList Then theErrorList.Display()
                End If
            Catch ex As Exception
                Trace.WriteLine("ErrorListMgnt- recording error failed: " & theError & " / " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' A window showing a table (the error list, the log, the labels), read-only or
        ''' editable, with Close and an optional extra button.
        ''' </summary>
        Friend Class TableDialog
            Inherits Form

            Friend ReadOnly Grid As New DataGridView
            Private ReadOnly _extraAction As Action(Of TableDialog)

            Friend Sub New(ByVal theTitle As String, ByVal theTable As DataTable, ByVal editable As Boolean,
                           Optional ByVal extraText As String = Nothing, Optional ByVal extraAction As Action(Of TableDialog) = Nothing)
                _extraAction = extraAction
                Text = theTitle
                Width = 800
                Height = 500
                StartPosition = FormStartPosition.CenterParent
                Grid.Dock = DockStyle.Fill
                Grid.ReadOnly = Not editable
                Grid.AllowUserToAddRows = False
                Grid.AllowUserToDeleteRows = False
                Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                Grid.DataSource = theTable
                Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
                Dim closeButton As New Button With {.Text = If(editable, "OK", "Close"), .DialogResult = DialogResult.OK}
                buttons.Controls.Add(closeButton)
                If editable Then buttons.Controls.Add(New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel})
                If Len(extraText) > 0 AndAlso extraAction IsNot Nothing Then
                    Dim extraButton As New Button With {.Text = extraText}
                    AddHandler extraButton.Click, Sub() _extraAction(Me)
                    buttons.Controls.Add(extraButton)
                End If
                Controls.Add(Grid)
                Controls.Add(buttons)
                AcceptButton = closeButton
            End Sub
        End Class

    End Module

End Namespace
