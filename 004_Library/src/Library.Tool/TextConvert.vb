Namespace Library.Tool

    ''' <summary>
    ''' Text encodings.
    ''' </summary>
    Public NotInheritable Class TextConvert

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Encodes a text as quoted-printable (RFC 2045) over its Windows-1252 bytes: line ends become
        ''' =0D=0A, so the value stays on one logical line, with soft line breaks past 76 characters.
        ''' </summary>
        ''' <param name="theText">Text to encode.</param>
        ''' <returns>The encoded text.</returns>
        Public Shared Function EncodeQuotedPrintable(ByVal theText As String) As String
            Dim theBytes As Byte() = Text.Encoding.GetEncoding(1252).GetBytes(If(theText, ""))
            Dim theResult As New Text.StringBuilder
            Dim lineLength As Integer = 0
            For index As Integer = 0 To theBytes.Length - 1
                Dim theByte As Byte = theBytes(index)
                Dim thePiece As String
                If (theByte >= 33 AndAlso theByte <= 126 AndAlso theByte <> 61) OrElse ((theByte = 32 OrElse theByte = 9) AndAlso index < theBytes.Length - 1) Then
                    thePiece = ChrW(theByte)
                Else
                    thePiece = "=" & theByte.ToString("X2")
                End If
                If lineLength + thePiece.Length > 75 Then
                    theResult.Append("=" & vbCrLf)
                    lineLength = 0
                End If
                theResult.Append(thePiece)
                lineLength += thePiece.Length
            Next
            Return theResult.ToString
        End Function

    End Class

End Namespace
