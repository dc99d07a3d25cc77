' Stand-in for the Thought.vCards library (outside code that can't be had here): the writers that
' save a vCard as a vCard 3.0 file (UTF-8, escaped values, long lines folded).

Namespace Thought.vCards

    ''' <summary>
    ''' Base of the card writers: writes a card to a text writer or to a file.
    ''' </summary>
    Public MustInherit Class vCardWriter
        Public Property Options As vCardStandardWriterOptions

        ''' <summary>
        ''' Writes the card to the text writer.
        ''' </summary>
        Public MustOverride Sub Write(card As vCard, output As TextWriter)

        ''' <summary>
        ''' Writes the card to the file (UTF-8 without a byte order mark), replacing it.
        ''' </summary>
        Public Sub Write(card As vCard, filename As String)
            Using theWriter As New StreamWriter(filename, False, New Text.UTF8Encoding(False))
                Write(card, theWriter)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Writes vCard 3.0 text. Empty fields are left out.
    ''' </summary>
    Public Class vCardStandardWriter
        Inherits vCardWriter

        ''' <summary>
        ''' Writes the card as one BEGIN:VCARD ... END:VCARD block.
        ''' </summary>
        Public Overrides Sub Write(card As vCard, output As TextWriter)
            Dim theLines As New List(Of String) From {"BEGIN:VCARD", "VERSION:3.0"}
            theLines.Add("N:" & Join(";"c, card.FamilyName, card.GivenName, card.AdditionalNames, card.NamePrefix, card.NameSuffix))
            theLines.Add("FN:" & Escape(String.Join(" ", {card.NamePrefix, card.GivenName, card.AdditionalNames, card.FamilyName, card.NameSuffix}.Where(Function(n) Len(n) > 0))))
            If card.Nicknames.Count > 0 Then theLines.Add("NICKNAME:" & Join(","c, card.Nicknames.ToArray))
            If card.BirthDate.HasValue Then theLines.Add("BDAY:" & card.BirthDate.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
            If card.Gender <> vCardGender.Unknown Then theLines.Add("X-GENDER:" & card.Gender.ToString)
            For Each theAddress As vCardDeliveryAddress In card.DeliveryAddresses
                theLines.Add("ADR" & TypeParameter(theAddress.AddressType, AddressTypeNames) & ":" &
                             Join(";"c, "", "", theAddress.Street, theAddress.City, theAddress.Region, theAddress.PostalCode, theAddress.Country))
            Next
            For Each thePhone As vCardPhone In card.Phones
                theLines.Add("TEL" & TypeParameter(thePhone.PhoneType, PhoneTypeNames) & ":" & Escape(thePhone.FullNumber))
            Next
            For Each theEmail As vCardEmailAddress In card.EmailAddresses
                theLines.Add("EMAIL;TYPE=" & theEmail.EmailType.ToString.ToUpperInvariant & ":" & Escape(theEmail.Address))
            Next
            If Len(card.Mailer) > 0 Then theLines.Add("MAILER:" & Escape(card.Mailer))
            If card.Latitude <> 0 OrElse card.Longitude <> 0 Then
                theLines.Add("GEO:" & card.Latitude.ToString("R", Globalization.CultureInfo.InvariantCulture) & ";" &
                             card.Longitude.ToString("R", Globalization.CultureInfo.InvariantCulture))
            End If
            If Len(card.Title) > 0 Then theLines.Add("TITLE:" & Escape(card.Title))
            If Len(card.Role) > 0 Then theLines.Add("ROLE:" & Escape(card.Role))
            Dim theUnits As New List(Of String) From {card.Organization, card.Department, card.Office}
            While theUnits.Count > 1 AndAlso Len(theUnits(theUnits.Count - 1)) = 0
                theUnits.RemoveAt(theUnits.Count - 1)
            End While
            If Len(theUnits(0)) > 0 OrElse theUnits.Count > 1 Then theLines.Add("ORG:" & Join(";"c, theUnits.ToArray))
            If card.Categories.Count > 0 Then theLines.Add("CATEGORIES:" & Join(","c, card.Categories.ToArray))
            For Each theNote As vCardNote In card.Notes
                theLines.Add("NOTE:" & Escape(theNote.Text))
            Next
            For Each theSource As vCardSource In card.Sources
                theLines.Add("SOURCE" & If(Len(theSource.Context) > 0, ";CONTEXT=" & theSource.Context, "") & ":" & theSource.Uri)
            Next
            For Each theWebsite As vCardWebsite In card.Websites
                theLines.Add("URL:" & theWebsite.Url)
            Next
            If card.AccessClassification = vCardAccessClassification.Private Then theLines.Add("CLASS:PRIVATE")
            If card.RevisionDate.HasValue Then
                theLines.Add("REV:" & card.RevisionDate.Value.ToUniversalTime.ToString("yyyy-MM-dd'T'HH:mm:ss'Z'", Globalization.CultureInfo.InvariantCulture))
            End If
            For Each thePhoto As vCardPhoto In card.Photos
                theLines.Add("PHOTO;ENCODING=b;TYPE=" & thePhoto.ImageType & ":" & Convert.ToBase64String(thePhoto.Data))
            Next
            theLines.Add("END:VCARD")
            For Each theLine As String In theLines
                ' Lines longer than 75 characters are folded: the rest follows on lines that start
                ' with a space.
                output.Write(theLine.Substring(0, Math.Min(75, theLine.Length)) & vbCrLf)
                For i As Integer = 75 To theLine.Length - 1 Step 74
                    output.Write(" " & theLine.Substring(i, Math.Min(74, theLine.Length - i)) & vbCrLf)
                Next
            Next
        End Sub

        Private Shared ReadOnly AddressTypeNames As New Dictionary(Of Integer, String) From {
            {vCardDeliveryAddressTypes.Domestic, "DOM"}, {vCardDeliveryAddressTypes.International, "INTL"},
            {vCardDeliveryAddressTypes.Postal, "POSTAL"}, {vCardDeliveryAddressTypes.Parcel, "PARCEL"},
            {vCardDeliveryAddressTypes.Home, "HOME"}, {vCardDeliveryAddressTypes.Work, "WORK"},
            {vCardDeliveryAddressTypes.Preferred, "PREF"}, {vCardDeliveryAddressTypes.Other, "OTHER"},
            {vCardDeliveryAddressTypes.X_BUSINESS_2, "X-BUSINESS-2"}, {vCardDeliveryAddressTypes.X_BUSINESS_3, "X-BUSINESS-3"}}

        Private Shared ReadOnly PhoneTypeNames As New Dictionary(Of Integer, String) From {
            {vCardPhoneTypes.BBS, "BBS"}, {vCardPhoneTypes.Car, "CAR"}, {vCardPhoneTypes.Cellular, "CELL"},
            {vCardPhoneTypes.Fax, "FAX"}, {vCardPhoneTypes.Home, "HOME"}, {vCardPhoneTypes.ISDN, "ISDN"},
            {vCardPhoneTypes.MessagingService, "MSG"}, {vCardPhoneTypes.Modem, "MODEM"}, {vCardPhoneTypes.Pager, "PAGER"},
            {vCardPhoneTypes.Preferred, "PREF"}, {vCardPhoneTypes.Video, "VIDEO"}, {vCardPhoneTypes.Voice, "VOICE"},
            {vCardPhoneTypes.Work, "WORK"}, {vCardPhoneTypes.Pcs, "PCS"}, {vCardPhoneTypes.Tty, "TTY"},
            {vCardPhoneTypes.X_COM1, "X-COM1"}, {vCardPhoneTypes.X_COM2, "X-COM2"}}

        ''' <summary>
        ''' ";TYPE=HOME,VOICE" for the flags set in the value, or "" when none is set.
        ''' </summary>
        Private Shared Function TypeParameter(value As Integer, names As Dictionary(Of Integer, String)) As String
            Dim theTypes As String() = names.Where(Function(n) (value And n.Key) = n.Key).Select(Function(n) n.Value).ToArray
            Return If(theTypes.Length > 0, ";TYPE=" & String.Join(",", theTypes), "")
        End Function

        ''' <summary>
        ''' Escapes each part and joins them with the separator.
        ''' </summary>
        Private Shared Function Join(separator As Char, ParamArray parts As String()) As String
            Return String.Join(separator, parts.Select(Function(p) Escape(p)))
        End Function

        ''' <summary>
        ''' Escapes backslashes, commas, semicolons and line breaks of a text value.
        ''' </summary>
        Private Shared Function Escape(value As String) As String
            If value Is Nothing Then Return ""
            Return value.Replace("\", "\\").Replace(",", "\,").Replace(";", "\;").Replace(vbCrLf, "\n").Replace(vbLf, "\n").Replace(vbCr, "\n")
        End Function

    End Class

End Namespace
