' Three button handlers fill the company dialog from an outside source: a vCard file, a company
' XML file, or a contact picked from the customer database. The vCard handler writes card fields
' straight into the dialog's controls. Values without their own control go elsewhere: extra
' emails, department, mailer, coordinates and sources become rows of the custom grid, and extra
' websites go into the link list. The XML and contact handlers instead build a ClassCompanyView
' and let its PushToWindow write the form. Each handler sends exceptions to ErrorListMgnt and
' calls BusyMgnt.NotBusy in Finally, so the busy state is released on every early Exit Sub too.
Imports System.Xml
Imports LibraryGlobal
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryGlobal.LogEventManagement

Partial Public Class CompanyDialog
    Inherits System.Windows.Forms.Form

    Private Sub ButtonImportVCard_Click(sender As Object, e As EventArgs) Handles ButtonImportVCard.Click
        Dim vCardFile As String

        Try
            ' An empty path means the open dialog returned no file, and the form is left
            ' unchanged.
            vCardFile = DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(67, Nothing), ".vcf", Nothing, Nothing, Nothing, False, False, True, True)
            If Len(vCardFile) <= 0 Then Exit Sub

            ' A file the parser cannot read throws here, and the Catch below turns that into an
            ' error-list entry.
            Dim contactCard As New Thought.vCards.vCard(vCardFile)
            If contactCard IsNot Nothing Then

                If IsDate(contactCard.RevisionDate) Then
                    ' Only the label's text is updated; its Tag, which the contact import reads as
                    ' the change date, keeps its current value.
                    LabelDateChange.Text = contactCard.RevisionDate.Value.ToLocalTime().ToShortDateString
                End If

                ' Any classification other than PUBLIC sets the personal flag, but a card never
                ' clears a box that is already checked.
                If contactCard.AccessClassification <> Thought.vCards.vCardAccessClassification.PUBLIC Then CheckPersonal.Checked = True
                For Each curCategory As String In contactCard.Categories
                    ' Empty and already-listed categories are skipped, so importing the same card
                    ' twice does not duplicate combo entries.
                    If Len(curCategory) > 0 AndAlso Not ComboCategory.Items.Contains(curCategory) Then _
                            ComboCategory.Items.Add(curCategory)
                Next
                ' Index 0 may be a category that was already in the list, not necessarily one
                ' taken from the card.
                If ComboCategory.Items.Count > 0 Then ComboCategory.SelectedIndex = 0

                ' The company name is chosen in order: Organization, then Office, then the given
                ' and family names, and finally Department further down; each later source only
                ' fills an empty box.
                If Len(contactCard.Organization) > 0 Then TextCompany.Text = contactCard.Organization
                ' Add company department or office
                If Len(contactCard.Office) > 0 Then
                    If Len(TextCompany.Text) <= 0 Then
                        ' Office becomes the company only when no Organization was given;
                        ' otherwise it fills the group box.
                        TextCompany.Text = contactCard.Office
                    Else
                        TextGroup.Text = contactCard.Office
                    End If
                End If
                ' If Company is not set yet, use main contact name
                If Len(TextCompany.Text) <= 0 Then TextCompany.Text = Trim(contactCard.GivenName & " " & contactCard.FamilyName)

                'Retrieve all multi-values fields
                If contactCard.DeliveryAddresses.Count > 0 Then

                    ' The title is recomputed for every address in the loop below, so the value
                    ' left from the previous address is never reused.
                    Dim AddressTitle As String = Nothing
                    ' The address fields act as a scratch area: each address is written into them
                    ' and then stored by SetAddress under its title.
                    For Each curAddress As Thought.vCards.vCardDeliveryAddress In contactCard.DeliveryAddresses

                        ' Reset all control before assigning new value
                        EmptyContactField()

                        ' Add Street to combo TypeAddress
                        Select Case curAddress.AddressType
                            Case Thought.vCards.vCardDeliveryAddressTypes.PREFERRED, Thought.vCards.vCardDeliveryAddressTypes.WORK
                                AddressTitle = LanguageMgnt.GetClassLabel("Street", 6, Nothing, False)
                            Case Thought.vCards.vCardDeliveryAddressTypes.HOME, Thought.vCards.vCardDeliveryAddressTypes.X_INTL
                                AddressTitle = LanguageMgnt.GetClassLabel("Street", 7, Nothing, False)
                            Case Thought.vCards.vCardDeliveryAddressTypes.OTHER
                                AddressTitle = LanguageMgnt.GetClassLabel("Street", 10, Nothing, False)
                            Case Thought.vCards.vCardDeliveryAddressTypes.X_BUSINESS_2
                                AddressTitle = LanguageMgnt.GetClassLabel("Street", 9, Nothing, False)
                            Case Thought.vCards.vCardDeliveryAddressTypes.X_BUSINESS_3
                                AddressTitle = LanguageMgnt.GetClassLabel("Street", 8, Nothing, False)
                            Case Else
                                AddressTitle = LanguageMgnt.GetClassLabel("Street", 6, Nothing, False)
                        End Select

                        ' These fields were just emptied, so an address part missing from this
                        ' card entry cannot keep the previous address's value.
                        TextStreet.Text = curAddress.Street
                        TextZipCode.Text = curAddress.PostalCode
                        TextCity.Text = curAddress.City
                        ComboState.Text = curAddress.Region
                        ComboCountry.Text = curAddress.Country

                        ' The title is listed in the address combo only when SetAddress reports
                        ' success.
                        If SetAddress(AddressTitle) Then ComboAddressType.Items.Add(AddressTitle)
                    Next

                    ' Set index to combo address
                    If ComboAddressType.Items.Count > 0 Then
                        ComboAddressType.SelectedIndex = 0
                        ' After the loop the fields still hold the last address, so the first
                        ' stored address is reloaded to match the selected combo item.
                        DisplayAddressContact(ComboAddressType.Items(0).ToString)
                    End If
                End If

                If contactCard.Notes.Count > 0 Then
                    ' Notes replace the existing text and are joined with line breaks; notes "a"
                    ' and "b" give "a", a new line, then "b".
                    TextNotes.Text = Nothing
                    For Each curNote As Thought.vCards.vCardNote In contactCard.Notes
                        If Len(TextNotes.Text) <= 0 Then
                            TextNotes.Text = curNote.Text
                        Else
                            TextNotes.Text &= vbNewLine & curNote.Text
                        End If
                    Next
                End If

                If contactCard.Photos.Count > 0 Then
                    For Each curPhoto As Thought.vCards.vCardPhoto In contactCard.Photos
                        ' Only the first photo becomes the logo; any further photos are ignored.
                        PictureLogo.Image = curPhoto.GetBitmap
                        Exit For ' Only use first logo
                    Next
                End If

                If contactCard.EmailAddresses.Count > 0 Then
                    ' The email box is cleared whenever the card has email entries, even if every
                    ' address turns out to be empty.
                    TextEmail.Text = Nothing
                    For Each vCardEmail As Thought.vCards.vCardEmailAddress In contactCard.EmailAddresses
                        If Len(vCardEmail.Address) > 0 Then
                            If Len(TextEmail.Text) <= 0 Then
                                TextEmail.Text = vCardEmail.Address
                            Else ' Add in custom List
                                ' Every non-empty address after the first becomes a custom grid
                                ' row whose label is the email type's enum name.
                                GridViewMgnt.AddRow(DataGridCustom, New String() {vCardEmail.EmailType.ToString, vCardEmail.Address}, False)
                            End If
                        End If
                    Next
                End If

                If contactCard.Phones.Count > 0 Then
                    For Each vCardPhone As Thought.vCards.vCardPhone In contactCard.Phones
                        If Len(vCardPhone.FullNumber) > 0 Then
                            Dim PhoneType As String = Nothing
                            ' The label number depends on the phone type; X_COM1 and any unlisted
                            ' type share label 7.
                            Select Case vCardPhone.PhoneType
                                Case Thought.vCards.vCardPhoneTypes.CAR
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 16, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.CELL
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 14, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.FAX, Thought.vCards.vCardPhoneTypes.HOME_FAX
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 2, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.PAGER, Thought.vCards.vCardPhoneTypes.X_PAGER_HOME
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 6, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.ISDN, Thought.vCards.vCardPhoneTypes.HOME_ISDN
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 1, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.MODEM
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 15, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.MSG
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 13, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.X_COM1
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 7, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.X_COM2
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 9, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.VIDEO
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 12, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.HOME_VOICE, Thought.vCards.vCardPhoneTypes.WORK_VOICE
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 3, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.NONE
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 10, Nothing, False)
                                Case Thought.vCards.vCardPhoneTypes.VOICE
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 5, Nothing, False)
                                Case Else
                                    PhoneType = LanguageMgnt.GetClassLabel("Phone", 7, Nothing, False)
                            End Select
                            ' The label is added to the type column's item list before the row, so
                            ' the new row's type cell holds a value that the combo column lists.
                            If Not DirectCast(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Contains(PhoneType) Then DirectCast(DataGridPhone.Columns(1), DataGridViewComboBoxColumn).Items.Add(PhoneType)
                            ' The phone rows are appended to whatever rows the grid already holds.
                            GridViewMgnt.AddRow(DataGridPhone, New String() {vCardPhone.FullNumber, PhoneType}, False)
                        End If
                    Next
                End If

                ' Add in custom List
                If Len(contactCard.Department) > 0 Then
                    ' If Company is not set yet, use main department company
                    If Len(TextCompany.Text) <= 0 Then
                        ' This is the last fallback for the company name, used only when
                        ' Organization, Office and the names were all empty.
                        TextCompany.Text = contactCard.Department
                    Else
                        ' When a company name already exists, the department is kept as a custom
                        ' row labelled with class label 49.
                        GridViewMgnt.AddRow(DataGridCustom, New String() {LanguageMgnt.GetClassLabel("Company", 49, Nothing, False), contactCard.Department}, False)
                    End If
                End If

                ' Add in custom List
                If Len(contactCard.Mailer) > 0 Then GridViewMgnt.AddRow(DataGridCustom, New String() {"Mailer", contactCard.Mailer}, False)

                ' Only non-zero values are added, so a coordinate of 0 is treated as unset.
                If contactCard.Longitude <> 0 Then GridViewMgnt.AddRow(DataGridCustom, New String() {"Longitude", contactCard.Longitude.ToString}, False)
                If contactCard.Latitude <> 0 Then GridViewMgnt.AddRow(DataGridCustom, New String() {"Latitude", contactCard.Latitude.ToString}, False)

                ' Set all Contact references or External links
                If contactCard.Sources.Count > 0 Then
                    For Each curExternal As Thought.vCards.vCardSource In contactCard.Sources
                        If curExternal.Uri IsNot Nothing AndAlso Len(curExternal.Uri) > 0 Then
                            ' The source's context is the row label and its URI text is the value.
                            GridViewMgnt.AddRow(DataGridCustom, New String() {curExternal.Context, curExternal.Uri.ToString}, False)
                        End If
                    Next
                End If

                If contactCard.Websites.Count > 0 Then
                    ' The first non-empty URL becomes the main website. Later URLs go into
                    ' linksPro, keyed by URL, and ComboLink, so a URL that repeats is added only
                    ' once.
                    TextWebSite.Text = Nothing
                    For Each vCardWebsite As Thought.vCards.vCardWebsite In contactCard.Websites
                        If vCardWebsite.Url IsNot Nothing AndAlso Len(vCardWebsite.Url) > 0 Then
                            If Len(TextWebSite.Text) <= 0 Then
                                TextWebSite.Text = vCardWebsite.Url
                            Else
                                ' Add new record
                                If Not linksPro.ContainsKey(vCardWebsite.Url) Then
                                    ' Each extra link is created as a Website-type
                                    ' ClassExternalLink that shares this dialog's logActivity.
                                    linksPro.Add(vCardWebsite.Url, New ClassExternalLink(ExternalType.Website, logActivity, False))
                                    linksPro.Item(vCardWebsite.Url).Data = vCardWebsite.Url
                                    ComboLink.Items.Add(vCardWebsite.Url)
                                End If
                            End If
                        End If
                    Next
                    ' Called once after all links are added, so the link controls reflect the
                    ' whole updated list.
                    EnableListLink()
                End If
            End If
        Catch ex As Exception
            ' InfoLabel prefixes the message, and the text after "|" carries the exception detail.
            ErrorListMgnt.AddError(InfoLabel & "- importing vcard company operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        Finally
            ' Runs on every exit path, including the early Exit Sub after a cancelled file dialog.
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    Private Sub ButtonImportXmlV3_Click(sender As Object, e As EventArgs) Handles ButtonImportXmlV3.Click
        Dim xmlFile As String
        Dim xmlData As XmlDataMgnt.XmlMgnt = Nothing
        Dim currentView As ClassCompanyView = Nothing

        Try
            ' The suggested file name is the dialog's title plus ".xml".
            xmlFile = DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(24, Nothing), "xml", Me.Text & ".xml", LanguageMgnt.GetMessage(10, Nothing), Nothing, False, False, True, True)
            If Len(xmlFile) <= 0 Then Exit Sub

            ' The status bar shows the file being imported until NotBusy runs in Finally.
            BusyMgnt.Busy(StatusInfoLabel, "Import (" & Me.Text & ") : " & xmlFile, False, Nothing)

            ' A Nothing result means the file could not be loaded as XML; it is reported, and
            ' nothing on the form changes.
            xmlData = LoadXmlNodesFile(xmlFile, True, Nothing, logActivity)
            If xmlData Is Nothing Then
                ErrorListMgnt.AddError("Unable to load the Company file content.|" & xmlFile, True, False, True, True, TypeOfLog.Error)
                Exit Sub
            End If

            ' Only nodes under /Root/Companies are read, and of those only the first child is
            ' imported below.
            Dim xmlPath As String = "/Root/Companies"
            If Not xmlData.isPathExist(xmlPath) Then
                ErrorListMgnt.AddError("Unable to load from file without Xml Company path.|" & xmlPath, True, False, True, True, TypeOfLog.Error)
                Exit Sub
            End If

            Dim rootNode As XmlNode = xmlData.GetNode(xmlPath)
            If rootNode Is Nothing Then
                ErrorListMgnt.AddError("Unable to open the Xml root company node from path.|" & xmlPath, True, False, True, True, TypeOfLog.Error)
                Exit Sub
            End If

            currentView = New ClassCompanyView(logActivity)
            If currentView Is Nothing Then
                ErrorListMgnt.AddError("Unable to allocate new Company object.", True, False, True, True, TypeOfLog.Error)
                Exit Sub
            End If
            ' An empty Companies node is reported instead of being passed on to the view.
            If rootNode.FirstChild Is Nothing Then
                ErrorListMgnt.AddError("First Xml Company object is empty.|Unable to import data from file.", True, False, True, True, TypeOfLog.Error)
                Exit Sub
            End If

            ' The form is written only when the view was filled from the node successfully.
            If Not currentView.SetFromXmlNode(xmlData, rootNode.FirstChild) Then
                ErrorListMgnt.AddError("Unable to initialize Company object from Xml Node.", True, False, True, True, TypeOfLog.Error)
            Else
                ' For modification set child records to modified flag
                If Not currentView.PushToWindow(Me, True) Then ErrorListMgnt.AddError("Unable to set current View with imported Company data.", True, False, True, True, TypeOfLog.Error)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- importing Xml company operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        Finally
            ' Dropping the references here leaves nothing from this import held by the handler
            ' after it returns.
            If currentView IsNot Nothing Then currentView = Nothing
            If xmlData IsNot Nothing Then xmlData = Nothing

            ' This overload takes the same status label that was passed to Busy above.
            BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub

    Private Sub ButtonImportContact_Click(sender As Object, e As EventArgs) Handles ButtonImportContact.Click
        Dim dataSelect As DataSet = Nothing
        Dim currentContact As ClassContactView = Nothing
        Dim currentView As ClassCompanyView = Nothing

        Try
            ' The button is disabled, so later clicks cannot reach a database that is not there.
            If theCustomers Is Nothing Then
                ButtonImportContact.Enabled = False
                ErrorListMgnt.AddError("Unable to import Contact data from empty database.", True, False, True, True, TypeOfLog.Error)
                Exit Sub
            End If

            ' dataSelect is read right after this call, and its Contacts table provides the column
            ' layout of the returned row.
            Dim selectedRow As String() = theCustomers.SelectContactFromTable(dataSelect, False, ToolColleagueLabel.Text)
            ' An empty first cell means no contact was picked, and the handler ends without
            ' changing the form.
            If Len(selectedRow(0)) > 0 AndAlso dataSelect.Tables("Contacts").Columns.Contains("id") Then
                ' The id is found by the ordinal of the "id" column in the selected row; CLng
                ' throws on a non-numeric value, which the Catch reports.
                currentContact = theCustomers.GetContact(CLng(selectedRow(dataSelect.Tables("Contacts").Columns("id").Ordinal).ToString))
                If currentContact Is Nothing Then
                    ErrorListMgnt.AddError("Unable to get data from selected Contact.|Selected Contact is not in database?!", True, False, True, True, TypeOfLog.Error)
                    Exit Sub
                End If

                ' Allocate new Company
                currentView = New ClassCompanyView(logActivity)
                If currentView Is Nothing Then
                    ErrorListMgnt.AddError("Unable to allocate new Company object.", True, False, True, True, TypeOfLog.Error)
                    Exit Sub
                End If

                ' The form is written only when the company view was filled from the contact
                ' successfully.
                If Not currentView.SetFromContact(currentContact, True) Then
                    ErrorListMgnt.AddError("Unable to set Company with selected Contact data.", True, False, True, True, TypeOfLog.Error)
                Else
                    ' Set Created/Changed date in current view
                    currentView.Created = CDate(LabelDateCreate.Tag)
                    currentView.Changed = CDate(LabelDateChange.Tag)

                    ' The Outlook IDs and last sync date of the record being edited are copied
                    ' over, so the import keeps its Outlook link.
                    currentView.OutlookStoreID = OutlookValues.Item("StoreID")   ' Set STORE ID value to current view object
                    currentView.OutlookEntryID = OutlookValues.Item("EntryID")   ' Set ENTRY ID value to current view object
                    currentView.OutlookDateSync = OutlookValues.Item("OutlookDateSync")   ' Set last synchro date if defined

                    ' For modification set child records to modified flag
                    If Not currentView.PushToWindow(Me, True) Then
                        ErrorListMgnt.AddError("Unable to set current View with imported Contact data.", True, False, True, True, TypeOfLog.Error)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- importing Contact card operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        Finally
            ' Clearing the locals drops this handler's references to the selection data and the
            ' views.
            dataSelect = Nothing
            currentContact = Nothing
            currentView = Nothing

            ' NotBusy is called here as well, matching the other handlers' Finally blocks.
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

End Class
