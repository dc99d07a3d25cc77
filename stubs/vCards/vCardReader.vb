' Stand-in for the Thought.vCards library (outside code that can't be had here): the reader that
' turns vCard text (2.1, 3.0 or 4.0: folded lines, quoted-printable, base64, escapes) into a vCard.

Namespace Thought.vCards

    ''' <summary>
    ''' Parses the first BEGIN:VCARD ... END:VCARD block of a text into a card.
    ''' </summary>
    Friend NotInheritable Class vCardReader

        ''' <summary>
        ''' One content line: its name, its TYPE values, its other parameters and its raw value.
        ''' </summary>
        Private Class ContentLine
            Public Name As String
            Public Types As New List(Of String)
            Public Params As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Public Value As String

            Public Function Param(key As String) As String
                Dim theValue As String = Nothing
                Params.TryGetValue(key, theValue)
                Return If(theValue, "")
            End Function
        End Class

        ''' <summary>
        ''' Fills the card from the text; lines before the first BEGIN:VCARD and after its END are
        ''' ignored, and so are properties the card does not keep.
        ''' </summary>
        Public Shared Sub Read(card As vCard, text As String)
            ' Unlike Thought.vCards, where vCardReader is a public abstract base with a ReadInto
            ' method over a TextReader and vCardStandardReader does the parsing, this stub reads a
            ' whole string in one shared method and records no warnings for lines it cannot use.
            Dim inCard As Boolean = False
            For Each theRawLine As String In Unfold(text)
                Dim theLine As ContentLine = Parse(theRawLine)
                If theLine Is Nothing Then Continue For
                If theLine.Name = "BEGIN" Then
                    inCard = True
                ElseIf theLine.Name = "END" Then
                    If inCard Then Exit For
                ElseIf inCard Then
                    SetProperty(card, theLine)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Joins folded lines (a leading space or tab), quoted-printable soft line breaks (a
        ''' trailing "=") and vCard 2.1 base64 blocks (lines up to an empty line) into logical lines.
        ''' </summary>
        Private Shared Function Unfold(text As String) As List(Of String)
            Dim theLines As String() = text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
            Dim theResult As New List(Of String)
            Dim i As Integer = 0
            While i < theLines.Length
                Dim theLine As String = theLines(i)
                i += 1
                If theLine.Trim.Length = 0 Then Continue While
                If theLine.Split(":"c)(0).ToUpperInvariant.Contains("QUOTED-PRINTABLE") Then
                    Do While theLine.EndsWith("=") AndAlso i < theLines.Length
                        theLine = theLine.Substring(0, theLine.Length - 1) & theLines(i)
                        i += 1
                    Loop
                    theResult.Add(theLine)
                    Continue While
                End If
                Do While i < theLines.Length AndAlso theLines(i).Length > 0 AndAlso (theLines(i)(0) = " "c OrElse theLines(i)(0) = ControlChars.Tab)
                    theLine &= theLines(i).Substring(1)
                    i += 1
                Loop
                If theLine.Split(":"c)(0).ToUpperInvariant.Contains("BASE64") Then
                    Do While i < theLines.Length AndAlso theLines(i).Trim.Length > 0 AndAlso Not theLines(i).Contains(":")
                        theLine &= theLines(i).Trim
                        i += 1
                    Loop
                End If
                theResult.Add(theLine)
            End While
            Return theResult
        End Function

        ''' <summary>
        ''' Splits "group.NAME;PARAM=a,b;BARE:value" into its parts; Nothing for a line without a
        ''' colon. Bare parameters of vCard 2.1 are TYPE values, or the encoding when they name one.
        ''' </summary>
        Private Shared Function Parse(line As String) As ContentLine
            Dim theColon As Integer = line.IndexOf(":"c)
            If theColon <= 0 Then Return Nothing
            Dim theParts As String() = line.Substring(0, theColon).Split(";"c)
            Dim theResult As New ContentLine With {.Value = line.Substring(theColon + 1)}
            theResult.Name = theParts(0).Substring(theParts(0).LastIndexOf("."c) + 1).Trim.ToUpperInvariant
            For i As Integer = 1 To theParts.Length - 1
                Dim theParam As String = theParts(i).Trim
                Dim theEqual As Integer = theParam.IndexOf("="c)
                If theEqual < 0 Then
                    Select Case theParam.ToUpperInvariant
                        Case "QUOTED-PRINTABLE", "BASE64", "B"
                            theResult.Params("ENCODING") = theParam
                        Case Else
                            theResult.Types.Add(theParam.ToUpperInvariant)
                    End Select
                Else
                    Dim theKey As String = theParam.Substring(0, theEqual).Trim.ToUpperInvariant
                    Dim theValue As String = theParam.Substring(theEqual + 1).Trim.Trim(""""c)
                    If theKey = "TYPE" Then
                        For Each theType As String In theValue.Split(","c)
                            theResult.Types.Add(theType.Trim.ToUpperInvariant)
                        Next
                    Else
                        theResult.Params(theKey) = theValue
                    End If
                End If
            Next
            If theResult.Param("ENCODING").ToUpperInvariant = "QUOTED-PRINTABLE" Then
                theResult.Value = DecodeQuotedPrintable(theResult.Value, theResult.Param("CHARSET"))
            End If
            Return theResult
        End Function

        ''' <summary>
        ''' Copies one content line into the card.
        ''' </summary>
        Private Shared Sub SetProperty(card As vCard, line As ContentLine)
            Select Case line.Name
                Case "N"
                    Dim theNames As List(Of String) = SplitValue(line.Value, ";"c, 5)
                    card.FamilyName = theNames(0)
                    card.GivenName = theNames(1)
                    card.AdditionalNames = theNames(2)
                    card.NamePrefix = theNames(3)
                    card.NameSuffix = theNames(4)
                Case "NICKNAME"
                    card.Nicknames.AddRange(SplitValue(line.Value, ","c, 0).Where(Function(n) n.Length > 0))
                Case "CATEGORIES"
                    card.Categories.AddRange(SplitValue(line.Value, ","c, 0).Where(Function(n) n.Length > 0))
                Case "ORG"
                    Dim theUnits As List(Of String) = SplitValue(line.Value, ";"c, 3)
                    card.Organization = theUnits(0)
                    card.Department = theUnits(1)
                    card.Office = theUnits(2)
                Case "TITLE"
                    card.Title = Unescape(line.Value)
                Case "ROLE"
                    card.Role = Unescape(line.Value)
                Case "MAILER"
                    card.Mailer = Unescape(line.Value)
                Case "NOTE"
                    card.Notes.Add(Unescape(line.Value))
                Case "CLASS"
                    card.AccessClassification = If(line.Value.Trim.ToUpperInvariant = "PUBLIC", vCardAccessClassification.Public, vCardAccessClassification.Private)
                Case "X-GENDER", "GENDER"
                    Select Case line.Value.Trim.ToUpperInvariant
                        Case "M", "MALE"
                            card.Gender = vCardGender.Male
                        Case "F", "FEMALE"
                            card.Gender = vCardGender.Female
                    End Select
                Case "BDAY"
                    card.BirthDate = ParseDate(line.Value)
                Case "REV"
                    card.RevisionDate = ParseDate(line.Value)
                Case "GEO"
                    Dim theCoordinates As String() = line.Value.Trim.Replace("geo:", "").Split(";"c, ","c)
                    Dim theLatitude, theLongitude As Single
                    If theCoordinates.Length = 2 AndAlso Single.TryParse(theCoordinates(0), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, theLatitude) _
                        AndAlso Single.TryParse(theCoordinates(1), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, theLongitude) Then
                        card.Latitude = theLatitude
                        card.Longitude = theLongitude
                    End If
                Case "ADR"
                    Dim theParts As List(Of String) = SplitValue(line.Value, ";"c, 7)
                    card.DeliveryAddresses.Add(New vCardDeliveryAddress With {
                        .AddressType = CType(ParseTypes(line.Types, GetType(vCardDeliveryAddressTypes)), vCardDeliveryAddressTypes),
                        .Street = theParts(2), .City = theParts(3), .Region = theParts(4), .PostalCode = theParts(5), .Country = theParts(6)})
                Case "TEL"
                    card.Phones.Add(New vCardPhone With {
                        .FullNumber = Unescape(line.Value).Trim,
                        .PhoneType = CType(ParseTypes(line.Types, GetType(vCardPhoneTypes)), vCardPhoneTypes)})
                Case "EMAIL"
                    Dim theEmail As New vCardEmailAddress(Unescape(line.Value).Trim, vCardEmailAddressType.Internet)
                    For Each theType As String In line.Types
                        Dim theService As vCardEmailAddressType
                        If theType.Length > 0 AndAlso Char.IsLetter(theType(0)) AndAlso [Enum].TryParse(theType, True, theService) Then
                            theEmail.EmailType = theService
                            Exit For
                        End If
                    Next
                    card.EmailAddresses.Add(theEmail)
                Case "URL"
                    card.Websites.Add(New vCardWebsite(Unescape(line.Value).Trim))
                Case "SOURCE"
                    card.Sources.Add(New vCardSource With {.Uri = Unescape(line.Value).Trim, .Context = line.Param("CONTEXT")})
                Case "PHOTO", "LOGO"
                    Dim theData As String = line.Value.Trim
                    Dim theEncoding As String = line.Param("ENCODING").ToUpperInvariant
                    If theData.StartsWith("data:", StringComparison.OrdinalIgnoreCase) AndAlso theData.Contains(";base64,") Then
                        card.Photos.Add(New vCardPhoto(Convert.FromBase64String(theData.Substring(theData.IndexOf(";base64,") + 8))))
                    ElseIf theEncoding = "BASE64" OrElse theEncoding = "B" Then
                        card.Photos.Add(New vCardPhoto(Convert.FromBase64String(theData)))
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Combines the type names of a line into a flags value of the enum: "X-COM1" is X_COM1,
        ''' "DOM" is Domestic and "PREF" is Preferred; unknown names are left out.
        ''' </summary>
        Private Shared Function ParseTypes(types As List(Of String), enumType As Type) As Integer
            Dim theResult As Integer = 0
            For Each theType As String In types
                Dim theName As String = theType.Replace("-", "_")
                If theName = "DOM" Then theName = "Domestic"
                If theName = "PREF" Then theName = "Preferred"
                If theName.Length = 0 OrElse Not Char.IsLetter(theName(0)) Then Continue For
                Dim theMember As String = [Enum].GetNames(enumType).FirstOrDefault(Function(n) String.Equals(n, theName, StringComparison.OrdinalIgnoreCase))
                If theMember IsNot Nothing Then theResult = theResult Or CInt([Enum].Parse(enumType, theMember))
            Next
            Return theResult
        End Function

        ''' <summary>
        ''' Splits a value on a separator not escaped by a backslash and unescapes each part; the
        ''' list holds at least count parts (empty strings for those missing).
        ''' </summary>
        Private Shared Function SplitValue(value As String, separator As Char, count As Integer) As List(Of String)
            Dim theParts As New List(Of String)
            Dim theStart As Integer = 0
            Dim i As Integer = 0
            While i < value.Length
                If value(i) = "\"c Then
                    i += 1
                ElseIf value(i) = separator Then
                    theParts.Add(Unescape(value.Substring(theStart, i - theStart)).Trim)
                    theStart = i + 1
                End If
                i += 1
            End While
            theParts.Add(Unescape(value.Substring(Math.Min(theStart, value.Length))).Trim)
            While theParts.Count < count
                theParts.Add("")
            End While
            Return theParts
        End Function

        ''' <summary>
        ''' Replaces the escapes \n, \N, \, \; and \\ of a text value.
        ''' </summary>
        Private Shared Function Unescape(value As String) As String
            Dim theResult As New Text.StringBuilder
            Dim i As Integer = 0
            While i < value.Length
                If value(i) = "\"c AndAlso i + 1 < value.Length Then
                    i += 1
                    theResult.Append(If(value(i) = "n"c OrElse value(i) = "N"c, vbCrLf, value(i).ToString))
                Else
                    theResult.Append(value(i))
                End If
                i += 1
            End While
            Return theResult.ToString
        End Function

        ''' <summary>
        ''' Decodes quoted-printable text with the charset named (UTF-8 when none is named).
        ''' </summary>
        Private Shared Function DecodeQuotedPrintable(value As String, charset As String) As String
            Dim theBytes As New List(Of Byte)
            Dim i As Integer = 0
            While i < value.Length
                Dim theCode As Integer
                If value(i) = "="c AndAlso i + 2 < value.Length AndAlso
                    Integer.TryParse(value.Substring(i + 1, 2), Globalization.NumberStyles.HexNumber, Nothing, theCode) Then
                    theBytes.Add(CByte(theCode))
                    i += 3
                Else
                    theBytes.AddRange(Text.Encoding.UTF8.GetBytes(value(i).ToString))
                    i += 1
                End If
            End While
            Dim theEncoding As Text.Encoding = Text.Encoding.UTF8
            If charset.Length > 0 Then
                Try
                    theEncoding = Text.Encoding.GetEncoding(charset)
                Catch ex As ArgumentException
                    theEncoding = Text.Encoding.UTF8
                End Try
            End If
            Return theEncoding.GetString(theBytes.ToArray)
        End Function

        ''' <summary>
        ''' Reads a date or date-time of a card: "2024-03-05", "20240305", "2024-03-05T14:07:09Z"
        ''' and their like. A time with Z, or without a zone, is taken as UTC. Nothing when unreadable.
        ''' </summary>
        Private Shared Function ParseDate(value As String) As Date?
            Dim theFormats As String() = {"yyyy-MM-dd", "yyyyMMdd", "yyyy-MM-ddTHH:mm:ss", "yyyyMMddTHHmmss", "yyyy-MM-ddTHH:mm:ssZ",
                                          "yyyyMMddTHHmmssZ", "yyyy-MM-ddTHH:mm:ss.fffZ", "yyyy-MM-ddTHH:mm:sszzz", "yyyyMMddTHHmmsszzz"}
            Dim theDate As Date
            If Date.TryParseExact(value.Trim, theFormats, Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.AssumeUniversal Or Globalization.DateTimeStyles.AdjustToUniversal, theDate) Then
                Return theDate
            End If
            Return Nothing
        End Function

    End Class

End Namespace
