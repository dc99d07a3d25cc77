Namespace LibraryGlobal

    ''' <summary>
    ''' E-mail: address check, a new mail in the default mail program, and mass mailings sent
    ''' through System.Net.Mail to the SMTP server named in the preferences (section Emailing:
    ''' SmtpServer, SmtpPort, SmtpUser, SmtpSsl). No server is set by default: a mailing without
    ''' one is refused.
    ''' </summary>
    Public Module EmailMgnt

        Private Const cSection As String = "Emailing"

        ''' <summary>
        ''' True when the text is one e-mail address.
        ''' </summary>
        Public Function IsEmail(theValue As String) As Boolean
            Return Len(theValue) > 0 AndAlso Text.RegularExpressions.Regex.IsMatch(Trim(theValue), "^[^@\s;,<>]+@[^@\s;,<>]+\.[^@\s;,<>]+$")
        End Function

        ''' <summary>
        ''' Opens a new mail in the default mail program (a mailto: link). An attachment can't be
        ''' given to it that way and is left out.
        ''' </summary>
        ''' <param name="theSubject">Subject.</param>
        ''' <param name="theBody">Text.</param>
        ''' <param name="theCC">Copy receivers.</param>
        ''' <param name="theBCC">Hidden copy receivers.</param>
        ''' <param name="theReceivers">Receivers, separated by ";" or ",".</param>
        ''' <param name="theAttachment">Not used.</param>
        ''' <param name="theSender">Not used: the mail program's account sends.</param>
        ''' <param name="theOwner">Not used.</param>
        ''' <param name="isHtml">Not used.</param>
        ''' <param name="traceActivity">True to log the mail.</param>
        ''' <param name="theLabel">Not used.</param>
        Public Sub DisplaySendMail(Optional theSubject As String = Nothing, Optional theBody As String = Nothing, Optional theCC As String = Nothing,
                                   Optional theBCC As String = Nothing, Optional theReceivers As String = Nothing, Optional theAttachment As String = Nothing,
                                   Optional theSender As String = Nothing, Optional theOwner As Object = Nothing, Optional isHtml As Boolean = False,
                                   Optional traceActivity As Boolean = False, Optional theLabel As Object = Nothing)
            Try
                Dim theFields As New List(Of String)
                For Each theField As String() In {({"subject", theSubject}), ({"body", theBody}), ({"cc", theCC}), ({"bcc", theBCC})}
                    If Len(theField(1)) > 0 Then theFields.Add(theField(0) & "=" & Uri.EscapeDataString(theField(1).Replace(";", ",")))
                Next
                Dim theLink As String = "mailto:" & If(theReceivers, "").Replace(";", ",").Replace(" ", "") & If(theFields.Count > 0, "?" & String.Join("&", theFields), "")
                If traceActivity Then LogEventManagement.WriteTheLog("Email- new mail: " & theLink)
                OpenWithDefaultHandler(theLink)
            Catch ex As Exception
                ErrorListMgnt.AddError("Email- opening new mail failed.|" & ex.Message, True)
            End Try
        End Sub

        ''' <summary>
        ''' Opens a new mail in the default mail program to give an opinion on the program, with
        ''' its version and the system in the text.
        ''' </summary>
        Public Sub DisplaySendOpinion(traceActivity As Boolean)
            DisplaySendMail(theSubject:="Opinion: " & Application.ProductName & " " & Application.ProductVersion,
                            theBody:=vbCrLf & vbCrLf & "--" & vbCrLf & AppMgnt.GetSystemInformation(), traceActivity:=traceActivity)
        End Sub

        ''' <summary>
        ''' Fills the mailing window from the preferences: the SMTP server (shared by every
        ''' mailing), then the sender, subject, message and signature stored under theSuffix, and
        ''' the receivers.
        ''' </summary>
        ''' <param name="theDialog">The mailing window.</param>
        ''' <param name="theReceivers">Receivers.</param>
        ''' <param name="theSuffix">Suffix of the kind of mailing, as "_Contact".</param>
        Public Sub ReadEmailingConfiguration(theDialog As DialogEmailing, theReceivers As String, theSuffix As String)
            If theDialog Is Nothing Then Return
            theDialog.TextSmtpServer.Text = CStr(PreferencesMgnt.GetPreferences("SmtpServer", "", cSection))
            theDialog.NumericSmtpPort.Value = Math.Max(1, Math.Min(65535, CInt(PreferencesMgnt.GetPreferences("SmtpPort", 25, cSection))))
            theDialog.TextSmtpUser.Text = CStr(PreferencesMgnt.GetPreferences("SmtpUser", "", cSection))
            theDialog.CheckSmtpSsl.Checked = CBool(PreferencesMgnt.GetPreferences("SmtpSsl", False, cSection))
            theDialog.TextFrom.Text = CStr(PreferencesMgnt.GetPreferences("From" & theSuffix, "", cSection))
            theDialog.TextSubject.Text = CStr(PreferencesMgnt.GetPreferences("Subject" & theSuffix, "", cSection))
            theDialog.TextMessage.Text = CStr(PreferencesMgnt.GetPreferences("Message" & theSuffix, "", cSection))
            theDialog.TextSignature.Text = CStr(PreferencesMgnt.GetPreferences("Signature" & theSuffix, "", cSection))
            theDialog.TextReceivers.Text = theReceivers
        End Sub

        ''' <summary>
        ''' Stores the values of the mailing window (not the password) for the next mailing.
        ''' </summary>
        ''' <param name="theDialog">The mailing window.</param>
        ''' <param name="theSuffix">Suffix of the kind of mailing, as "_Contact".</param>
        Public Sub SaveEmailingConfiguration(theDialog As DialogEmailing, theSuffix As String)
            If theDialog Is Nothing Then Return
            PreferencesMgnt.SetPreferences("SmtpServer", theDialog.TextSmtpServer.Text, cSection)
            PreferencesMgnt.SetPreferences("SmtpPort", CInt(theDialog.NumericSmtpPort.Value), cSection)
            PreferencesMgnt.SetPreferences("SmtpUser", theDialog.TextSmtpUser.Text, cSection)
            PreferencesMgnt.SetPreferences("SmtpSsl", theDialog.CheckSmtpSsl.Checked, cSection)
            PreferencesMgnt.SetPreferences("From" & theSuffix, theDialog.TextFrom.Text, cSection)
            PreferencesMgnt.SetPreferences("Subject" & theSuffix, theDialog.TextSubject.Text, cSection)
            PreferencesMgnt.SetPreferences("Message" & theSuffix, theDialog.TextMessage.Text, cSection)
            PreferencesMgnt.SetPreferences("Signature" & theSuffix, theDialog.TextSignature.Text, cSection)
        End Sub

        ''' <summary>
        ''' Sends every message of a mailing through its SMTP server, one mail a receiver. A
        ''' message that fails is reported and the others still go.
        ''' </summary>
        ''' <param name="theMailing">Server and messages.</param>
        ''' <param name="traceActivity">True to log each mail.</param>
        ''' <returns>True when every message was sent (and there was one at least).</returns>
        Public Function SendMailling(theMailing As ClassEmailMngt, traceActivity As Boolean) As Boolean
            If theMailing Is Nothing OrElse theMailing.theSmtpAccess Is Nothing OrElse theMailing.theMessageList Is Nothing Then Return False
            Dim theAccess As ClassSmtpAccess = theMailing.theSmtpAccess
            If Len(Trim(theAccess.Host)) <= 0 Then
                ErrorListMgnt.AddError("Email- no SMTP server is set: the mailing is not sent.", True)
                Return False
            End If
            Dim sentCount As Integer = 0, failedCount As Integer = 0
            Try
                Using theClient As New Net.Mail.SmtpClient(Trim(theAccess.Host), theAccess.Port) With {.EnableSsl = theAccess.EnableSsl, .Timeout = 30000,
                                                                                                       .DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network}
                    If Len(theAccess.UserName) > 0 Then theClient.Credentials = New Net.NetworkCredential(theAccess.UserName, theAccess.Password)
                    For Each theMessage As ClassEmailMessage In theMailing.theMessageList
                        Try
                            Using theMail As New Net.Mail.MailMessage With {.From = New Net.Mail.MailAddress(theMessage.theSender),
                                                                           .Subject = theMessage.theSubject, .Body = theMessage.theMessage}
                                theMail.To.Add(theMessage.theReceiver.Replace(";", ","))
                                theClient.Send(theMail)
                            End Using
                            sentCount += 1
                            If traceActivity Or theMailing.logActivity Then LogEventManagement.WriteTheLog("Email- sent to " & theMessage.theReceiver)
                        Catch ex As Exception
                            failedCount += 1
                            ErrorListMgnt.AddError("Email- sending mail failed: " & theMessage.theReceiver & "|" & ex.Message)
                        End Try
                    Next
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("Email- sending mailing failed: " & theAccess.Host & "|" & ex.Message)
                Return False
            End Try
            If theMailing.displayResult AndAlso RecordForm.HasDisplay() Then DialogMgnt.DialogMessage(sentCount & " sent, " & failedCount & " failed.", "Emailing")
            Return sentCount > 0 AndAlso failedCount = 0
        End Function

        ''' <summary>
        ''' One outgoing message.
        ''' </summary>
        Public Class ClassEmailMessage
            ''' <summary>Receiver address.</summary>
            Public Property theReceiver As String
            ''' <summary>Text.</summary>
            Public Property theMessage As String
            ''' <summary>Subject.</summary>
            Public Property theSubject As String
            ''' <summary>Sender address.</summary>
            Public Property theSender As String

            ''' <summary>
            ''' Takes the sender, subject and message of the mailing window.
            ''' </summary>
            Public Sub SetValueFrom(theDialog As DialogEmailing)
                If theDialog Is Nothing Then Return
                theSender = Trim(theDialog.TextFrom.Text)
                theSubject = theDialog.TextSubject.Text
                theMessage = theDialog.TextMessage.Text
            End Sub
        End Class

        ''' <summary>
        ''' Access to an SMTP server.
        ''' </summary>
        Public Class ClassSmtpAccess
            ''' <summary>Server host.</summary>
            Public Property Host As String
            ''' <summary>Server port.</summary>
            Public Property Port As Integer = 25
            ''' <summary>User, empty for none.</summary>
            Public Property UserName As String
            ''' <summary>Password.</summary>
            Public Property Password As String
            ''' <summary>SSL/TLS.</summary>
            Public Property EnableSsl As Boolean

            ''' <summary>
            ''' Takes the server of the mailing window.
            ''' </summary>
            Public Sub SetValueFrom(theDialog As DialogEmailing)
                If theDialog Is Nothing Then Return
                Host = Trim(theDialog.TextSmtpServer.Text)
                Port = CInt(theDialog.NumericSmtpPort.Value)
                UserName = Trim(theDialog.TextSmtpUser.Text)
                Password = theDialog.TextSmtpPassword.Text
                EnableSsl = theDialog.CheckSmtpSsl.Checked
            End Sub
        End Class

        ''' <summary>
        ''' A mailing: an SMTP server and the messages.
        ''' </summary>
        Public Class ClassEmailMngt
            ''' <summary>New empty mailing.</summary>
            ''' <param name="traceActivity">True to log each mail.</param>
            ''' <param name="displayIt">True to show the count of mails sent and failed.</param>
            Public Sub New(traceActivity As Boolean, displayIt As Boolean)
                logActivity = traceActivity
                displayResult = displayIt
                theSmtpAccess = New ClassSmtpAccess
                theMessageList = New List(Of ClassEmailMessage)
            End Sub
            ''' <summary>SMTP server.</summary>
            Public Property theSmtpAccess As ClassSmtpAccess
            ''' <summary>Messages.</summary>
            Public Property theMessageList As List(Of ClassEmailMessage)
            ''' <summary>Log each mail.</summary>
            Friend ReadOnly logActivity As Boolean
            ''' <summary>Show the count of mails sent and failed.</summary>
            Friend ReadOnly displayResult As Boolean
        End Class

    End Module

End Namespace
