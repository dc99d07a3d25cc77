Namespace LibraryGlobal

    ''' <summary>
    ''' Busy state of the program: wait cursor, a message in a status label and the progress bar of the main window.
    ''' The main window hands its status label and progress bar over the first time it calls Busy with a progress bar;
    ''' Busy and NotBusy without a label then write there.
    ''' </summary>
    Public Module BusyMgnt

        ''' <summary>Status label of the main window (the last one given with a progress bar).</summary>
        Private mainLabel As ToolStripLabel = Nothing
        ''' <summary>Progress bar of the main window; each Busy call advances it after InitProgressBar.</summary>
        Private mainProgressBar As ToolStripProgressBar = Nothing
        ''' <summary>Time of the last repaint of a status bar, so that loops do not repaint on every call.</summary>
        Private lastRefresh As Date = Date.MinValue

        ''' <summary>
        ''' Shows the wait cursor and theMessage in the main status label, and advances the progress bar started by InitProgressBar.
        ''' </summary>
        ''' <param name="theMessage">Message shown (Nothing keeps the current one).</param>
        ''' <param name="displayIt">Repaints the status bar at once.</param>
        ''' <param name="traceActivity">Writes the message to the log.</param>
        ''' <param name="theProgressBar">Progress bar of the main window, kept for the next calls.</param>
        Public Sub Busy(Optional theMessage As String = Nothing, Optional displayIt As Boolean = False, Optional traceActivity As Boolean = False, Optional theProgressBar As ToolStripProgressBar = Nothing)
            If theProgressBar IsNot Nothing Then mainProgressBar = theProgressBar
            SetBusy(mainLabel, theMessage, displayIt, True)
            If traceActivity AndAlso Len(theMessage) > 0 Then LogEventManagement.WriteTheLog(theMessage)
        End Sub

        ''' <summary>
        ''' Shows the wait cursor and theMessage in theLabel. Given with a progress bar, the label and the bar become those of the main window.
        ''' </summary>
        Public Sub Busy(theLabel As ToolStripLabel, Optional theMessage As String = Nothing, Optional displayIt As Boolean = False, Optional theProgressBar As ToolStripProgressBar = Nothing)
            If theProgressBar IsNot Nothing Then
                mainProgressBar = theProgressBar
                If theLabel IsNot Nothing Then mainLabel = theLabel
            End If
            SetBusy(If(theLabel, mainLabel), theMessage, displayIt, theLabel Is Nothing OrElse theLabel Is mainLabel)
        End Sub

        ''' <summary>Ends the busy state: default cursor, main status label emptied, progress bar reset.</summary>
        Public Sub NotBusy(Optional displayIt As Boolean = False, Optional traceActivity As Boolean = False)
            EndBusy(mainLabel, "", displayIt)
        End Sub

        ''' <summary>Ends the busy state and empties theLabel.</summary>
        Public Sub NotBusy(theLabel As ToolStripLabel, displayIt As Boolean)
            EndBusy(If(theLabel, mainLabel), "", displayIt)
        End Sub

        ''' <summary>Ends the busy state and shows theMessage (e.g. "Ok!") in theLabel.</summary>
        Public Sub NotBusy(theLabel As ToolStripLabel, Optional theMessage As String = Nothing, Optional displayIt As Boolean = False, Optional traceActivity As Boolean = False)
            EndBusy(If(theLabel, mainLabel), If(theMessage, ""), displayIt)
            If traceActivity AndAlso Len(theMessage) > 0 Then LogEventManagement.WriteTheLog(theMessage)
        End Sub

        ''' <summary>
        ''' Starts the progress bar of the main window for theMaximum steps (each following Busy call is one step).
        ''' </summary>
        ''' <param name="marquee">Shows a moving bar instead of steps.</param>
        Public Sub InitProgressBar(theMaximum As Integer, Optional displayIt As Boolean = False, Optional marquee As Boolean = False, Optional traceActivity As Boolean = False)
            If mainProgressBar Is Nothing OrElse mainProgressBar.IsDisposed Then Exit Sub
            OnUi(mainProgressBar.Owner, Sub()
                                            mainProgressBar.Style = If(marquee, ProgressBarStyle.Marquee, ProgressBarStyle.Blocks)
                                            mainProgressBar.Minimum = 0
                                            mainProgressBar.Value = 0
                                            mainProgressBar.Maximum = Math.Max(theMaximum, 0)
                                            mainProgressBar.Step = 1
                                            mainProgressBar.Visible = True
                                            If displayIt AndAlso mainProgressBar.Owner IsNot Nothing Then mainProgressBar.Owner.Refresh()
                                        End Sub)
        End Sub

        ''' <summary>Runs theAction on the thread of theControl (at once when there is none or it is that thread).</summary>
        Private Sub OnUi(theControl As Control, theAction As Action)
            If theControl IsNot Nothing AndAlso theControl.IsHandleCreated AndAlso theControl.InvokeRequired Then
                theControl.BeginInvoke(theAction)
            Else
                theAction()
            End If
        End Sub

        ''' <summary>True on the thread of theControl, or of the first window when there is no control (the cursor belongs to it).</summary>
        Private Function OnUiThread(theControl As Control) As Boolean
            If theControl Is Nothing AndAlso Application.OpenForms.Count > 0 Then theControl = Application.OpenForms(0)
            Return theControl Is Nothing OrElse Not theControl.IsHandleCreated OrElse Not theControl.InvokeRequired
        End Function

        ''' <summary>Wait cursor, message and progress step.</summary>
        Private Sub SetBusy(theLabel As ToolStripLabel, theMessage As String, displayIt As Boolean, stepProgress As Boolean)
            If Not DialogMgnt.CanShowDialog() Then Exit Sub
            If theLabel IsNot Nothing AndAlso (theLabel.IsDisposed OrElse (theLabel.Owner IsNot Nothing AndAlso theLabel.Owner.IsDisposed)) Then
                If theLabel Is mainLabel Then mainLabel = Nothing
                theLabel = Nothing
            End If
            Dim theStrip As ToolStrip = If(theLabel IsNot Nothing, theLabel.Owner, Nothing)
            If OnUiThread(theStrip) Then Cursor.Current = Cursors.WaitCursor
            OnUi(theStrip, Sub()
                               If theLabel IsNot Nothing AndAlso theMessage IsNot Nothing Then theLabel.Text = theMessage
                               If stepProgress AndAlso mainProgressBar IsNot Nothing AndAlso Not mainProgressBar.IsDisposed AndAlso
                                  mainProgressBar.Style <> ProgressBarStyle.Marquee AndAlso mainProgressBar.Value < mainProgressBar.Maximum Then
                                   mainProgressBar.PerformStep()
                               End If
                               If theStrip IsNot Nothing AndAlso (displayIt OrElse Now.Subtract(lastRefresh).TotalMilliseconds > 200) Then
                                   theStrip.Refresh()
                                   lastRefresh = Now
                               End If
                           End Sub)
        End Sub

        ''' <summary>Default cursor, label text and progress bar reset.</summary>
        Private Sub EndBusy(theLabel As ToolStripLabel, theMessage As String, displayIt As Boolean)
            If Not DialogMgnt.CanShowDialog() Then Exit Sub
            If theLabel IsNot Nothing AndAlso theLabel.IsDisposed Then theLabel = Nothing
            Dim theStrip As ToolStrip = If(theLabel IsNot Nothing, theLabel.Owner, Nothing)
            If OnUiThread(theStrip) Then Cursor.Current = Cursors.Default
            OnUi(theStrip, Sub()
                               If theLabel IsNot Nothing Then theLabel.Text = theMessage
                               If theLabel Is mainLabel AndAlso mainProgressBar IsNot Nothing AndAlso Not mainProgressBar.IsDisposed Then
                                   mainProgressBar.Value = 0
                                   mainProgressBar.Visible = False
                               End If
                               If displayIt AndAlso theStrip IsNot Nothing Then theStrip.Refresh()
                           End Sub)
        End Sub

        ''' <summary>
        ''' Small window of progress of a long job (a message and a progress bar), shown modeless while the job runs.
        ''' </summary>
        Public Class DialogBusy
            Inherits Form

            ''' <summary>The progress bar, set by the job.</summary>
            Public ReadOnly Property theProgressBar As ProgressBar
            ''' <summary>The message, set by the job; the window repaints on each change.</summary>
            Public ReadOnly Property LabelInfoMsg As Label

            ''' <summary>New progress window.</summary>
            Public Sub New(traceActivity As Boolean)
                Text = Application.ProductName
                FormBorderStyle = FormBorderStyle.FixedDialog
                ControlBox = False
                ShowInTaskbar = False
                StartPosition = FormStartPosition.CenterScreen
                ClientSize = New Size(400, 100)
                LabelInfoMsg = New Label With {.Name = "LabelInfoMsg", .Location = New Point(12, 10), .Size = New Size(376, 44), .AutoEllipsis = True}
                theProgressBar = New ProgressBar With {.Name = "theProgressBar", .Location = New Point(12, 62), .Size = New Size(376, 23), .Style = ProgressBarStyle.Marquee}
                Controls.Add(LabelInfoMsg)
                Controls.Add(theProgressBar)
                AddHandler LabelInfoMsg.TextChanged, Sub() If Visible Then Refresh()
            End Sub

            ''' <summary>Shows the window (not without a display).</summary>
            Public Shadows Sub Show()
                If Not DialogMgnt.CanShowDialog() Then Exit Sub
                MyBase.Show()
                Refresh()
            End Sub

        End Class

    End Module

End Namespace
