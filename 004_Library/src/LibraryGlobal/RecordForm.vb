Namespace LibraryGlobal

    ''' <summary>
    ''' A small modal window built in code for the record parts (category choice, link, history entry,
    ''' licence key): one labelled field a row, then OK and Cancel.
    ''' </summary>
    Friend Class RecordForm
        Inherits Form

        Private ReadOnly fieldTable As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Top}
        Private ReadOnly buttonPanel As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .AutoSize = True, .Dock = DockStyle.Bottom}

        ''' <summary>The OK button.</summary>
        Friend ReadOnly OK_Button As New Button With {.Name = "OK_Button", .Text = "OK", .DialogResult = DialogResult.OK}
        ''' <summary>The Cancel button.</summary>
        Friend ReadOnly Cancel_Button As New Button With {.Name = "Cancel_Button", .Text = "Cancel", .DialogResult = DialogResult.Cancel}

        ''' <summary>
        ''' New empty window.
        ''' </summary>
        ''' <param name="theTitle">Window title.</param>
        ''' <param name="fieldWidth">Width of the field column in pixels.</param>
        Friend Sub New(theTitle As String, Optional fieldWidth As Integer = 340)
            Text = theTitle
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            fieldTable.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            fieldTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, fieldWidth))
            buttonPanel.Controls.Add(Cancel_Button)
            buttonPanel.Controls.Add(OK_Button)
            Controls.Add(fieldTable)
            Controls.Add(buttonPanel)
            AcceptButton = OK_Button
            CancelButton = Cancel_Button
        End Sub

        ''' <summary>
        ''' Adds a row: the label, then the control named theName.
        ''' </summary>
        ''' <returns>The control.</returns>
        Friend Function AddField(Of T As Control)(theLabel As String, theName As String, theControl As T) As T
            theControl.Name = theName
            theControl.Dock = DockStyle.Fill
            fieldTable.Controls.Add(New Label With {.Text = theLabel, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, fieldTable.RowCount)
            fieldTable.Controls.Add(theControl, 1, fieldTable.RowCount)
            fieldTable.RowCount += 1
            Return theControl
        End Function

        ''' <summary>
        ''' Shows the window modally once its rows are added.
        ''' </summary>
        ''' <param name="theOwner">Owner window, or Nothing.</param>
        ''' <returns>True when closed with OK; False on Cancel or when there is no display.</returns>
        Friend Function Ask(Optional theOwner As Object = Nothing) As Boolean
            If Not HasDisplay() Then Return False
            ClientSize = New Size(fieldTable.PreferredSize.Width, fieldTable.PreferredSize.Height + buttonPanel.PreferredSize.Height)
            Dim theWindow As IWin32Window = TryCast(theOwner, IWin32Window)
            Return If(theWindow Is Nothing, ShowDialog(), ShowDialog(theWindow)) = DialogResult.OK
        End Function

        ''' <summary>
        ''' True when a window can be shown: a desktop session, not a service without display.
        ''' </summary>
        Friend Shared Function HasDisplay() As Boolean
            If Environment.OSVersion.Platform = PlatformID.Unix OrElse Environment.OSVersion.Platform = PlatformID.MacOSX Then
                Return Len(Environment.GetEnvironmentVariable("DISPLAY")) > 0
            End If
            Return Environment.UserInteractive
        End Function

    End Class

End Namespace
