' Builds a vCard from the contact dialog's controls and writes it to a file the user picks, and
' validates the dialog before closing it with OK or Cancel. It also switches the customer tabs
' through a row of buttons and reloads the invoice grid when the invoice type changes. The export
' reads names, categories, the shared addressList dictionary and the email, phone, custom and link
' grids, and maps localized labels to vCard enum values. OK goes through CheckBeforeValidate,
' which commits pending grid edits and may ask about an address with no type. Busy is set before
' each long step, and NotBusy is called in a Finally block or on the failure path.
Imports LibraryGlobal
Imports LibraryTool
Imports System.Data
Imports Thought.vCards
Imports System.Linq
Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Export builds one vCard in memory from the current control values and writes it only at the
    ''' end, so any exception on the way reaches the Catch and no Write call is made.
    ''' </summary>
    Private Sub ButtonExportVCard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonExportVCard.Click
        Try
            Dim theFileName As String
            ' The suggested file name is title, first name and last name joined by spaces and
            ' trimmed; with an empty title, "Ann" and "Lee" give " Ann Lee", which trims to "Ann
            ' Lee.vcf".
            theFileName = DialogMgnt.DialogFileSave(LanguageMgnt.GetMessage(67), ".vcf", Trim(ComboTitle.Text & " " & TextFirstname.Text & " " & TextLastname.Text) & ".vcf")
            ' A zero-length name from the save dialog skips the whole export; the Finally block
            ' still calls NotBusy.
            If Len(theFileName) > 0 Then
                BusyMgnt.Busy()
                Dim theCard As vCard = New vCard()
                If theCard IsNot Nothing Then
                    ' The revision date is parsed from the label text with CDate, so text that is
                    ' not a date throws and aborts the export through the Catch.
                    theCard.RevisionDate = CDate(LabelDateChange.Text)
                    If CheckPersonal.Checked = True Then
                        theCard.AccessClassification = vCardAccessClassification.Private
                    End If
                    ' Every item in the category combo is exported, not only the selected one;
                    ' empty strings and duplicates are skipped.
                    For i As Integer = 0 To ComboCategory.Items.Count - 1
                        Dim theCategory As String = ComboCategory.Items.Item(i).ToString
                        If Len(theCategory) > 0 Then
                            If theCard.Categories.Contains(theCategory) = False Then
                                theCard.Categories.Add(theCategory)
                            End If
                        End If
                    Next
                    theCard.NamePrefix = ComboTitle.Text
                    theCard.NameSuffix = ComboSuffixe.Text
                    theCard.GivenName = TextFirstname.Text
                    theCard.FamilyName = TextLastname.Text
                    theCard.AdditionalNames = TextSecondName.Text

                    ' Gender comes from the image shown on the gender label: index 1 is female, 2
                    ' is male, and any other index, including no image, is unknown.
                    Select Case LabelGenderType.ImageIndex
                        Case 1
                            theCard.Gender = vCardGender.Female
                        Case 2
                            theCard.Gender = vCardGender.Male
                        Case Else
                            theCard.Gender = vCardGender.Unknown
                    End Select
                    ' The text of TextSurname is exported as a nickname, not as the family name.
                    If Len(TextSurname.Text) > 0 Then
                        theCard.Nicknames.Add(TextSurname.Text)
                    End If

                    ' Address types are taken in the order of the type list, and only types that
                    ' have an entry in addressList produce a delivery address.
                    For i = 0 To ToolAddressListType.Items.Count - 1
                        Dim theAdressType As String = ToolAddressListType.Items.Item(i).ToString
                        If addressList.ContainsKey(theAdressType) = True Then
                            Dim theAdress As vCardDeliveryAddress = New vCardDeliveryAddress()
                            If theAdress IsNot Nothing Then
                                ' The type is compared in upper case against the localized
                                ' "Street" labels 6 to 10, so matching does not depend on case.
                                ' The first matching Case wins, and a type matching none of them
                                ' is exported as Default.
                                Select Case theAdressType.ToUpper
                                    Case LanguageMgnt.GetClassLabel("Street", 6).ToUpper
                                        theAdress.AddressType = vCardDeliveryAddressTypes.Postal
                                    Case LanguageMgnt.GetClassLabel("Street", 7).ToUpper
                                        theAdress.AddressType = vCardDeliveryAddressTypes.Home
                                    Case LanguageMgnt.GetClassLabel("Street", 10).ToUpper
                                        theAdress.AddressType = vCardDeliveryAddressTypes.International
                                    Case LanguageMgnt.GetClassLabel("Street", 9).ToUpper
                                        theAdress.AddressType = vCardDeliveryAddressTypes.Parcel
                                    Case LanguageMgnt.GetClassLabel("Street", 8).ToUpper
                                        theAdress.AddressType = vCardDeliveryAddressTypes.Work
                                    Case Else
                                        theAdress.AddressType = vCardDeliveryAddressTypes.Default
                                End Select
                                theAdress.Street = addressList.Item(theAdressType).Street
                                theAdress.PostalCode = addressList.Item(theAdressType).Zipcode
                                theAdress.City = addressList.Item(theAdressType).City
                                theAdress.Region = addressList.Item(theAdressType).State
                                theAdress.Country = addressList.Item(theAdressType).Country
                                theCard.DeliveryAddresses.Add(theAdress)
                            End If
                        End If
                    Next
                    If Len(TextNotes.Text) > 0 Then
                        theCard.Notes.Add(TextNotes.Text)
                    End If
                    ' PictureLogo.Tag is expected to hold the picture as Base64 text; both Tag and
                    ' Image must be set. Text that is not valid Base64 makes FromBase64String
                    ' throw, which aborts the export.
                    If (PictureLogo.Tag IsNot Nothing) And (PictureLogo.Image IsNot Nothing) Then
                        theCard.Photos.Add(New vCardPhoto(Convert.FromBase64String(PictureLogo.Tag.ToString)))
                    End If
                    ' Each email row with a non-empty address in column 0 becomes one vCard email.
                    ' Column 1 must then hold a value, because its ToString is called directly.
                    For Each theRow As DataGridViewRow In DataGridEmail.Rows
                        If theRow.Cells(0).Value IsNot Nothing Then
                            If Len(theRow.Cells(0).Value.ToString) > 0 Then
                                Dim theEmail As vCardEmailAddress = New vCardEmailAddress()
                                If theEmail IsNot Nothing Then
                                    theEmail.Address = theRow.Cells(0).Value.ToString
                                    ' The type text is upper-cased and compared with the
                                    ' upper-cased enum names, so "internet" or "Internet" both
                                    ' match Internet. Unknown text also falls back to Internet.
                                    Dim theType As String = theRow.Cells(1).Value.ToString.ToUpper
                                    Select Case theType
                                        Case vCardEmailAddressType.AOL.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.AOL
                                        Case vCardEmailAddressType.AppleLink.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.AppleLink
                                        Case vCardEmailAddressType.AttMail.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.AttMail
                                        Case vCardEmailAddressType.CompuServe.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.CompuServe
                                        Case vCardEmailAddressType.eWorld.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.eWorld
                                        Case vCardEmailAddressType.IBMMail.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.IBMMail
                                        Case vCardEmailAddressType.Internet.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.Internet
                                        Case vCardEmailAddressType.MCIMail.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.MCIMail
                                        Case vCardEmailAddressType.PowerShare.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.PowerShare
                                        Case vCardEmailAddressType.Prodigy.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.Prodigy
                                        Case vCardEmailAddressType.Telex.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.Telex
                                        Case vCardEmailAddressType.X400.ToString.ToUpper
                                            theEmail.EmailType = vCardEmailAddressType.X400
                                        Case Else
                                            theEmail.EmailType = vCardEmailAddressType.Internet
                                    End Select
                                    theCard.EmailAddresses.Add(theEmail)
                                End If
                            End If
                        End If
                    Next


                    ' Phone rows follow the same rules as email rows, but the type in column 1 is
                    ' matched against localized "Phone" labels instead of enum names.
                    For Each theRow As DataGridViewRow In DataGridPhone.Rows
                        If theRow.Cells(0).Value IsNot Nothing Then
                            If Len(theRow.Cells(0).Value.ToString) > 0 Then
                                Dim thePhone As vCardPhone = New vCardPhone()
                                If thePhone IsNot Nothing Then
                                    thePhone.FullNumber = theRow.Cells(0).Value.ToString
                                    ' Label 10 and any unmatched type both map to Default. Because
                                    ' the first matching Case wins, two labels with the same text
                                    ' would both map to the earlier enum value.
                                    Dim theType As String = theRow.Cells(1).Value.ToString.ToUpper
                                    Select Case theType
                                        Case LanguageMgnt.GetClassLabel("Phone", 16).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.BBS
                                        Case LanguageMgnt.GetClassLabel("Phone", 14).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Car
                                        Case LanguageMgnt.GetClassLabel("Phone", 2).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Cellular
                                        Case LanguageMgnt.GetClassLabel("Phone", 6).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.WorkFax
                                        Case LanguageMgnt.GetClassLabel("Phone", 1).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Home
                                        Case LanguageMgnt.GetClassLabel("Phone", 15).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.ISDN
                                        Case LanguageMgnt.GetClassLabel("Phone", 13).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.MessagingService
                                        Case LanguageMgnt.GetClassLabel("Phone", 7).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Modem
                                        Case LanguageMgnt.GetClassLabel("Phone", 9).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Pager
                                        Case LanguageMgnt.GetClassLabel("Phone", 12).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Video
                                        Case LanguageMgnt.GetClassLabel("Phone", 3).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Work
                                        Case LanguageMgnt.GetClassLabel("Phone", 5).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Preferred
                                        Case LanguageMgnt.GetClassLabel("Phone", 10).ToUpper
                                            thePhone.PhoneType = vCardPhoneTypes.Default
                                        Case Else
                                            thePhone.PhoneType = vCardPhoneTypes.Default
                                    End Select
                                    theCard.Phones.Add(thePhone)
                                End If
                            End If
                        End If
                    Next
                    ' The birth date is written only when the birthday checkbox is ticked, so an
                    ' untouched date picker value is never exported.
                    If CheckBirthday.Checked = True Then
                        theCard.BirthDate = DateBirthday.Value
                    End If
                    ' Organization and title are set only from non-empty text, which keeps empty
                    ' properties out of the card.
                    If Len(TextCompany.Text) > 0 Then
                        theCard.Organization = TextCompany.Text
                    End If
                    If Len(TextJob.Text) > 0 Then
                        theCard.Title = TextJob.Text
                    End If

                    ' Custom rows act as key/value pairs. The key in column 0 is matched without
                    ' regard to case against Longitude, Latitude, Mailer and the localized
                    ' department label, and any other key is ignored.
                    For Each theRow As DataGridViewRow In DataGridCustom.Rows
                        If theRow.Cells(0).Value IsNot Nothing Then
                            If Len(theRow.Cells(0).Value.ToString) > 0 Then
                                Dim theType As String = theRow.Cells(0).Value.ToString.ToUpper
                                Select Case theType
                                    Case "Longitude".ToUpper
                                        ' Non-numeric coordinates are skipped without an error.
                                        ' Both IsNumeric and CSng use the current culture, so
                                        ' "1,5" is read as one and a half only under a culture
                                        ' whose decimal separator is a comma.
                                        If IsNumeric(Convert.ToString(theRow.Cells(1).Value)) = True Then
                                            theCard.Longitude = CSng(Convert.ToString(theRow.Cells(1).Value))
                                        End If
                                    Case "Latitude".ToUpper
                                        If IsNumeric(Convert.ToString(theRow.Cells(1).Value)) = True Then
                                            theCard.Latitude = CSng(Convert.ToString(theRow.Cells(1).Value))
                                        End If
                                    ' Convert.ToString turns a Nothing cell value into an empty
                                    ' string, so a Mailer or department row with no value sets an
                                    ' empty string instead of throwing.
                                    Case "Mailer".ToUpper
                                        theCard.Mailer = Convert.ToString(theRow.Cells(1).Value)
                                    Case LanguageMgnt.GetClassLabel("Company", 49).ToUpper
                                        theCard.Department = Convert.ToString(theRow.Cells(1).Value)
                                End Select
                            End If
                        End If
                    Next
                    ' The main website text is added first, and then each link row whose type text
                    ' equals the WWW name exactly, including its case.
                    If Len(TextWebSite.Text) > 0 Then
                        theCard.Websites.Add(New vCardWebsite(TextWebSite.Text))
                    End If
                    For Each theRow As DataGridViewRow In DataGridLink.Rows
                        If theRow.Cells(0).Value IsNot Nothing Then
                            If Len(theRow.Cells(0).Value.ToString) > 0 Then
                                If theRow.Cells(1).Value.ToString = ExternalLinkMgnt.ExternalType.WWW.ToString Then
                                    theCard.Websites.Add(New vCardWebsite(theRow.Cells(0).Value.ToString))
                                End If
                            End If
                        End If
                    Next

                    ' The writer runs with default options, and Write receives the path chosen in
                    ' the save dialog.
                    Dim theWriter As vCardStandardWriter = New vCardStandardWriter() With {.Options = vCardStandardWriterOptions.Default}

                    theWriter.Write(theCard, theFileName)
                End If
            End If
        Catch ex As Exception
            ' Any failure in the export is reported through the error list, and the exception is
            ' not passed on to the caller.
            ErrorListMgnt.AddError("ContactDialog- exporting vcard contact operation failed.|" & ex.Message)
        Finally
            ' NotBusy runs here on every path, including when the user closed the save dialog
            ' without a name and Busy was never called.
            BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every step finishes and the user does not refuse the address prompt;
    ''' any exception, or an Exit Try, leaves the result False.
    ''' </summary>
    Private Function CheckBeforeValidate() As Boolean
        Dim theResult As Boolean = False
        Try
            logIt("Ask to validate contact window content and close it.")
            CheckUpperValue()

            ' Learns a new zip code to city pairing: when both fields are filled and the zip
            ' lookup finds no city, the pair is stored along with the state and country. Known zip
            ' codes are left as they are.
            If theZipData IsNot Nothing Then
                If (Len(TextZipCode.Text) > 0) And (Len(TextCity.Text) > 0) Then
                    If theZipData.GetIt(TextZipCode.Text, ZipCodeMgnt.ZipType.ZipCode, ZipCodeMgnt.ZipType.City) Is Nothing Then
                        theZipData.SetIt(TextZipCode.Text, TextCity.Text, ComboState.Text, ComboCountry.Text, True)
                    End If
                End If
            End If

            ' EndEdit commits cells that are still being edited, so the caller reads the values
            ' the user last typed in every grid.
            DataGridEmail.EndEdit()
            DataGridPhone.EndEdit()
            DataGridColleague.EndEdit()
            DataGridCustom.EndEdit()
            DataGridHistory.EndEdit()
            DataGridLink.EndEdit()

            ' The address check runs only when CheckAddressBefore is True. A prompt appears only
            ' when no address type is selected but street, zip code or city holds text.
            If (CheckAddressBefore = True) Then
                If Len(ToolAddressListType.Text) <= 0 Then
                    If Len(TextStreet.Text & TextZipCode.Text & TextCity.Text) > 0 Then
                        ' Yes accepts the address without a type and the check goes on to return
                        ' True. No, Cancel or closing the prompt clears askBillExchange, moves
                        ' focus to the type list and leaves through Exit Try with False. For
                        ' example, street "1 Main" with no type chosen and Cancel pressed returns
                        ' False.
                        If DialogMgnt.DialogYesNo(LanguageMgnt.GetClassLabel("AddressBook", 40) & vbCrLf & vbCrLf & LanguageMgnt.GetClassLabel("AddressBook", 41), Nothing, MsgBoxStyle.YesNoCancel) <> System.Windows.Forms.DialogResult.Yes Then
                            askBillExchange = Nothing
                            ToolAddressListType.Focus()
                            Exit Try
                        End If
                    End If
                End If
            End If

            theResult = True
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- checking contact content operation failed.|" & ex.Message)
        End Try
        Return theResult
    End Function

    ''' <summary>
    ''' Busy is set before validation. NotBusy is called here only when validation fails, so the
    ''' dialog stays open and usable for corrections.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Try
            BusyMgnt.Busy()
            If CheckBeforeValidate() = True Then
                ' Setting DialogResult on a form shown modally closes it and returns OK to the
                ' caller.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                BusyMgnt.NotBusy()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- Ok button operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel clears askBillExchange before closing, just as a refused address prompt does in
    ''' CheckBeforeValidate.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Try
            BusyMgnt.Busy()
            logIt("Cancel window content and close it.")
            askBillExchange = Nothing
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- Cancel button operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each tab button selects its own tab, disables itself and enables the other four, so the one
    ''' disabled button marks the current tab. The same pattern repeats in the four handlers that
    ''' follow.
    ''' </summary>
    Private Sub ButtonIdentity_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonIdentity.Click
        Try
            TabCustomer.SelectedTab = TabIdentity
            ButtonIdentity.Enabled = False
            ButtonDetails.Enabled = True
            ButtonHistory.Enabled = True
            ButtonLink.Enabled = True
            ButtonInvoice.Enabled = True
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting identity tab operation failed.|" & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the detail tab and leaves every button enabled except ButtonDetails.
    ''' </summary>
    Private Sub ButtonDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDetails.Click
        Try
            TabCustomer.SelectedTab = TabDetail
            ButtonIdentity.Enabled = True
            ButtonDetails.Enabled = False
            ButtonHistory.Enabled = True
            ButtonLink.Enabled = True
            ButtonInvoice.Enabled = True
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting detail tab operation failed.|" & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the history tab; ButtonHistory is the only disabled button afterwards.
    ''' </summary>
    Private Sub ButtonHistory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonHistory.Click
        Try
            TabCustomer.SelectedTab = TabHistory
            ButtonIdentity.Enabled = True
            ButtonDetails.Enabled = True
            ButtonHistory.Enabled = False
            ButtonLink.Enabled = True
            ButtonInvoice.Enabled = True
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting history tab operation failed.|" & ex.Message, False)
        End Try
    End Sub
    ''' <summary>
    ''' Selects the link tab; ButtonLink is the only disabled button afterwards.
    ''' </summary>
    Private Sub ButtonLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLink.Click
        Try
            TabCustomer.SelectedTab = TabLink
            ButtonIdentity.Enabled = True
            ButtonDetails.Enabled = True
            ButtonHistory.Enabled = True
            ButtonLink.Enabled = False
            ButtonInvoice.Enabled = True
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting link tab operation failed.|" & ex.Message, False)
        End Try
    End Sub
    ''' <summary>
    ''' Selects the billing tab; ButtonInvoice is the only disabled button afterwards.
    ''' </summary>
    Private Sub ButtonInvoice_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonInvoice.Click
        Try
            TabCustomer.SelectedTab = TabInvoice
            ButtonIdentity.Enabled = True
            ButtonDetails.Enabled = True
            ButtonHistory.Enabled = True
            ButtonLink.Enabled = True
            ButtonInvoice.Enabled = False
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting billing tab operation failed.|" & ex.Message, False)
        End Try
    End Sub

    Private Sub ToolInvoiceTypeList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolInvoiceTypeList.Click
    End Sub

    ''' <summary>
    ''' Rebuilds the invoice grid for the selected invoice type. The grid is cleared first, so a
    ''' failed or empty load leaves it empty and not showing rows from the previous type.
    ''' </summary>
    Private Sub ToolInvoiceTypeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ToolInvoiceTypeList.SelectedIndexChanged
        Try
            ' "Address" is the fallback when nothing is selected or the selection matches none of
            ' the localized shipper, recipient or delivery labels.
            Dim theType As String = "Address"
            DataGridInvoice.Rows.Clear()

            If ToolInvoiceTypeList.SelectedItem IsNot Nothing Then
                BusyMgnt.Busy(ToolInvoiceTypeList.SelectedItem.ToString)
                ' The selected text is compared exactly, including case, with the labels of the
                ' InvoiceDialog controls, and each match picks the fixed type name passed to the
                ' query.
                Select Case ToolInvoiceTypeList.SelectedItem.ToString
                    Case LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelShipper")
                        theType = "Shipper"
                    Case LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelRecipient")
                        theType = "Recipient"
                    Case LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelDelivry")
                        theType = "Delivry"
                End Select
            Else
                BusyMgnt.Busy()
            End If

            Dim theDataSet As DataSet = New DataSet
            ' Invoices are filtered by the current contact id and the chosen type, and the grid is
            ' filled only when GetTable reports success.
            If theInvoices.GetTable(theDataSet, True, False, Nothing, True, Nothing, False, currentId.ToString, theType) = True Then
                AddressBookMgnt.SetInvoiceGridView(DataGridInvoice, Nothing, theDataSet, True, Nothing, False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- validating bill type operation failed|" & ex.Message, True)

        Finally
            ' NotBusy runs in Finally, so the busy state ends whether the load succeeds, finds
            ' nothing or throws.
            BusyMgnt.NotBusy(False, True)
        End Try
    End Sub

End Class
