' Event handlers for the invoice dialog's extra charges (insurance, delivery cost with optional
' delivery tax, other cost, and deposit), plus its logo, private notes and error-list controls. A
' check box picks each charge's mode: percent of the value in TextTotal, or a fixed amount. Each
' check box handler enables the matching input and then calls GlobalOther. GlobalOther also runs
' on any change to the charge text boxes; it rewrites all four charge totals in one pass and then
' calls UpdateTotalAmount. Exceptions are caught in each handler and passed to
' ErrorListMgnt.AddError rather than rethrown.
Imports LibraryGlobal

Partial Public Class InvoiceDialog
    Inherits System.Windows.Forms.Form


#Region "vars"


#End Region


#Region "controls"

    ''' <summary>
    ''' Recomputes every charge total from scratch on each call, so a change to one box also
    ''' refreshes the others. Each charge uses its percent box when its check box is set and its
    ''' amount box otherwise. A non-numeric input is overwritten with "0". That write raises
    ''' TextChanged for a handled box, so GlobalOther runs once more with the reset value.
    ''' </summary>
    Private Sub GlobalOther(sender As Object, e As EventArgs) _
        Handles TextInsuranceAmount.TextChanged,
                TextInsurancePercent.TextChanged,
                TextDelivryCostAmount.TextChanged,
                TextDelivryCostPercent.TextChanged,
                TextOtherCostAmount.TextChanged,
                TextOtherCostPercent.TextChanged,
                TextDepositAmount.TextChanged,
                TextDepositPercent.TextChanged,
                TextDelivryTaxPercent.TextChanged

        Try

            'Caculate total currency value
            '-----------------------------
            Dim theAmount As Decimal = 0
            ' Stays 0 when TextTotal is not numeric, so every percent-based charge then comes out
            ' as 0 while fixed amounts still apply.
            Dim theTotalAmount As Decimal = 0

            If IsNumeric(Me.TextTotal.Text) Then _
                theTotalAmount = CDec(Me.TextTotal.Text)

            ' insurance discount
            If Me.CheckInsurance.Checked Then
                If IsNumeric(Me.TextInsurancePercent.Text) Then
                    Dim theRate As Decimal = CDec(Me.TextInsurancePercent.Text)
                    ' Percent mode example: total 200 and rate 5 give 200 * 5 / 100 = 10.
                    theAmount = theTotalAmount * theRate / 100
                Else
                    Me.TextInsurancePercent.Text = "0"
                End If
            Else
                ' amount of insurance completion value
                If IsNumeric(Me.TextInsuranceAmount.Text) Then
                    theAmount = CDec(TextInsuranceAmount.Text)
                Else
                    Me.TextInsuranceAmount.Text = "0"
                End If
            End If
            ' The insurance total is always written, whichever mode is active, and is 0 when the
            ' active input was not numeric.
            Me.TextInsuranceTotal.Text = FormatCurrency(theAmount)

            ' delivry cost discount
            theAmount = 0
            ' theAmount is cleared before each charge so a value left from the previous charge is
            ' never carried over when the input is invalid.
            If Me.CheckDelivryCost.Checked Then
                If IsNumeric(Me.TextDelivryCostPercent.Text) Then
                    Dim theRate As Decimal = CDec(Me.TextDelivryCostPercent.Text)
                    theAmount = theTotalAmount * theRate / 100
                Else
                    Me.TextDelivryCostPercent.Text = "0"
                End If
            Else
                ' amount of delivry completion value
                If IsNumeric(Me.TextDelivryCostAmount.Text) Then
                    theAmount = CDec(TextDelivryCostAmount.Text)
                Else
                    Me.TextDelivryCostAmount.Text = "0"
                End If
            End If
            ' delivry tax
            If Me.CheckDelivryTax.Checked Then
                ' The delivery tax is a percent of the delivery cost just computed, not of the
                ' invoice total. Example: cost 50 and tax 20 show 10 as the tax and 60 as the
                ' delivery total. A non-numeric tax percent is left as typed, unlike the other
                ' inputs, and only the tax display is set to "0".
                If IsNumeric(Me.TextDelivryTaxPercent.Text) Then
                    Dim theRate As Decimal = CDec(Me.TextDelivryTaxPercent.Text)
                    Me.TextDelivryAmountTax.Text = FormatCurrency(theAmount * theRate / 100)
                    theAmount = theAmount + theAmount * theRate / 100
                Else
                    Me.TextDelivryAmountTax.Text = "0"
                End If
            Else
                Me.TextDelivryAmountTax.Text = "0"
            End If
            ' The delivery total includes the tax when the tax box is checked, and is the bare
            ' cost otherwise.
            Me.TextDelivryCostTotal.Text = FormatCurrency(theAmount)

            ' other cost discount
            theAmount = 0
            If Me.CheckOtherCost.Checked Then
                If IsNumeric(Me.TextOtherCostPercent.Text) Then
                    Dim theRate As Decimal = CDec(Me.TextOtherCostPercent.Text)
                    theAmount = theTotalAmount * theRate / 100
                Else
                    Me.TextOtherCostPercent.Text = "0"
                End If
            Else
                ' amount of other completion value
                If IsNumeric(Me.TextOtherCostAmount.Text) Then
                    theAmount = CDec(TextOtherCostAmount.Text)
                Else
                    Me.TextOtherCostAmount.Text = "0"
                End If
            End If
            ' Other cost uses the same percent-or-amount rule as insurance, with no tax step.
            Me.TextOtherCostTotal.Text = FormatCurrency(theAmount)

            ' deposit amount
            theAmount = 0
            If Me.CheckDeposit.Checked Then
                If IsNumeric(Me.TextDepositPercent.Text) Then
                    Dim theRate As Decimal = CDec(Me.TextDepositPercent.Text)
                    theAmount = theTotalAmount * theRate / 100
                Else
                    Me.TextDepositPercent.Text = "0"
                End If
            Else
                ' amount of deposit completion value
                If IsNumeric(Me.TextDepositAmount.Text) Then
                    theAmount = CDec(TextDepositAmount.Text)
                Else
                    Me.TextDepositAmount.Text = "0"
                End If
            End If
            ' The deposit follows the same rule; its percent is also taken from the same total.
            Me.TextDepositTotal.Text = FormatCurrency(theAmount)

            ' UpdateTotalAmount is called only after all four total boxes have been rewritten in
            ' this pass.
            theAmount = 0

            ' update
            UpdateTotalAmount()

        Catch ex As Exception
            ' Any failure stops the pass, so totals written before the error stay and
            ' UpdateTotalAmount is not called.
            ErrorListMgnt.AddError("InvoiceDlg- setting discount operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The two inputs are exclusive: percent is editable when checked, amount when not.
    ''' Recalculating right away makes the displayed total follow the new mode without waiting for a
    ''' text edit.
    ''' </summary>
    Private Sub CheckInsurance_CheckedChanged(sender As Object, e As EventArgs) _
        Handles CheckInsurance.CheckedChanged
        Try
            Me.TextInsurancePercent.Enabled = CheckInsurance.Checked
            Me.TextInsuranceAmount.Enabled = Not CheckInsurance.Checked
            Me.GlobalOther(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Insurance checking operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same toggle-and-recalculate pattern as the insurance check box, for the delivery cost
    ''' inputs.
    ''' </summary>
    Private Sub CheckDelivryCost_CheckedChanged(sender As Object, e As EventArgs) _
        Handles CheckDelivryCost.CheckedChanged
        Try
            Me.TextDelivryCostPercent.Enabled = CheckDelivryCost.Checked
            Me.TextDelivryCostAmount.Enabled = Not CheckDelivryCost.Checked
            Me.GlobalOther(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Delivry cost checking operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The delivery tax has no fixed-amount alternative, so the label box and the percent box are
    ''' enabled and disabled together.
    ''' </summary>
    Private Sub CheckDelivryTax_CheckedChanged(sender As Object, e As EventArgs) _
        Handles CheckDelivryTax.CheckedChanged

        Try
            Me.TextDelivryTaxLabel.Enabled = CheckDelivryTax.Checked
            Me.TextDelivryTaxPercent.Enabled = CheckDelivryTax.Checked
            Me.GlobalOther(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Delivry cost checking operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same toggle-and-recalculate pattern for the other-cost inputs.
    ''' </summary>
    Private Sub CheckOtherCost_CheckedChanged(sender As Object, e As EventArgs) _
        Handles CheckOtherCost.CheckedChanged
        Try
            Me.TextOtherCostPercent.Enabled = CheckOtherCost.Checked
            Me.TextOtherCostAmount.Enabled = Not CheckOtherCost.Checked
            Me.GlobalOther(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Other cost checking operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same toggle-and-recalculate pattern for the deposit inputs.
    ''' </summary>
    Private Sub CheckDeposit_CheckedChanged(sender As Object, e As EventArgs) _
        Handles CheckDeposit.CheckedChanged

        Try
            Me.TextDepositPercent.Enabled = CheckDeposit.Checked
            Me.TextDepositAmount.Enabled = Not CheckDeposit.Checked
            Me.GlobalOther(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- checking Deposit operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the current charge and special-tax settings as preferences, each keyed by the
    ''' control's Name together with this form's Name. Numeric boxes are written only when IsNumeric
    ''' accepts them, so an invalid entry is skipped rather than stored. Label texts and check
    ''' states are always written. The status label is set busy at the start and released both on
    ''' success and in the error path.
    ''' </summary>
    Private Sub ButtonTaxSetDefault_Click(sender As Object, e As EventArgs) _
        Handles ButtonTaxSetDefault.Click
        Try
            'Status
            '------
            BusyMgnt.Busy(Me.StatusInfoLabel, "Preferences...", False, Nothing)

            'Preferences save 
            '-----------------
            ' tax
            PreferencesMgnt.SetPreferences(TextSpecialTaxLabel1.Name, TextSpecialTaxLabel1.Text, Me.Name)
            ' Round-tripping through CDec stores the parsed decimal's ToString form instead of the
            ' raw text, so the stored value is the number as parsed.
            If IsNumeric(Me.TextSpecialTax1.Text) Then _
                PreferencesMgnt.SetPreferences(TextSpecialTax1.Name, CDec(TextSpecialTax1.Text).ToString, Me.Name)
            PreferencesMgnt.SetPreferences(CheckSpecialTax1.Name, CheckSpecialTax1.Checked, Me.Name)
            ' tax
            PreferencesMgnt.SetPreferences(TextSpecialTaxLabel2.Name, TextSpecialTaxLabel2.Text, Me.Name)
            If IsNumeric(Me.TextSpecialTax2.Text) Then _
                PreferencesMgnt.SetPreferences(TextSpecialTax2.Name, CDec(TextSpecialTax2.Text).ToString, Me.Name)
            PreferencesMgnt.SetPreferences(CheckSpecialTax2.Name, CheckSpecialTax2.Checked, Me.Name)
            ' tax
            PreferencesMgnt.SetPreferences(TextSpecialTaxLabel3.Name, TextSpecialTaxLabel3.Text, Me.Name)
            If IsNumeric(Me.TextSpecialTax3.Text) Then _
                PreferencesMgnt.SetPreferences(TextSpecialTax3.Name, CDec(TextSpecialTax3.Text).ToString, Me.Name)
            PreferencesMgnt.SetPreferences(CheckSpecialTax3.Name, CheckSpecialTax3.Checked, Me.Name)
            ' This flag has no matching numeric box, so only its check state is saved.
            PreferencesMgnt.SetPreferences(CheckSpecialTaxOver.Name, CheckSpecialTaxOver.Checked, Me.Name)
            ' insurance
            If IsNumeric(Me.TextInsurancePercent.Text) Then _
                PreferencesMgnt.SetPreferences(TextInsurancePercent.Name, CDec(TextInsurancePercent.Text).ToString, Me.Name)
            PreferencesMgnt.SetPreferences(CheckInsurance.Name, CheckInsurance.Checked, Me.Name)
            If IsNumeric(Me.TextInsuranceAmount.Text) Then _
                PreferencesMgnt.SetPreferences(TextInsuranceAmount.Name, CDec(TextInsuranceAmount.Text).ToString, Me.Name)
            ' delivry cost
            If IsNumeric(Me.TextDelivryCostPercent.Text) Then _
                PreferencesMgnt.SetPreferences(TextDelivryCostPercent.Name, CDec(TextDelivryCostPercent.Text).ToString, Me.Name)
            PreferencesMgnt.SetPreferences(CheckDelivryCost.Name, CheckDelivryCost.Checked, Me.Name)
            If IsNumeric(Me.TextDelivryCostAmount.Text) Then _
                PreferencesMgnt.SetPreferences(TextDelivryCostAmount.Name, CDec(TextDelivryCostAmount.Text).ToString, Me.Name)
            ' The delivery tax label text is saved alongside its percent and check box, so all
            ' three are stored together.
            PreferencesMgnt.SetPreferences(TextDelivryTaxLabel.Name, TextDelivryTaxLabel.Text, Me.Name)
            If IsNumeric(Me.TextDelivryTaxPercent.Text) Then _
                PreferencesMgnt.SetPreferences(TextDelivryTaxPercent.Name, CDec(TextDelivryTaxPercent.Text).ToString, Me.Name)
            PreferencesMgnt.SetPreferences(CheckDelivryTax.Name, CheckDelivryTax.Checked, Me.Name)
            ' other cost
            PreferencesMgnt.SetPreferences(TextOtherCost.Name, TextOtherCost.Text, Me.Name)
            If IsNumeric(Me.TextOtherCostPercent.Text) Then _
                PreferencesMgnt.SetPreferences(TextOtherCostPercent.Name, CDec(TextOtherCostPercent.Text).ToString, Me.Name)
            PreferencesMgnt.SetPreferences(CheckOtherCost.Name, CheckOtherCost.Checked, Me.Name)
            If IsNumeric(Me.TextOtherCostAmount.Text) Then _
                PreferencesMgnt.SetPreferences(TextOtherCostAmount.Name, CDec(TextOtherCostAmount.Text).ToString, Me.Name)
            ' deposit
            PreferencesMgnt.SetPreferences(TextDeposit.Name, TextDeposit.Text, Me.Name)
            If IsNumeric(Me.TextDepositPercent.Text) Then _
                PreferencesMgnt.SetPreferences(TextDepositPercent.Name, CDec(TextDepositPercent.Text).ToString, Me.Name)
            PreferencesMgnt.SetPreferences(CheckDeposit.Name, CheckDeposit.Checked, Me.Name)
            If IsNumeric(Me.TextDepositAmount.Text) Then _
                PreferencesMgnt.SetPreferences(TextDepositAmount.Name, CDec(TextDepositAmount.Text).ToString, Me.Name)

            'Status
            '------
            BusyMgnt.NotBusy(Me.StatusInfoLabel, "Ok!", False, False)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- setting current choices as default values operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
            ' Releases the busy state even when a save fails partway; settings written before the
            ' failure remain stored.
            BusyMgnt.NotBusy(Me.StatusInfoLabel)
        End Try
    End Sub
    Private Sub ToolBarPrivateFile_Click(sender As Object, e As EventArgs) Handles ToolBarPrivateFile.Click
        Try
            ' The file's notes go into the private notes box through DialogMgnt.
            DialogMgnt.InsertNotesFromFile(TextPrivateNotes)

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- setting private notes operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the logo menu item and a double-click on the picture box. The logo is loaded
    ''' straight into PictureLogo. An image wider or taller than 300 pixels is kept, but a message
    ''' shows its size, for example 400x200. A failed load is only logged.
    ''' </summary>
    Private Sub LoadLogoFromFile()
        Dim myPicture As GraphicsMgnt.ThumbnailOfFile = Nothing
        Try
            ' load file
            myPicture = New GraphicsMgnt.ThumbnailOfFile(Nothing, logActivity)
            If myPicture Is Nothing Then Exit Sub
            If myPicture.LoadLogoFromFile(Me.PictureLogo, "Photo") Then
                ' control width and height
                If Me.PictureLogo.Image.Width > 300 _
                    Or Me.PictureLogo.Image.Height > 300 _
                    Then
                    DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(56, Nothing) & " " & PictureLogo.Image.Width & "x" & PictureLogo.Image.Height, Nothing)
                End If
            Else
                ' log
                logIt("Unable to load image from file.", False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- adding image operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        Finally
            ' The thumbnail helper's reference is dropped whether or not the load succeeded.
            myPicture = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same load path as the double-click on the logo.
    ''' </summary>
    Private Sub MenuLogoLoad_Click(sender As Object, e As EventArgs) Handles MenuLogoLoad.Click
        Try
            ' select file
            LoadLogoFromFile()

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- loading logo from click operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The logo is removed only after the user confirms. The request is logged even when the user
    ''' declines.
    ''' </summary>
    Private Sub MenuLogoClear_Click(sender As Object, e As EventArgs) Handles MenuLogoClear.Click
        Try
            ' log
            logIt("Ask to clear current logo.", False)
            ' ask for clearing
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.GetMessage(69, Nothing), Nothing) Then
                ' ImageLocation, Image and Tag are cleared together so that none of the three
                ' still refers to the old logo.
                Me.PictureLogo.ImageLocation = Nothing
                Me.PictureLogo.Image = Nothing
                Me.PictureLogo.Tag = Nothing
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- clearing logo operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking the picture opens the same load path as the menu item.
    ''' </summary>
    Private Sub PictureLogo_DoubleClick(sender As Object, e As EventArgs) Handles PictureLogo.DoubleClick
        Try
            LoadLogoFromFile()

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- loading logo operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    Private Sub PictureLogo_Click(sender As Object, e As EventArgs) Handles PictureLogo.Click

    End Sub
    ''' <summary>
    ''' Shows the error list, then enables the button according to stateErrorList so it reflects
    ''' whatever the list holds after display. Nothing happens when no error list exists.
    ''' </summary>
    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click
        Try
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ErrorListMgnt.theErrorList.Display()

                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If
        Catch ex As Exception
            ' Errors from this button are logged with a different first flag from the other
            ' handlers.
            ErrorListMgnt.AddError("InvoiceDlg- displaying status Error operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region


End Class
