' Drives the company dialog's contact area: the named-address switcher, map launchers, the
' OK-button rule, ZIP/city lookups, the region list, notes, the logo and the star buttons. Street,
' ZIP code, city, state and country fields hold one address at a time. SetAddress, RemoveAddress
' and DisplayAddressContact move that address between the screen and the per-label store
' (addressList), keyed by the text in ComboAddressType. The on-screen fields are stored under the
' old label before another label is shown, so edits are not lost when switching. The ZIP and city
' lookups query theZipData and fill in the missing fields, asking the user to choose when several
' places match. Non-empty handlers catch their exceptions and report them through
' ErrorListMgnt.AddError prefixed with InfoLabel instead of letting them escape.
Imports LibraryGlobal

Partial Public Class CompanyDialog
    Inherits Form

#Region "Contact-paste"

    ''' <summary>
    ''' Empties only the five on-screen address controls; neither the address label list nor the
    ''' stored addresses change. Setting TextStreet, TextZipCode and TextCity raises
    ''' TextCity_TextChanged, which recomputes CheckAddressBefore.
    ''' </summary>
    Private Sub EmptyContactField()
        Try

            TextStreet.Text = Nothing
            TextZipCode.Text = Nothing
            TextCity.Text = Nothing
            ComboState.Text = Nothing
            ComboCountry.Text = Nothing

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- clearing address fields operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub ComboAddressType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ComboAddressType.Click

    End Sub

    ''' <summary>
    ''' Runs just before the list opens, while the text still names the address being edited, so the
    ''' current fields are stored under that label before the user can pick another. With an empty
    ''' label nothing is stored.
    ''' </summary>
    Private Sub ComboAddressType_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles ComboAddressType.DropDown

        Try

            If Len(ComboAddressType.Text) > 0 Then

                logIt("Ask to select address type from list.")

                SetAddress(ComboAddressType.Text)

            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- selecting address type operation failed." & "|" & ex.Message)
        End Try

    End Sub

    Private Sub ComboAddressType_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles ComboAddressType.DropDownClosed

        Try

            ' SelectedItem is Nothing when the list closes without a choice, and the screen is
            ' then left untouched.
            If Not ComboAddressType.SelectedItem Is Nothing Then

                logIt("Ask to update address fields from saved list.")

                ' Clearing first means no field keeps a value from the previous address if the
                ' chosen entry doesn't set it.
                EmptyContactField()

                DisplayAddressContact(ComboAddressType.SelectedItem.ToString)
            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- selecting address operation failed." & "|" & ex.Message)
        End Try

    End Sub

    Private Sub ButtonAddressEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddressEdit.Click

        logIt("Ask to edit address label.")

        Try

            ' Asks for a label, passing the current one to the dialog; an empty answer means the
            ' user gave no label.
            Dim AddressLabel As String = LibraryGlobal.DialogMgnt.DialogText(LabelAddress.Text, Nothing, ComboAddressType.Text, False, Nothing, True, False)

            ' Nothing changes when the answer is empty, equal to the current label, or (next test)
            ' already used by another entry.
            If Len(AddressLabel) > 0 And Not AddressLabel = ComboAddressType.Text Then

                If Not ComboAddressType.Items.Contains(AddressLabel) Then

                    ' Order matters: the fields are stored under the new label while
                    ' ComboAddressType.Text still holds the old one, so RemoveAddress can then
                    ' drop the old entry by name. Only after that is the old item removed from the
                    ' list.
                    SetAddress(AddressLabel)
                    RemoveAddress(ComboAddressType.Text)
                    ComboAddressType.Items.Remove(ComboAddressType.SelectedItem)

                    ' Items.Add returns the new item's index, which selects the renamed entry in
                    ' one step.
                    ComboAddressType.SelectedIndex = ComboAddressType.Items.Add(AddressLabel)

                    DisplayAddressContact(AddressLabel)

                End If
            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- editing address type operation failed." & "|" & ex.Message)
        End Try

    End Sub

    Private Sub ButtonAddressAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddressAdd.Click

        logIt("Ask to add address label.")

        Try

            Dim AddressLabel As String = LibraryGlobal.DialogMgnt.DialogText(LabelAddress.Text, Nothing, Nothing, False, Nothing, True, False)
            If Len(AddressLabel) > 0 Then
                If Not ComboAddressType.Items.Contains(AddressLabel) Then

                    ' When addressList exists, the new label gets a freshly created street record;
                    ' if the label is already a key, the existing record is kept.
                    If Not addressList Is Nothing AndAlso Not addressList.ContainsKey(AddressLabel) Then
                        addressList.Add(AddressLabel, New ClassPersonMgnt.ClassStreetView(logActivity))
                    End If

                    ' The address on screen is stored under its label before the new one shows.
                    SetAddress(ComboAddressType.Text)
                    ' Selecting the index that Items.Add returns makes the new label current, and
                    ' DisplayAddressContact then shows whatever the store holds for it.
                    ComboAddressType.SelectedIndex = ComboAddressType.Items.Add(AddressLabel)
                    DisplayAddressContact(AddressLabel)


                End If
            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- adding address type operation failed." & "|" & ex.Message)
        End Try

    End Sub

    Private Sub ButtonAddressClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddressClear.Click

        logIt("Ask to empty all fields.")

        Try

            ' Only a Yes answer clears the fields; No and Cancel both leave them as they are.
            ' Stored addresses are not touched, only the screen.
            If (LibraryGlobal.DialogMgnt.DialogYesNo(LanguageMgnt.GetFormMessage(Me.Name, 1), , MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes) Then
                EmptyContactField()
            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- clearing address fields operation failed." & "|" & ex.Message)
        End Try

    End Sub

    Private Sub ButtonAddressDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddressDelete.Click

        logIt("Ask to delete current address.")

        Try

            ' With no labels in the list there is nothing to delete, and no confirmation is shown.
            If ComboAddressType.Items.Count <= 0 Then Exit Sub

            If (LibraryGlobal.DialogMgnt.DialogYesNo(LanguageMgnt.GetFormMessage(Me.Name, 3) & vbCrLf & vbTab & ComboAddressType.SelectedItem.ToString(), , MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes) Then

                EmptyContactField()
                ' The label is read from SelectedItem before the item is removed, because removal
                ' changes the selection.
                RemoveAddress(ComboAddressType.SelectedItem.ToString())
                ComboAddressType.Items.Remove(ComboAddressType.SelectedItem)

                ' After a deletion the first remaining label becomes current and is shown; if none
                ' remain, the fields stay empty.
                If ComboAddressType.Items.Count > 0 Then
                    ComboAddressType.SelectedItem = ComboAddressType.Items(0)
                    DisplayAddressContact(ComboAddressType.SelectedItem.ToString)
                End If

            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- deleting address and fields operation failed." & "|" & ex.Message)
        End Try

    End Sub

#End Region

#Region "MapIt"

    Private Sub ButtonAddressMap_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddressMap.ButtonClick
        logIt("Ask to map...")
        Try

            ' A city is required for mapping; ZIP code, country and street are passed along even
            ' when empty.
            If Len(TextCity.Text) > 0 Then
                ZipCodeMgnt.LaunchGoogleMaps(TextCity.Text, TextZipCode.Text, ComboCountry.Text, TextStreet.Text)
            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- launching Google Maps operation failed: " & TextCity.Text & "|" & ex.Message, False)
        End Try

    End Sub

    Private Sub ButtonAddressMapGoogle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddressMapGoogle.Click
        logIt("Ask to google maps...")
        Try
            If Len(TextCity.Text) > 0 Then
                ZipCodeMgnt.LaunchGoogleMaps(TextCity.Text, TextZipCode.Text, ComboCountry.Text, TextStreet.Text)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- launching Google Maps operation failed." & "|" & ex.Message, False)
        End Try
    End Sub

    Private Sub ButtonAddressMapRequest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddressMapRequest.Click
        logIt("Ask to map request...")
        Try
            If Len(TextCity.Text) > 0 Then
                ' Same inputs and city requirement as the Google Maps buttons, sent to the other
                ' map service.
                ZipCodeMgnt.LaunchMapRequest(TextCity.Text, TextZipCode.Text, ComboCountry.Text, TextStreet.Text)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- launching MapRequest operation failed: " & TextCity.Text & "|" & ex.Message, False)
        End Try
    End Sub

#End Region

#Region "Control-paste"

    Private Sub TextGroupPro_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextGroup.TextChanged
        Try

            ' OK is enabled when either the group or the company name has text, so a record needs
            ' at least one of them.
            OK_Button.Enabled = (Len(TextGroup.Text) > 0 Or Len(TextCompany.Text) > 0)

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- changing text group operation failed" & "|" & ex.Message)
        End Try
    End Sub

    Private Sub TextCompany_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextCompany.Click
        Try

            OK_Button.Enabled = (Len(TextGroup.Text) > 0 Or Len(TextCompany.Text) > 0)
            ' The linked export option is enabled and disabled together with OK.
            OutlookLinkedExport.Enabled = OK_Button.Enabled
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- checking company name value operation failed." & "|" & ex.Message, False)
        End Try
    End Sub

    Private Sub TextCompanyPro_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextCompany.TextChanged
        Try

            OK_Button.Enabled = (Len(TextGroup.Text) > 0 Or Len(TextCompany.Text) > 0)

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- changing text company pro operation failed" & "|" & ex.Message)
        End Try
    End Sub

#End Region

#Region "Search-ZIP"

    Private Sub TextZipCodePro_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextZipCode.LostFocus

        Dim AZipCode As ZipCodeMgnt.ClassZipCode = Nothing
        Dim AList As Collection = Nothing

        ' Static, so the flag survives between calls. It blocks re-entry while a lookup is
        ' running, for instance when the choice dialog takes focus and the field loses focus
        ' again.
        Static searching As Boolean = False

        Try
            If searching Then Exit Sub

            logIt("Zip code field lost focus: " & TextZipCode.Text)

            ' A lookup runs only when ZIP data is loaded and a ZIP code was typed. The searching
            ' flag is set only inside this branch, so it is cleared only here or in the Catch.
            If Not theZipData Is Nothing And Len(TextZipCode.Text) > 0 Then

                searching = True

                AList = theZipData.GetIt(TextZipCode.Text, ZipCodeMgnt.ZipType.ZipCode, ZipCodeMgnt.ZipType.All)

                If Not AList Is Nothing Then
                    ' Collection items are 1-based. A count of 0 falls through both cases and
                    ' changes nothing.
                    Select Case AList.Count
                        Case 1
                            AZipCode = AList.Item(1)
                            ' City, state and country are filled only when the city is blank, so a
                            ' city the user typed is never overwritten by the lookup.
                            If Len(Trim(TextCity.Text)) <= 0 Then
                                TextCity.Text = AZipCode.aCity
                                ComboState.Text = AZipCode.aRegion
                                ComboCountry.Text = AZipCode.aCountry
                            End If
                        Case Is > 1
                            Dim CityList As New Collection
                            Dim AddText As String = Nothing

                            For Each AZipCode In AList
                                AddText = Nothing
                                ' Builds each choice line, e.g. city X with region R and country C
                                ' gives "X : R/C", region only gives "X : R", and no region or
                                ' country gives just "X".
                                If Len(AZipCode.aRegion) > 0 And Len(AZipCode.aCountry) > 0 Then AddText = "/"
                                If Len(Trim(AZipCode.aRegion & AZipCode.aCountry)) <= 0 Then
                                    AddText = Nothing
                                Else
                                    AddText = " : " & AZipCode.aRegion & AddText & AZipCode.aCountry
                                End If
                                CityList.Add(AZipCode.aCity & AddText)
                            Next

                            ' Index is applied directly to AList, so CityList must be built in the
                            ' same order as AList for the chosen line to match its record.
                            Dim Index As Integer = LibraryGlobal.DialogMgnt.DialogChoice(LanguageMgnt.GetFormMessage(Me.Name, 2), CityList, , , 1)
                            If Index > 0 Then
                                AZipCode = AList(Index)
                                If Len(Trim(TextCity.Text)) <= 0 Then
                                    TextCity.Text = AZipCode.aCity
                                    ComboState.Text = AZipCode.aRegion
                                    ComboCountry.Text = AZipCode.aCountry
                                End If
                            End If

                            CityList = Nothing
                    End Select
                End If

                searching = False
            End If

        Catch ex As Exception
            searching = False
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- searching city operation failed: " & TextZipCode.Text & "|" & ex.Message)
        Finally
            AList = Nothing
            AZipCode = Nothing
        End Try
    End Sub

    Private Sub TextCityPro_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextCity.LostFocus

        Dim AList As Collection = Nothing
        Dim AZipCode As ZipCodeMgnt.ClassZipCode = Nothing

        Static searching As Boolean = False

        Try
            If searching Then Exit Sub

            logIt("City field lost focus: " & TextCity.Text)

            If Not theZipData Is Nothing And Len(TextCity.Text) > 0 Then

                ' The city is upper-cased before the lookup when the ZIP data asks for it, so the
                ' search uses the same case as the text left in the field.
                If theZipData.AutoUpCaseCity Then TextCity.Text = UCase(TextCity.Text)

                ' The reverse lookup runs only when no ZIP code has been entered, so an existing
                ' ZIP code is never replaced.
                If Len(TextZipCode.Text) <= 0 Then

                    searching = True

                    AList = theZipData.GetIt(TextCity.Text, ZipCodeMgnt.ZipType.City, ZipCodeMgnt.ZipType.All)
                    If Not AList Is Nothing Then
                        Select Case AList.Count
                            Case 1
                                AZipCode = AList.Item(1)
                                If Len(Trim(TextZipCode.Text)) <= 0 Then
                                    TextZipCode.Text = AZipCode.aZipCode
                                    ComboState.Text = AZipCode.aRegion
                                    ComboCountry.Text = AZipCode.aCountry
                                End If
                            ' Several ZIP codes share this city. Each choice line is the ZIP code
                            ' followed by the same region/country suffix the ZIP lookup uses.
                            Case Is > 1
                                Dim ZipCodeList As New Collection
                                Dim AddText As String = Nothing

                                For Each AZipCode In AList
                                    AddText = Nothing
                                    If Len(AZipCode.aRegion) > 0 And Len(AZipCode.aCountry) > 0 Then AddText = "/"
                                    If Len(Trim(AZipCode.aRegion & AZipCode.aCountry)) <= 0 Then
                                        AddText = Nothing
                                    Else
                                        AddText = " : " & AZipCode.aRegion & AddText & AZipCode.aCountry
                                    End If
                                    ZipCodeList.Add(AZipCode.aZipCode & AddText)
                                Next

                                Dim Index As Integer = LibraryGlobal.DialogMgnt.DialogChoice(LanguageMgnt.GetClassLabel("Company", 22), ZipCodeList, , , 1)
                                If Index > 0 Then
                                    AZipCode = AList.Item(Index)
                                    ' Unlike the single-match case, the ZIP code, state and
                                    ' country are set without a blank check; the ZIP code is
                                    ' already known to be empty from the test above.
                                    TextZipCode.Text = AZipCode.aZipCode
                                    ComboState.Text = AZipCode.aRegion
                                    ComboCountry.Text = AZipCode.aCountry
                                End If

                                ZipCodeList = Nothing
                        End Select
                    End If

                    searching = False
                End If
            End If

        Catch ex As Exception
            searching = False
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- searching zipcode operation failed: " & TextCity.Text & "|" & ex.Message)
        Finally
            AList = Nothing
            AZipCode = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the city, ZIP and street fields. CheckAddressBefore becomes True only while no
    ''' address label is shown, and False as soon as one is.
    ''' </summary>
    Private Sub TextCity_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextCity.TextChanged, TextZipCode.TextChanged, TextStreet.TextChanged
        Try

            CheckAddressBefore = Not (Len(ComboAddressType.Text) > 0)

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- changing text operation failed." & "|" & ex.Message)
        End Try

    End Sub

    Private Sub ButtonDisplayZipcod_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDisplayZipcod.Click

        Try
            ' Busy is paired with NotBusy in the Finally block, so the busy state is always
            ' released, even when an error occurs.
            LibraryGlobal.BusyMgnt.Busy()

            logIt("Ask to display zipcode Window.")

            If Not theZipData Is Nothing Then
                Dim AZipCode As New ZipCodeMgnt.ClassZipCode(logActivity)
                ' The lookup window fills the passed record, and all four fields are then
                ' overwritten from it, including ones that already held text.
                theZipData.Display(True, AZipCode)
                If Not AZipCode Is Nothing Then
                    TextZipCode.Text = AZipCode.aZipCode
                    TextCity.Text = AZipCode.aCity
                    ComboState.Text = AZipCode.aRegion
                    ComboCountry.Text = AZipCode.aCountry
                End If
                AZipCode = Nothing
            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- displaying zipcode operation failed." & "|" & ex.Message)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try

    End Sub

#End Region

#Region "ZIP-Selection"

    Private Sub ComboCountryPro_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboCountry.SelectedValueChanged

        Try
            logIt("Country selection list")

            If Not theZipData Is Nothing And Len(ComboCountry.Text) > 0 Then

                Dim thecollection As Collection = Nothing

                ' Each country change rebuilds the state list from scratch. If there is no ZIP
                ' data or no country, the existing items are left in place.
                ComboState.Items.Clear()

                thecollection = theZipData.GetIt(ComboCountry.Text, ZipCodeMgnt.ZipType.Country, ZipCodeMgnt.ZipType.Region)

                If Not thecollection Is Nothing Then
                    For Each aRegion As String In thecollection
                        ' Blank regions and repeats are skipped, so each region appears once, in
                        ' first-seen order.
                        If Len(aRegion) > 0 AndAlso Not ComboState.Items.Contains(aRegion) Then
                            ComboState.Items.Add(aRegion)
                        End If
                    Next
                End If

            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- country selection failed" & "|" & ex.Message)
        End Try
    End Sub

#End Region

#Region "Notes"

    Private Sub ButtonNotesDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonNotesDate.Click

        Try

            ' The notes text box is handed to the shared helper, which does the inserting.
            LibraryGlobal.DialogMgnt.InsertNotesFromDate(TextNotes)

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- date adding operation failed" & "|" & ex.Message)
        End Try

    End Sub

    Private Sub ButtonNotesFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonNotesFile.Click
        Try
            LibraryGlobal.DialogMgnt.InsertNotesFromFile(TextNotes)
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- adding file operation failed." & "|" & ex.Message)
        End Try
    End Sub


#End Region

#Region "Logo"

    ''' <summary>
    ''' Shared by the double-click and menu entry points. The picture is loaded straight into
    ''' PictureLogo, and a Boolean reports success.
    ''' </summary>
    Private Sub LoadLogoFromFile()

        Dim LogoImage As LibraryGlobal.GraphicsMgnt.ThumbnailOfFile = Nothing

        Try

            LogoImage = New LibraryGlobal.GraphicsMgnt.ThumbnailOfFile(Nothing, logActivity)

            If LogoImage Is Nothing Then Exit Sub

            If LogoImage.LoadLogoFromFile(PictureLogo, "Photo") Then

                ' Images wider or taller than 300 pixels are still kept; the user is only warned
                ' and shown the actual size, for example "… 640x480".
                If PictureLogo.Image.Width > 300 Or PictureLogo.Image.Height > 300 Then
                    LibraryGlobal.DialogMgnt.DialogMessage(LibraryGlobal.LanguageMgnt.GetMessage(56) & " " & PictureLogo.Image.Width & "x" & PictureLogo.Image.Height)
                End If

            Else
                logIt("Unable to load image from file.")
            End If

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- adding logo operation failed." & "|" & ex.Message)
        Finally

            LogoImage = Nothing
        End Try

    End Sub

    Private Sub PictureLogo_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles PictureLogo.DoubleClick
        Try

            LoadLogoFromFile()

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- reading logo operation failed." & "|" & ex.Message)
        End Try

    End Sub

    Private Sub MenuLogoLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuLogoLoad.Click
        Try
            LoadLogoFromFile()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- loading logo operation failed." & "|" & ex.Message)
        End Try

    End Sub

    Private Sub MenuLogoClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuLogoClear.Click
        Try

            logIt("Ask to clear current logo")

            ' After confirmation, the image, its file location and its Tag are all cleared
            ' together, so no path or tag is left behind from the old logo.
            If LibraryGlobal.DialogMgnt.DialogTrueFalse(LanguageMgnt.GetMessage(69)) Then
                PictureLogo.ImageLocation = Nothing
                PictureLogo.Image = Nothing
                PictureLogo.Tag = Nothing
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- clearing logo operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub PictureLogo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureLogo.Click

    End Sub

#End Region

#Region "Star"

    Private Sub ButtonStar1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonStar1.Click
        Try

            logIt("Set to rank 1")

            ' ImageIndex toggles between 0 and 1: any non-zero value becomes 0, and 0 becomes 1.
            ' Clicking star 1 always resets stars 2 to 4 to 0.
            ButtonStar1.ImageIndex = If(ButtonStar1.ImageIndex <> 0, 0, 1)
            ButtonStar2.ImageIndex = 0
            ButtonStar3.ImageIndex = 0
            ButtonStar4.ImageIndex = 0

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- ranking button 1 operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonStar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonStar2.Click
        Try

            logIt("Set to rank 2")

            ' Star 2 toggles itself. When it turns on, star 1 is forced to 1 as well; when it
            ' turns off, star 1 keeps its value. For example, from all 0, one click gives stars 1
            ' and 2 = 1, and a second click gives star 2 = 0 with star 1 still 1. Stars 3 and 4
            ' are always reset to 0.
            ButtonStar2.ImageIndex = If(ButtonStar2.ImageIndex <> 0, 0, 1)
            ButtonStar1.ImageIndex = If(ButtonStar2.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar3.ImageIndex = 0
            ButtonStar4.ImageIndex = 0

        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- ranking button 2 operation failed." & "|" & ex.Message)
        End Try
    End Sub


#End Region

End Class
