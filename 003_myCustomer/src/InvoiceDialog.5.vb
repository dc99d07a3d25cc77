' Event handlers in this part of the invoice dialog compute the total discount and manage two
' address lists, one for the shipper and one for the recipient. A change in either discount box
' reaches GlobalDiscountTotal, which writes the formatted discount into TextDiscountTotalResult.
' That write raises the result box's TextChanged, which calls GlobalOther, and then
' UpdateTotalAmount runs. The shipper and recipient handlers follow the same pattern: show a busy
' status, fill or change the list through shared helpers, then enable buttons from the list's
' items, its Tag and the phone or email found in it. Every handler sends exceptions to
' ErrorListMgnt instead of letting them reach the form.
Imports System.Drawing.Imaging

Imports LibraryGlobal
Imports LibraryTool
Imports LibraryOfficeConverter
Imports LibraryHTTP

Partial Public Class InvoiceDialog

    ''' <summary>
    ''' Returns a discount amount rather than a discounted total; despite their names, discountTotal
    ''' holds the invoice total and currentTotal holds the discount. In percent mode, a total of 200
    ''' and a percent of 15 give 200 * 15 / 100 = 30. In amount mode, the typed amount is used as it
    ''' is. If a box is not numeric, its value stays 0, so the result becomes 0.
    ''' </summary>
    Private Sub GlobalDiscountTotal(sender As System.Object, e As System.EventArgs) Handles TextDiscountTotalAmount.TextChanged, TextDiscountTotalPercent.TextChanged
        Try

            Dim currentTotal As Decimal = 0
            Dim discountTotal As Decimal = 0

            ' The string is converted to Decimal implicitly, so this relies on late conversion
            ' under the current culture; IsNumeric guards the conversion.
            If IsNumeric(TextTotal.Text) Then discountTotal = TextTotal.Text


            ' The checkbox picks the mode: checked means a percentage of TextTotal, unchecked
            ' means a fixed amount.
            If CheckDiscountTotal.Checked Then ' algo+% 

                If IsNumeric(TextDiscountTotalPercent.Text) Then
                    Dim discountadjust As Decimal = TextDiscountTotalPercent.Text
                    currentTotal = discountTotal * discountadjust / 100
                End If

            Else  ' montant algo+$        

                If IsNumeric(TextDiscountTotalAmount.Text) Then
                    currentTotal = TextDiscountTotalAmount.Text
                End If

            End If

            ' A digits argument of -1 uses the regional default for decimal places. Setting this
            ' text raises TextDiscountTotalResult_TextChanged, and so GlobalOther, before
            ' UpdateTotalAmount below.
            TextDiscountTotalResult.Text = FormatCurrency(currentTotal, -1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault)

            UpdateTotalAmount()

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- total discount operation failed." & "|" & ex.Message, True, , True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Switches which discount box can be edited and normalises both boxes so the one that becomes
    ''' active already holds a valid, formatted number.
    ''' </summary>
    Private Sub CheckDiscountTotal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckDiscountTotal.CheckedChanged
        Try

            TextDiscountTotalPercent.Enabled = CheckDiscountTotal.Checked
            TextDiscountTotalAmount.Enabled = Not CheckDiscountTotal.Checked

            ' A non-numeric value is reset to "0" first so that CDec on the next line cannot fail.
            If Not IsNumeric(TextDiscountTotalPercent.Text) Then TextDiscountTotalPercent.Text = "0"
            ' Reformatting can raise TextChanged and so run GlobalDiscountTotal early, but only
            ' when the text actually changes.
            TextDiscountTotalPercent.Text = FormatNumber(CDec(TextDiscountTotalPercent.Text), 2, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault)

            If Not IsNumeric(TextDiscountTotalAmount.Text) Then TextDiscountTotalAmount.Text = "0"
            TextDiscountTotalAmount.Text = FormatCurrency(CDec(TextDiscountTotalAmount.Text), -1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault)

            ' The explicit call recomputes the result for the new mode even when neither text box
            ' changed, since then no TextChanged would have run.
            GlobalDiscountTotal(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- total discount choice operation failed." & "|" & ex.Message, True, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Chains the new discount result into GlobalOther whenever the result box's text changes.
    ''' </summary>
    Private Sub TextDiscountTotalResult_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextDiscountTotalResult.TextChanged
        Try

            GlobalOther(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- changing discount total operation failed." & "|" & ex.Message, True, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the first two columns at least 100 pixels wide and saves the layout under this form's
    ''' Name.
    ''' </summary>
    Private Sub SetShipper_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles SetShipper.ColumnWidthChanged
        Try
            ' While the form is loading, widths are not clamped or saved, so the initial layout
            ' does not overwrite the stored preferences.
            If Not IsLoading Then
                ' Setting the width here raises this event again, but the width is then already
                ' 100, so the second pass changes nothing further.
                If SetShipper.Columns.Item(0).Width < 100 Then SetShipper.Columns.Item(0).Width = 100
                If SetShipper.Columns.Count > 1 AndAlso SetShipper.Columns.Item(1).Width < 100 Then SetShipper.Columns.Item(1).Width = 100
                PreferencesMgnt.SetPreferencesSize(SetShipper, Name)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- recording Shipper address column width operation failed." & "|" & ex.Message, , , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Edit and Delete apply only to a selected row, so both buttons follow whether anything is
    ''' selected.
    ''' </summary>
    Private Sub SetShipper_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles SetShipper.SelectedIndexChanged
        Try

            ButtonShipperDelete.Enabled = False
            ButtonShipperEdit.Enabled = False

            If SetShipper.SelectedItems.Count > 0 Then

                ButtonShipperDelete.Enabled = True
                ButtonShipperEdit.Enabled = True

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- selecting Shipper operation failed." & "|" & ex.Message, True, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shipper list from a company chosen through SelectCompany, which also receives
    ''' PictureLogo; the recipient version passes no picture.
    ''' </summary>
    Private Sub ButtonShipperCompany_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperCompany.Click
        Try

            BusyMgnt.Busy(StatusInfoLabel, LabelShipper.Text & "...")

            ' Without the company store, the button is disabled so it cannot be retried; Exit Sub
            ' still runs the Finally block, which clears the busy status.
            If theCompanies Is Nothing Then
                logIt("Unable to access to Company database.")
                ButtonShipperCompany.Enabled = False
                Exit Sub
            End If

            ' Clear starts from SelectCompany's Boolean result but is forced on below whenever the
            ' list holds items.
            ButtonShipperClear.Enabled = SelectCompany(SetShipper, PictureLogo)

            If SetShipper.Items.Count > 0 Then
                ButtonShipperClear.Enabled = True
                ' Refresh needs the list's Tag, which is present only when the list came from a
                ' stored source; Phone and Email need a non-empty number or address in the list.
                ButtonShipperRefresh.Enabled = IIf(SetShipper.Tag Is Nothing, False, True)
                ButtonShipperPhone.Enabled = IIf(Len(GetPhoneAddress(SetShipper)) > 0, True, False)
                ButtonShipperEmail.Enabled = IIf(Len(GetEmailAddress(SetShipper)) > 0, True, False)
            Else
                ButtonShipperRefresh.Enabled = False
                ButtonShipperPhone.Enabled = False
                ButtonShipperEmail.Enabled = False
            End If

            ' The list was just refilled, so no row is selected and row actions start disabled.
            ButtonShipperDelete.Enabled = False
            ButtonShipperEdit.Enabled = False

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- selected Shipper company operation failed." & "|" & ex.Message, True, , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the company handler, but it reads from the contact store through SelectContact.
    ''' </summary>
    Private Sub ButtonShipperContact_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperContact.Click
        Try

            BusyMgnt.Busy(StatusInfoLabel, LabelShipper.Text & "...")

            ' A missing contact store disables only this button; the company button is left as it
            ' is.
            If theCustomers Is Nothing Then
                logIt("Unable to access to Contact database.")
                ButtonShipperContact.Enabled = False
                Exit Sub
            End If

            ButtonShipperClear.Enabled = SelectContact(SetShipper, PictureLogo)


            If SetShipper.Items.Count > 0 Then
                ButtonShipperClear.Enabled = True
                ButtonShipperRefresh.Enabled = IIf(SetShipper.Tag Is Nothing, False, True)
                ButtonShipperPhone.Enabled = IIf(Len(GetPhoneAddress(SetShipper)) > 0, True, False)
                ButtonShipperEmail.Enabled = IIf(Len(GetEmailAddress(SetShipper)) > 0, True, False)
            Else
                ButtonShipperRefresh.Enabled = False
                ButtonShipperPhone.Enabled = False
                ButtonShipperEmail.Enabled = False
            End If

            ButtonShipperDelete.Enabled = False
            ButtonShipperEdit.Enabled = False

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- selecting shipper contact operation failed." & "|" & ex.Message, True, , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the shipper list and logo through RefreshAddress, whose result decides whether
    ''' Refresh stays enabled. Phone and Email are then re-evaluated, since the refreshed data may
    ''' have added or dropped them.
    ''' </summary>
    Private Sub ButtonShipperRefresh_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperRefresh.Click
        Try

            BusyMgnt.Busy(StatusInfoLabel, LabelShipper.Text & "...")
            ButtonShipperRefresh.Enabled = RefreshAddress(SetShipper, PictureLogo)
            ButtonShipperPhone.Enabled = IIf(Len(GetPhoneAddress(SetShipper)) > 0, True, False)
            ButtonShipperEmail.Enabled = IIf(Len(GetEmailAddress(SetShipper)) > 0, True, False)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- refreshing Shipper content operation failed." & "|" & ex.Message, , , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub


    ''' <summary>
    ''' Dials the shipper's phone number through AppMgnt.CallThisNumber.
    ''' </summary>
    Private Sub ButtonShipperPhone_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperPhone.Click
        Try

            ' A missing or empty Tag disables the button, though execution still continues to the
            ' call below.
            If SetShipper.Tag Is Nothing Then ButtonShipperPhone.Enabled = False
            If SetShipper.Tag IsNot Nothing AndAlso Len(SetShipper.Tag.ToString) <= 0 Then ButtonShipperPhone.Enabled = False

            BusyMgnt.Busy(StatusInfoLabel, LabelShipper.Text & "...")
            ' The button's final state comes from CallThisNumber's Boolean result, with
            ' GetPhoneAddress supplying the number from the list.
            ButtonShipperPhone.Enabled = AppMgnt.CallThisNumber(GetPhoneAddress(SetShipper))

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Calling Shipper operation failed." & "|" & ex.Message, , , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the shipper's email address in the system's default mail handler.
    ''' </summary>
    Private Sub ButtonShipperEmail_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperEmail.Click
        Try

            If SetShipper.Tag Is Nothing Then ButtonShipperEmail.Enabled = False
            If SetShipper.Tag IsNot Nothing AndAlso Len(SetShipper.Tag.ToString) <= 0 Then ButtonShipperEmail.Enabled = False

            BusyMgnt.Busy(StatusInfoLabel, LabelShipper.Text & "...")

            Dim theEmail As String = GetEmailAddress(SetShipper)

            ' An empty address means the list holds no email, so the button is disabled rather
            ' than opening a blank mailto link.
            If Len(theEmail) > 0 Then
                ' Prefixing "mailto:" makes the shell route the address to the default mail
                ' client, for example mailto:name@host.
                AppMgnt.OpenWithDefaultHandler("mailto:" & theEmail)
            Else
                ButtonShipperEmail.Enabled = False
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- using email Shipper operation failed." & "|" & ex.Message, , , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub


    ''' <summary>
    ''' Lets the user rename the selected row's main text; the second column's text is passed to the
    ''' dialog with it.
    ''' </summary>
    Private Sub ButtonShipperEdit_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperEdit.Click
        Try

            If SetShipper.SelectedItems.Count > 0 Then

                Dim msgstr As String = SetShipper.SelectedItems(0).Text

                ' msgstr is read back after the call, so the edited text reaches the row only
                ' through that variable and only when DialogTextResult returns True. SubItems(1)
                ' requires the row to have a second column.
                If DialogMgnt.DialogTextResult(msgstr, SetShipper.SelectedItems(0).SubItems(1).Text) Then
                    SetShipper.SelectedItems(0).Text = msgstr
                End If

            Else
                ' The button can be clicked with nothing selected, for example after a clear, so
                ' it disables itself in that case.
                ButtonShipperEdit.Enabled = False
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- editing Shipper selection operation failed." & "|" & ex.Message, True, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first selected row after a yes/no confirmation.
    ''' </summary>
    Private Sub ButtonShipperDelete_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperDelete.Click
        Try

            If SetShipper.SelectedItems.Count > 0 Then

                ' The prompt is language message 17, followed by a blank line and the row's text
                ' indented by a tab.
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(17, , False) & vbCrLf & vbCrLf & vbTab & SetShipper.SelectedItems(0).Text) Then
                    ' Only SelectedItems(0) is removed, so with several rows selected just the
                    ' first one goes.
                    SetShipper.Items.Remove(SetShipper.SelectedItems(0))
                    ButtonShipperDelete.Enabled = False
                    ButtonShipperEdit.Enabled = False
                End If

            Else
                ButtonShipperDelete.Enabled = False
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- deleting Shipper selection operation failed." & "|" & ex.Message, True, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current shipper list and logo as preferences under the key "Shipper" for this
    ''' form's Name.
    ''' </summary>
    Private Sub ButtonShipperSetDefault_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperSetDefault.Click
        Try

            BusyMgnt.Busy(StatusInfoLabel, "Preferences...")
            PreferencesMgnt.SetPreferences(Name, "Shipper", SetShipper)
            PreferencesMgnt.SetPreferences(Name, PictureLogo, "Shipper")
            ' On success the status shows "Ok!". The Catch branch calls NotBusy itself because
            ' there is no Finally block here.
            BusyMgnt.NotBusy(StatusInfoLabel, "Ok!", , False)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- setting default Shipper selection operation failed." & "|" & ex.Message, True, , True, True)
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the shipper list after the user confirms language message 9.
    ''' </summary>
    Private Sub ButtonShipperClear_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShipperClear.Click
        Try

            If Not SetShipper.Items Is Nothing Then
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(9)) Then

                    ' Items, groups and columns are all cleared so that the next fill rebuilds the
                    ' whole layout.
                    SetShipper.Items.Clear()
                    SetShipper.Groups.Clear()
                    SetShipper.Columns.Clear()
                    ' A Nothing Tag marks the list as having no source, which later turns off
                    ' Refresh, Phone and Email in the handlers above.
                    SetShipper.Tag = Nothing

                    ButtonShipperClear.Enabled = False
                    ButtonShipperDelete.Enabled = False
                    ButtonShipperEdit.Enabled = False

                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- clearing Shipper selection operation failed." & "|" & ex.Message, True, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same minimum-width rule and preference saving as the shipper list, applied to the recipient
    ''' list.
    ''' </summary>
    Private Sub SetRecipient_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles SetRecipient.ColumnWidthChanged
        Try
            If Not IsLoading Then
                If SetRecipient.Columns.Item(0).Width < 100 Then SetRecipient.Columns.Item(0).Width = 100
                If SetRecipient.Columns.Count > 1 AndAlso SetRecipient.Columns.Item(1).Width < 100 Then SetRecipient.Columns.Item(1).Width = 100
                PreferencesMgnt.SetPreferencesSize(SetRecipient, Name)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- recording Recipient address column width operation failed." & "|" & ex.Message, , , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Edit and Delete for the recipient list follow the current selection, as they do for the
    ''' shipper list.
    ''' </summary>
    Private Sub SetRecipient_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles SetRecipient.SelectedIndexChanged
        Try

            ButtonRecipientDelete.Enabled = False
            ButtonRecipientEdit.Enabled = False

            If SetRecipient.SelectedItems.Count > 0 Then

                ButtonRecipientDelete.Enabled = True
                ButtonRecipientEdit.Enabled = True

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- selecting Recipient operation failed." & "|" & ex.Message, True, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Recipient counterpart of the shipper company handler; no picture box is passed, so the logo
    ''' is not changed here.
    ''' </summary>
    Private Sub ButtonRecipientCompany_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRecipientCompany.Click
        Try

            BusyMgnt.Busy(StatusInfoLabel, LabelRecipient.Text & "...")

            ' Without the company store, the button is disabled; the Finally block still clears
            ' the busy status after Exit Sub.
            If theCompanies Is Nothing Then
                logIt("Unable to access to Company database.")
                ButtonRecipientCompany.Enabled = False
                Exit Sub
            End If

            ButtonRecipientClear.Enabled = SelectCompany(SetRecipient)

            ' Clear, Refresh, Phone and Email are derived from the refilled list in the same way
            ' as for the shipper.
            If SetRecipient.Items.Count > 0 Then
                ButtonRecipientClear.Enabled = True
                ButtonRecipientRefresh.Enabled = IIf(SetRecipient.Tag Is Nothing, False, True)
                ButtonRecipientPhone.Enabled = IIf(Len(GetPhoneAddress(SetRecipient)) > 0, True, False)
                ButtonRecipientEmail.Enabled = IIf(Len(GetEmailAddress(SetRecipient)) > 0, True, False)
            Else
                ButtonRecipientRefresh.Enabled = False
                ButtonRecipientPhone.Enabled = False
                ButtonRecipientEmail.Enabled = False
            End If

            ' A refill leaves no row selected, so row-level buttons start disabled.
            ButtonRecipientDelete.Enabled = False
            ButtonRecipientEdit.Enabled = False

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- selected recipient company operation failed." & "|" & ex.Message, True, , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the recipient list from a chosen contact through SelectContact.
    ''' </summary>
    Private Sub ButtonRecipientContact_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRecipientContact.Click
        Try

            BusyMgnt.Busy(StatusInfoLabel, LabelRecipient.Text & "...")

            ' A missing contact store disables only this button and stops before SelectContact
            ' runs.
            If theCustomers Is Nothing Then
                logIt("Unable to access to Contact database.")
                ButtonRecipientContact.Enabled = False
                Exit Sub
            End If

            ButtonRecipientClear.Enabled = SelectContact(SetRecipient)

            ' With no items, every button that needs list data is disabled.
            If SetRecipient.Items.Count > 0 Then
                ButtonRecipientClear.Enabled = True
                ButtonRecipientRefresh.Enabled = IIf(SetRecipient.Tag Is Nothing, False, True)
                ButtonRecipientPhone.Enabled = IIf(Len(GetPhoneAddress(SetRecipient)) > 0, True, False)
                ButtonRecipientEmail.Enabled = IIf(Len(GetEmailAddress(SetRecipient)) > 0, True, False)
            Else
                ButtonRecipientRefresh.Enabled = False
                ButtonRecipientPhone.Enabled = False
                ButtonRecipientEmail.Enabled = False
            End If

            ButtonRecipientDelete.Enabled = False
            ButtonRecipientEdit.Enabled = False

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- selecting recipient contact operation failed." & "|" & ex.Message, True, , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the recipient list through RefreshAddress; only the Refresh button's state is
    ''' updated from the result.
    ''' </summary>
    Private Sub ButtonRecipientRefresh_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRecipientRefresh.Click
        Try

            BusyMgnt.Busy(StatusInfoLabel, LabelRecipient.Text & "...")
            ButtonRecipientRefresh.Enabled = RefreshAddress(SetRecipient)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- refreshing Recipient content operation failed." & "|" & ex.Message, , , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub


    ''' <summary>
    ''' Dials the recipient's phone number through AppMgnt.CallThisNumber, as the shipper version
    ''' does.
    ''' </summary>
    Private Sub ButtonRecipientPhone_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRecipientPhone.Click
        Try

            If SetRecipient.Tag Is Nothing Then ButtonRecipientPhone.Enabled = False
            If SetRecipient.Tag IsNot Nothing AndAlso Len(SetRecipient.Tag.ToString) <= 0 Then ButtonRecipientPhone.Enabled = False

            BusyMgnt.Busy(StatusInfoLabel, LabelRecipient.Text & "...")
            ' The Boolean returned by CallThisNumber sets the button's final enabled state.
            ButtonRecipientPhone.Enabled = AppMgnt.CallThisNumber(GetPhoneAddress(SetRecipient))

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Calling Recipient operation failed." & "|" & ex.Message, , , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub


    ''' <summary>
    ''' Opens a mailto link for the recipient's email address, or disables the button when the list
    ''' has none.
    ''' </summary>
    Private Sub ButtonRecipientEmail_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRecipientEmail.Click
        Try

            If SetRecipient.Tag Is Nothing Then ButtonRecipientEmail.Enabled = False
            If SetRecipient.Tag IsNot Nothing AndAlso Len(SetRecipient.Tag.ToString) <= 0 Then ButtonRecipientEmail.Enabled = False

            BusyMgnt.Busy(StatusInfoLabel, LabelRecipient.Text & "...")

            Dim theEmail As String = GetEmailAddress(SetRecipient)

            If Len(theEmail) > 0 Then
                ' The default mail handler receives the address prefixed with "mailto:".
                AppMgnt.OpenWithDefaultHandler("mailto:" & theEmail)
            Else
                ButtonRecipientEmail.Enabled = False
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- using email Recipient operation failed." & "|" & ex.Message, , , True, True)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub


    ''' <summary>
    ''' Renames the selected recipient row through DialogTextResult, with the row's second column
    ''' passed alongside.
    ''' </summary>
    Private Sub ButtonRecipientEdit_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRecipientEdit.Click
        Try
            If SetRecipient.SelectedItems.Count > 0 Then

                Dim msgstr As String = SetRecipient.SelectedItems(0).Text

                ' The row text changes only on a True result, using the value DialogTextResult
                ' leaves in msgstr.
                If DialogMgnt.DialogTextResult(msgstr, SetRecipient.SelectedItems(0).SubItems(1).Text) Then
                    SetRecipient.SelectedItems(0).Text = msgstr
                End If
            Else
                ' Nothing is selected, so the button disables itself until
                ' SetRecipient_SelectedIndexChanged enables it again.
                ButtonRecipientEdit.Enabled = False
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- editing Recipient selection operation failed." & "|" & ex.Message, True, , True, True)
        End Try
    End Sub

End Class
