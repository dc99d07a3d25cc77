' Fills this contact form from three outside sources: a vCard file, the first contact of an XML
' export, or a company picked from the company database. The vCard handler copies each card field
' straight into text boxes, combo lists and grids. The XML and company handlers instead build a
' ClassContactView and call PushToWindow to write it onto this form. The company handler first
' copies the dialog's created/changed dates and Outlook sync values into that view so they survive
' the overwrite. Each handler catches exceptions and reports them, like its other failures,
' through ErrorListMgnt.
Imports System.Xml

Imports Thought.vCards

Imports LibraryGlobal

Partial Public Class ContactDialog

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a vCard chosen by the user and maps its fields onto the form. Text fields are
    ''' overwritten only when the card has a value, but grid rows and combo items are appended, so
    ''' importing twice adds duplicate rows.
    ''' </summary>
    Private Sub ButtonImportVCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImportVCard.Click

        Dim saveFileName As String = Nothing

        Dim theCard As vCard = Nothing

        Dim I As String

        Dim aliasName As String

        Dim theAddress As String

        Dim thePhone As String

        Try

            ' Cancelling the dialog gives an empty name and nothing is imported, but the Finally
            ' block still runs CheckUpperValue and NotBusy.
            saveFileName = DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(67), ".vcf")
            If Len(saveFileName) > 0 Then
                ' Any exception while reading or parsing the file goes to the Catch block, leaving
                ' whatever fields were already filled.
                theCard = New vCard(saveFileName)
                If theCard IsNot Nothing Then

                    ' RevisionDate is nullable; IsDate rejects the Nothing case before .Value is
                    ' read. The date is shown converted to local time.
                    If IsDate(theCard.RevisionDate) Then
                        LabelDateChange.Text = theCard.RevisionDate.Value.ToLocalTime.ToShortDateString
                    End If

                    ' Any classification other than Public marks the contact personal; a Public
                    ' card never clears the box.
                    If theCard.AccessClassification <> vCardAccessClassification.Public Then
                        CheckPersonal.Checked = True
                    End If

                    ' Categories are merged into the combo list, skipping blanks and items already
                    ' present. Index 0 is then selected, which is the list's first item and may be
                    ' one that existed before the import.
                    For Each I In theCard.Categories
                        If Not Len(I) > 0 Then Continue For
                        If ComboCategory.Items.Contains(I) Then
                            Continue For
                        End If
                        ComboCategory.Items.Add(I)
                    Next
                    If ComboCategory.Items.Count > 0 Then
                        ComboCategory.SelectedIndex = 0
                    End If

                    VbGUImgnt.ComboBoxCheckValue(ComboTitle, theCard.NamePrefix, True)
                    VbGUImgnt.ComboBoxCheckValue(ComboSuffixe, theCard.NameSuffix, True)

                    ' A card with an empty given, family or additional name leaves what the user
                    ' already typed.
                    If Len(theCard.GivenName) > 0 Then
                        TextFirstname.Text = theCard.GivenName
                    End If

                    If Len(theCard.FamilyName) > 0 Then
                        TextLastname.Text = theCard.FamilyName
                    End If

                    If Len(theCard.AdditionalNames) > 0 Then
                        TextSecondName.Text = theCard.AdditionalNames
                    End If

                    ' Image index 1 is female, 2 is male, and 0 covers every other gender value,
                    ' including unknown.
                    Select Case theCard.Gender
                        Case vCardGender.Female
                            LabelGenderType.ImageIndex = 1
                        Case vCardGender.Male
                            LabelGenderType.ImageIndex = 2
                        Case Else
                            LabelGenderType.ImageIndex = 0
                    End Select

                    ' Nicknames replace the field and are joined by single spaces, e.g. "Bob" and
                    ' "Rob" give "Bob Rob".
                    If theCard.Nicknames.Count > 0 Then
                        TextSurname.Text = Nothing
                        For Each aliasName In theCard.Nicknames

                            If Len(TextSurname.Text) <= 0 Then
                                TextSurname.Text = aliasName
                            Else
                                TextSurname.Text &= Space(1) & aliasName
                            End If

                        Next
                    End If

                    ' Each address is handled in the order reset, fill inputs, store with
                    ' SetAddress under a localized type label. The label is listed only when
                    ' SetAddress returns True. Several types share a label: None, Work and unknown
                    ' types use index 8; Domestic and Intl both use 11.
                    If theCard.DeliveryAddresses.Count > 0 Then

                        theAddress = Nothing

                        For Each deliveryAddress In theCard.DeliveryAddresses

                            ' Runs before the inputs are filled for each address, so every pass
                            ' starts from the same reset state before SetAddress captures the
                            ' values.
                            Call EmptyContactField()

                            Select Case deliveryAddress.AddressType
                                Case vCardDeliveryAddressTypes.None,
                                     vCardDeliveryAddressTypes.Work

                                    theAddress = LanguageMgnt.GetClassLabel("Street", 8)
                                    'Work

                                Case vCardDeliveryAddressTypes.Postal,
                                     vCardDeliveryAddressTypes.Parcel

                                    theAddress = LanguageMgnt.GetClassLabel("Street", 9)
                                    'Postal: Delivery

                                Case vCardDeliveryAddressTypes.Domestic

                                    theAddress = LanguageMgnt.GetClassLabel("Street", 11)
                                    'Domestic: Other

                                Case vCardDeliveryAddressTypes.Home

                                    theAddress = LanguageMgnt.GetClassLabel("Street", 7)
                                    'Home

                                Case vCardDeliveryAddressTypes.Intl

                                    theAddress = LanguageMgnt.GetClassLabel("Street", 11)
                                    'Other

                                Case Else
                                    theAddress = LanguageMgnt.GetClassLabel("Street", 8)
                                    'Work

                            End Select

                            TextStreet.Text = deliveryAddress.Street
                            TextZipCode.Text = deliveryAddress.PostalCode
                            TextCity.Text = deliveryAddress.City

                            ComboState.Text = deliveryAddress.Region
                            ComboCountry.Text = deliveryAddress.Country

                            If SetAddress(theAddress) Then
                                ToolAddressListType.Items.Add(theAddress)
                            End If
                        Next

                        ' The inputs now hold the last address written, so the first label is
                        ' selected and displayed to show the first stored address instead.
                        If ToolAddressListType.Items.Count > 0 Then
                            ToolAddressListType.SelectedIndex = 0
                            DisplayAddressContact(ToolAddressListType.Items(0).ToString)
                        End If

                    End If

                    ' Notes replace the field and are joined by CRLF, one note per line.
                    If theCard.Notes.Count > 0 Then

                        TextNotes.Text = Nothing

                        For Each noteElement In theCard.Notes

                            If Len(TextNotes.Text) <= 0 Then
                                TextNotes.Text = noteElement.Text
                            Else
                                TextNotes.Text &= vbCrLf & noteElement.Text
                            End If

                        Next

                    End If

                    ' Only the first photo is used; the loop exits after one.
                    If theCard.Photos.Count > 0 Then
                        For Each photoElement In theCard.Photos
                            PictureLogo.Image = photoElement.GetBitmap
                            Exit For
                        Next
                    End If

                    If theCard.EmailAddresses.Count > 0 Then

                        For Each emailElement In theCard.EmailAddresses

                            If Len(emailElement.Address) <= 0 Then
                                Continue For
                            End If

                            ' Column 1 is a combo column, and a DataGridView combo cell only
                            ' accepts values in its column's item list. The email type name is
                            ' therefore added there before a row uses it.
                            If Not CType(DataGridEmail.Columns(1), DataGridViewComboBoxColumn).Items.Contains(emailElement.EmailType.ToString) Then
                                CType(DataGridEmail.Columns(1), DataGridViewComboBoxColumn).Items.Add(emailElement.EmailType.ToString)
                            End If

                            GridViewMgnt.AddRow(DataGridEmail, {emailElement.Address, emailElement.EmailType.ToString})

                        Next

                    End If

                    If theCard.Phones.Count > 0 Then

                        For Each phoneElement In theCard.Phones

                            ' Phones with an empty number are skipped entirely.
                            If Not Len(phoneElement.FullNumber) > 0 Then
                                Continue For
                            End If

                            thePhone = Nothing

                            ' PhoneType is matched on exact combined values, so only the listed
                            ' combinations get a specific label. For example, Home Or Pref matches
                            ' no case and falls to Case Else, label 7, which is the same label
                            ' used for Pcs, Tty and None.
                            Select Case phoneElement.PhoneType
                                Case vCardPhoneTypes.Car

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 14)
                                    'Car

                                Case vCardPhoneTypes.Fax

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 6)
                                    'Fax

                                Case vCardPhoneTypes.Home, vCardPhoneTypes.Home Or vCardPhoneTypes.Voice

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 1)
                                    'Home

                                Case vCardPhoneTypes.Pager, vCardPhoneTypes.Pref Or vCardPhoneTypes.Pager

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 9)
                                    'Pager

                                Case vCardPhoneTypes.Cell, vCardPhoneTypes.Cell Or vCardPhoneTypes.Voice

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 2)
                                    'Mobile

                                Case vCardPhoneTypes.Msg

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 13)
                                    'Message: Voice Mail

                                Case vCardPhoneTypes.Isdn

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 15)
                                    'ISDN

                                Case vCardPhoneTypes.Pcs

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 7)
                                    'PCS

                                Case vCardPhoneTypes.Tty

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 7)
                                    'Telemax: Other phone

                                Case vCardPhoneTypes.Video

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 12)
                                    'Video

                                Case vCardPhoneTypes.Pref, vCardPhoneTypes.Voice Or vCardPhoneTypes.Pref

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 5)
                                    'Phone: Telephone

                                Case vCardPhoneTypes.None

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 7)
                                    'Other

                                Case vCardPhoneTypes.Mobile

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 3)
                                    'Business: Office phone

                                Case Else

                                    thePhone = LanguageMgnt.GetClassLabel("Phone", 7)
                                    'PCS

                            End Select

                            ' Same rule as for email: the label must be in column 1's combo items
                            ' before the row is added.
                            If Not CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Contains(thePhone) Then
                                CType(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Add(thePhone)
                            End If

                            GridViewMgnt.AddRow(DataGridPhone, {phoneElement.FullNumber, thePhone})

                        Next

                    End If

                    ' BirthDate is nullable. The check box is set before the picker gets the date.
                    ' A date outside the picker's allowed range throws and ends the import in
                    ' Catch.
                    If IsDate(theCard.BirthDate) Then
                        CheckBirthday.Checked = True
                        DateBirthday.Value = theCard.BirthDate.Value
                    End If

                    ' Organization and office are joined by a space and trimmed, e.g. "Acme" and
                    ' "" give "Acme". If both are empty the result is empty and the field keeps
                    ' its text.
                    If Len(Trim(theCard.Organization & Space(1) & theCard.Office)) > 0 Then
                        TextCompany.Text = Trim(theCard.Organization & Space(1) & theCard.Office)
                    End If

                    ' Title and role are combined the same way into the job field.
                    If Len(Trim(theCard.Title & Space(1) & theCard.Role)) > 0 Then
                        TextJob.Text = Trim(theCard.Title & Space(1) & theCard.Role)
                    End If


                    ' Values without a dedicated control go into the custom grid as label/value
                    ' rows; the department row uses a localized label.
                    If Len(theCard.Department) > 0 Then
                        GridViewMgnt.AddRow(DataGridCustom, {LanguageMgnt.GetClassLabel("Company", 49), theCard.Department})
                    End If

                    If Len(theCard.Mailer) > 0 Then
                        GridViewMgnt.AddRow(DataGridCustom, {"Mailer", theCard.Mailer})
                    End If

                    ' Zero is taken as not set; only other values are listed.
                    If theCard.Longitude <> 0 Then
                        GridViewMgnt.AddRow(DataGridCustom, {"Longitude", theCard.Longitude.ToString})
                    End If

                    ' As with longitude, a latitude of exactly zero is not listed.
                    If theCard.Latitude <> 0 Then
                        GridViewMgnt.AddRow(DataGridCustom, {"Latitude", theCard.Latitude.ToString})
                    End If

                    If theCard.Sources.Count > 0 Then
                        For Each sourceElement In theCard.Sources
                            ' Sources with no Uri are skipped; the others are listed with their
                            ' context as the label.
                            If sourceElement.Uri IsNot Nothing Then
                                If Not Len(sourceElement.Uri) > 0 Then
                                    Continue For
                                End If
                                GridViewMgnt.AddRow(DataGridCustom, {sourceElement.Context, sourceElement.Uri.ToString})
                            End If
                        Next
                    End If

                    If theCard.Websites.Count > 0 Then

                        ' The first non-empty URL replaces the website field; every later URL
                        ' becomes a Link row in the link grid.
                        TextWebSite.Text = Nothing

                        For Each webElement In theCard.Websites

                            If webElement.Url IsNot Nothing Then

                                If Not Len(webElement.Url) > 0 Then
                                    Continue For
                                End If

                                If Not Len(TextWebSite.Text) > 0 Then
                                    TextWebSite.Text = webElement.Url
                                Else
                                    GridViewMgnt.AddRow(DataGridLink, {webElement.Url, ExternalLinkMgnt.ExternalType.Link.ToString})
                                End If

                            End If

                        Next

                        ' Called after the link grid may have gained rows, so the toolbar state
                        ' matches the new grid contents.
                        EnableToolBarLink()

                    End If

                End If

            End If

        Catch ex As Exception

            ' The text after "|" carries the exception message for the error list.
            ErrorListMgnt.AddError("ContactDialog- importing vcard contact operation failed.|" & ex.Message)

        Finally

            ' Finally runs on every path, including cancel and exceptions, so these two calls
            ' always happen.
            Call CheckUpperValue()

            BusyMgnt.NotBusy()

        End Try

    End Sub

    ''' <summary>
    ''' Imports only the first contact under /Root/Contacts of an XML file. Each step (load, path
    ''' check, node fetch, SetFromXmlNode, PushToWindow) logs an error and exits on failure, and the
    ''' Finally block still clears the busy state.
    ''' </summary>
    Private Sub ButtonImportXmlV3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImportXmlV3.Click

        Dim xDoc As XmlDataMgnt.XmlMgnt = Nothing

        Dim theContact As ClassContactView = Nothing

        Dim currentPath As String

        Dim xFileName As String

        Dim xRoot As XmlNode

        Try

            xFileName = DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(24),
                                                  "xml",
                                                  Me.Text & ".xml",
                                                  LanguageMgnt.GetMessage(10))

            ' Cancelling exits before Busy is set; the Finally block's NotBusy still runs.
            If Len(xFileName) <= 0 Then
                Exit Sub
            End If

            ' The status label shows the form caption and the chosen file path while loading.
            BusyMgnt.Busy(StatusInfoLabel, "Import (" & Me.Text & ") : " & xFileName)

            xDoc = AddressBookGeneric.LoadXmlNodesFile(xFileName, True, Nothing, logActivity)
            If xDoc Is Nothing Then
                ErrorListMgnt.AddError("Unable to load the Contact file content.|" & xFileName)
                Exit Sub
            End If

            ' Only this path is searched, and only its first child node is imported; any further
            ' contacts in the file are ignored.
            currentPath = "/Root/Contacts"

            If Not xDoc.isPathExist(currentPath) Then
                ErrorListMgnt.AddError("Unable to load from file without Xml Contact path.|" & currentPath)
                Exit Sub
            End If

            xRoot = xDoc.GetNode(currentPath)
            If xRoot Is Nothing Then
                ErrorListMgnt.AddError("Unable to open the Xml root Contact node from path.|" & currentPath)
                Exit Sub
            End If

            theContact = New ClassContactView(logActivity)
            If theContact Is Nothing Then
                ErrorListMgnt.AddError("Unable to allocate new Contact object.")
                Exit Sub
            End If

            If xRoot.FirstChild Is Nothing Then
                ErrorListMgnt.AddError("First Xml Contact object is empty.|Unable to import data from file.")
                Exit Sub
            End If

            ' Both the document and the node are passed, so the view can read through the loaded
            ' document as well as the node.
            If Not theContact.SetFromXmlNode(xDoc, xRoot.FirstChild) Then
                ErrorListMgnt.AddError("Unable to initialize Contact object from Xml Node.")
                Exit Sub
            End If

            ' True is passed when writing the imported view onto this form.
            If Not theContact.PushToWindow(Me, True) Then
                ErrorListMgnt.AddError("Unable to set current View with imported Contact data.")
                Exit Sub
            End If

        Catch ex As Exception

            ErrorListMgnt.AddError("ContactDialog- importing Xml Contact operation failed.|" & ex.Message)

        Finally

            ' Local references are dropped whatever the outcome.
            theContact = Nothing

            xDoc = Nothing

            BusyMgnt.NotBusy(StatusInfoLabel)

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the form contents with data from a company the user selects. The dialog's own dates
    ''' and Outlook identifiers are kept.
    ''' </summary>
    Private Sub ButtonImportCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImportCompany.Click

        Dim dsFiltered As DataSet = Nothing

        Dim theContact As ClassContactView = Nothing

        Dim aCompany As ClassCompanyView = Nothing

        Try

            ' With no company data both company buttons are disabled, so the import cannot be
            ' tried again from this dialog.
            If theCompanies Is Nothing Then
                ButtonImportCompany.Enabled = False
                ButtonSelectCompany.Enabled = False
                ErrorListMgnt.AddError("Unable to import Company data from empty database.")
                Exit Sub
            End If

            BusyMgnt.Busy()

            ' dsFiltered is read after this call, so it must come back filled whenever
            ' dataValue(0) is non-empty.
            Dim dataValue As String() = theCompanies.SelectCompanyFromTable(dsFiltered, False)

            BusyMgnt.Busy()

            ' An empty first value means nothing was selected, and the handler ends without
            ' changes.
            If Len(dataValue(0)) > 0 Then
                If dsFiltered.Tables("Companies").Columns.Contains("id") Then
                    ' dataValue follows the column order of the Companies table, so the id is
                    ' found by that column's ordinal. For example, if id is the third column,
                    ' dataValue(2) is converted to Long. A non-numeric value throws and goes to
                    ' Catch.
                    aCompany = theCompanies.GetCompany(CType(dataValue(dsFiltered.Tables("Companies").Columns("id").Ordinal).ToString, Long))
                    If aCompany Is Nothing Then
                        ErrorListMgnt.AddError("Unable to get data from selected Company.|Selected Company is not in database?!")
                        Exit Sub
                    End If

                    theContact = New ClassContactView(logActivity)
                    If theContact Is Nothing Then
                        ErrorListMgnt.AddError("Unable to allocate new Contact object.")
                        Exit Sub
                    End If

                    If Not theContact.SetFromCompany(aCompany, True) Then
                        ErrorListMgnt.AddError("Unable to set contact with selected Company data.")
                        Exit Sub
                    End If

                    ' The dates come from the label Tags, so the form keeps its own
                    ' created/changed dates rather than the company's. They are copied to the
                    ' inner Contact too, so both levels hold the same values.
                    theContact.Created = CDate(LabelDateCreate.Tag)
                    theContact.Changed = CDate(LabelDateChange.Tag)

                    theContact.Contact.Created = theContact.Created
                    theContact.Contact.Changed = theContact.Changed

                    ' The Outlook identifiers and sync date are carried over so the pushed view
                    ' keeps this dialog's link to its Outlook item.
                    theContact.OutlookStoreID = OutlookValues("StoreID")
                    theContact.OutlookEntryID = OutlookValues("EntryID")
                    theContact.OutlookDateSync = OutlookValues("OutlookDateSync")

                    ' This overwrites the form with the company-based contact, including the
                    ' values carried over above.
                    If Not theContact.PushToWindow(Me, True) Then
                        ErrorListMgnt.AddError("Unable to set current View with imported Company data.")
                        Exit Sub
                    End If

                End If
            End If

        Catch ex As Exception

            ErrorListMgnt.AddError("ContactDialog- importing Company card operation failed.|" & ex.Message)

        Finally

            ' References are cleared and busy state ended on every path, including early exits.
            dsFiltered = Nothing

            aCompany = Nothing
            theContact = Nothing

            BusyMgnt.NotBusy()
        End Try

    End Sub

End Class
