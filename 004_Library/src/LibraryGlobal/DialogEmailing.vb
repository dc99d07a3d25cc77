Namespace LibraryGlobal

    ''' <summary>
    ''' Mass-mailing window: the SMTP server, the sender, the receivers, the subject, the message
    ''' with its tags (a double-click on a tag writes "&lt;tag&gt;" in the message) and the signature.
    ''' </summary>
    Public Class DialogEmailing
        Inherits Form

        ''' <summary>SMTP server host.</summary>
        Public ReadOnly TextSmtpServer As New TextBox With {.Name = "TextSmtpServer"}
        ''' <summary>SMTP server port.</summary>
        Public ReadOnly NumericSmtpPort As New NumericUpDown With {.Name = "NumericSmtpPort", .Minimum = 1, .Maximum = 65535, .Value = 25}
        ''' <summary>SMTP user, empty for none.</summary>
        Public ReadOnly TextSmtpUser As New TextBox With {.Name = "TextSmtpUser"}
        ''' <summary>SMTP password (never stored).</summary>
        Public ReadOnly TextSmtpPassword As New TextBox With {.Name = "TextSmtpPassword", .UseSystemPasswordChar = True}
        ''' <summary>SMTP over SSL/TLS.</summary>
        Public ReadOnly CheckSmtpSsl As New CheckBox With {.Name = "CheckSmtpSsl", .Text = "SSL/TLS"}
        ''' <summary>Sender address.</summary>
        Public ReadOnly TextFrom As New TextBox With {.Name = "TextFrom"}
        ''' <summary>Receivers, as given by the caller.</summary>
        Public ReadOnly TextReceivers As New TextBox With {.Name = "TextReceivers", .ReadOnly = True}
        ''' <summary>Subject.</summary>
        Public ReadOnly TextSubject As New TextBox With {.Name = "TextSubject"}
        ''' <summary>Message, with its tags.</summary>
        Public ReadOnly TextMessage As New TextBox With {.Name = "TextMessage", .Multiline = True, .Height = 160, .ScrollBars = ScrollBars.Vertical}
        ''' <summary>Tags of the message.</summary>
        Public ReadOnly EmailTagList As New ListBox With {.Name = "EmailTagList", .Height = 160}
        ''' <summary>Signature, added after the message.</summary>
        Public ReadOnly TextSignature As New TextBox With {.Name = "TextSignature", .Multiline = True, .Height = 60}
        ''' <summary>Sends.</summary>
        Public ReadOnly OK_Button As New Button With {.Name = "OK_Button", .Text = "Send", .DialogResult = DialogResult.OK}
        ''' <summary>Closes without sending.</summary>
        Public ReadOnly Cancel_Button As New Button With {.Name = "Cancel_Button", .Text = "Cancel", .DialogResult = DialogResult.Cancel}

        Private ReadOnly logActivity As Boolean

        ''' <summary>
        ''' New window.
        ''' </summary>
        ''' <param name="traceActivity">True to log the activity.</param>
        ''' <param name="readOnlyMode">True to show the values without letting them change.</param>
        ''' <param name="helpLink">Help page, or Nothing.</param>
        Public Sub New(traceActivity As Boolean, readOnlyMode As Boolean, helpLink As String)
            logActivity = traceActivity
            Text = "Emailing"
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            ClientSize = New Size(720, 560)
            Dim theTable As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 3, .AutoScroll = True}
            theTable.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            theTable.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            theTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 180))
            Dim theServer As New FlowLayoutPanel With {.AutoSize = True, .Dock = DockStyle.Fill, .WrapContents = False}
            theServer.Controls.AddRange({TextSmtpServer, NumericSmtpPort, CheckSmtpSsl})
            TextSmtpServer.Width = 240
            NumericSmtpPort.Width = 80
            AddRow(theTable, "SMTP server", theServer)
            AddRow(theTable, "SMTP user", TextSmtpUser)
            AddRow(theTable, "SMTP password", TextSmtpPassword)
            AddRow(theTable, "From", TextFrom)
            AddRow(theTable, "To", TextReceivers)
            AddRow(theTable, "Subject", TextSubject)
            AddRow(theTable, "Message", TextMessage)
            theTable.Controls.Add(EmailTagList, 2, theTable.RowCount - 1)
            EmailTagList.Dock = DockStyle.Fill
            AddRow(theTable, "Signature", TextSignature)
            Dim theButtons As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .AutoSize = True, .Dock = DockStyle.Bottom}
            theButtons.Controls.AddRange({Cancel_Button, OK_Button})
            If Len(helpLink) > 0 Then
                Dim theHelp As New LinkLabel With {.Name = "LinkHelp", .Text = "Help", .AutoSize = True}
                AddHandler theHelp.LinkClicked, Sub() OpenWithDefaultHandler(helpLink)
                theButtons.Controls.Add(theHelp)
            End If
            Controls.Add(theTable)
            Controls.Add(theButtons)
            AcceptButton = OK_Button
            CancelButton = Cancel_Button
            AddHandler EmailTagList.DoubleClick, AddressOf InsertTag
            If readOnlyMode Then
                For Each theBox As TextBox In {TextSmtpServer, TextSmtpUser, TextSmtpPassword, TextFrom, TextSubject, TextMessage, TextSignature}
                    theBox.ReadOnly = True
                Next
                OK_Button.Enabled = False
            End If
        End Sub

        ' Adds a labelled row spanning the field and tag columns.
        Private Shared Sub AddRow(theTable As TableLayoutPanel, theLabel As String, theControl As Control)
            theControl.Dock = DockStyle.Fill
            theTable.Controls.Add(New Label With {.Text = theLabel, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, theTable.RowCount)
            theTable.Controls.Add(theControl, 1, theTable.RowCount)
            theTable.RowCount += 1
        End Sub

        ' Writes the double-clicked tag at the caret of the message.
        Private Sub InsertTag(sender As Object, e As EventArgs)
            If EmailTagList.SelectedItem Is Nothing OrElse TextMessage.ReadOnly Then Return
            TextMessage.SelectedText = "<" & EmailTagList.SelectedItem.ToString & ">"
            If logActivity Then LogEventManagement.WriteTheLog("Emailing- tag inserted: " & EmailTagList.SelectedItem.ToString)
        End Sub

    End Class

End Namespace
