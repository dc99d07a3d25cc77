Namespace LibraryGlobal

    ''' <summary>String helpers: parts before and after a separator, search, case, clean keys, durations.</summary>
    Public Module StringMgnt

        ''' <summary>Text after the first theSeparator; empty when it is missing.</summary>
        Public Function StrAfter(theValue As String, theSeparator As String) As String
            If Len(theValue) <= 0 OrElse Len(theSeparator) <= 0 Then Return ""
            Dim thePosition As Integer = theValue.IndexOf(theSeparator, StringComparison.Ordinal)
            Return If(thePosition < 0, "", theValue.Substring(thePosition + theSeparator.Length))
        End Function

        ''' <summary>Text before the first theSeparator; the whole text when it is missing.</summary>
        Public Function StrBefore(theValue As String, theSeparator As String) As String
            If Len(theValue) <= 0 Then Return ""
            If Len(theSeparator) <= 0 Then Return theValue
            Dim thePosition As Integer = theValue.IndexOf(theSeparator, StringComparison.Ordinal)
            Return If(thePosition < 0, theValue, theValue.Substring(0, thePosition))
        End Function

        ''' <summary>Text after the last theSeparator; the whole text when it is missing.</summary>
        Public Function StrLast(theValue As String, theSeparator As Char) As String
            If Len(theValue) <= 0 Then Return ""
            Return theValue.Substring(theValue.LastIndexOf(theSeparator) + 1)
        End Function

        ''' <summary>True when theValue holds theText, starting before position maxPosition when it is above 0.</summary>
        Public Function StrIn(theValue As String, theText As String, Optional ignoreCase As Boolean = False, Optional maxPosition As Integer = 0) As Boolean
            If Len(theValue) <= 0 OrElse Len(theText) <= 0 Then Return False
            Dim thePosition As Integer = theValue.IndexOf(theText, If(ignoreCase, StringComparison.CurrentCultureIgnoreCase, StringComparison.CurrentCulture))
            Return thePosition >= 0 AndAlso (maxPosition <= 0 OrElse thePosition < maxPosition)
        End Function

        ''' <summary>True when theValue holds one of theTexts.</summary>
        Public Function StrIn(theValue As String, theTexts As String(), Optional ignoreCase As Boolean = False) As Boolean
            If theTexts Is Nothing Then Return False
            Return theTexts.Any(Function(t) StrIn(theValue, t, ignoreCase))
        End Function

        ''' <summary>Each word starting with a capital, the rest lower case ("jean-marc DUPONT" gives "Jean-Marc Dupont").</summary>
        Public Function TitleCase(theValue As String) As String
            If Len(theValue) <= 0 Then Return theValue
            Return Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(theValue.ToLower)
        End Function

        ''' <summary>
        ''' Key made of a label: accented letters without their accents, every other character that is not a letter, a digit or "_" replaced by theReplacement.
        ''' </summary>
        Public Function ReplaceExtraChar(theValue As String, theReplacement As String) As String
            If Len(theValue) <= 0 Then Return ""
            Dim theKey As New Text.StringBuilder
            For Each c As Char In theValue.Normalize(Text.NormalizationForm.FormD)
                Select Case Globalization.CharUnicodeInfo.GetUnicodeCategory(c)
                    Case Globalization.UnicodeCategory.NonSpacingMark
                    Case Else
                        If (c < ChrW(128) AndAlso Char.IsLetterOrDigit(c)) OrElse c = "_"c Then theKey.Append(c) Else theKey.Append(theReplacement)
                End Select
            Next
            Return theKey.ToString
        End Function

        ''' <summary>Duration or time "h:m:s" written "hh:mm:ss"; Nothing gives the time of now.</summary>
        Public Function FormatDurationLong(theDuration As String) As String
            If Len(theDuration) <= 0 Then Return Now.ToString("HH:mm:ss")
            Dim theParts As Integer() = Split(theDuration, ":").Select(Function(p) If(IsNumeric(p), CInt(p), 0)).ToArray
            Dim theSeconds As Long = 0
            For Each thePart As Integer In theParts
                theSeconds = theSeconds * 60 + thePart
            Next
            Return String.Format("{0:00}:{1:00}:{2:00}", theSeconds \ 3600, (theSeconds \ 60) Mod 60, theSeconds Mod 60)
        End Function

        ''' <summary>theText repeated theCount times.</summary>
        Public Function StringChar(theText As String, theCount As Integer) As String
            If Len(theText) <= 0 OrElse theCount <= 0 Then Return ""
            Return String.Concat(Enumerable.Repeat(theText, theCount))
        End Function

        ''' <summary>Position (from 0) of the first match of thePattern in theValue from startIndex, -1 when none.</summary>
        Public Function InStrRegex(startIndex As Integer, theValue As String, thePattern As String, theOptions As Text.RegularExpressions.RegexOptions) As Integer
            If theValue Is Nothing OrElse thePattern Is Nothing OrElse startIndex > theValue.Length Then Return -1
            Dim theMatch As Text.RegularExpressions.Match = New Text.RegularExpressions.Regex(thePattern, theOptions).Match(theValue, Math.Max(startIndex, 0))
            Return If(theMatch.Success, theMatch.Index, -1)
        End Function

        ''' <summary>True when theValue is made of letters only (not empty).</summary>
        Public Function IsLetter(theValue As String) As Boolean
            Return Len(theValue) > 0 AndAlso theValue.All(Function(c) Char.IsLetter(c))
        End Function

    End Module

End Namespace
