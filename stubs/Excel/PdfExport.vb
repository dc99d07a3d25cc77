' Stand-in for the Microsoft Excel object model (Microsoft.Office.Interop.Excel, outside code that
' can't be had here): the PDF export of a workbook, a plain page layout of the cells' shown values.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' The fixed formats a workbook can be exported to.
    ''' </summary>
    Public Enum XlFixedFormatType
        ''' <summary>
        ''' Only the PDF value is kept here; Excel's XlFixedFormatType also has xlTypeXPS, with the
        ''' value 1.
        ''' </summary>
        xlTypePDF = 0
    End Enum

    ''' <summary>
    ''' Writes the used cells of every sheet as text pages of a PDF file (A4, Helvetica): each
    ''' sheet starts a page, columns keep their relative widths and rows follow down the pages.
    ''' </summary>
    Friend NotInheritable Class PdfExport
        Private Const PageWidth As Integer = 595, PageHeight As Integer = 842, Margin As Integer = 36
        Private Const FontSize As Double = 8, LineHeight As Double = 11

        Public Shared Sub Write(book As ClosedXML.Excel.XLWorkbook, file As String)
            Dim thePages As New List(Of String)
            For Each theSheet As ClosedXML.Excel.IXLWorksheet In book.Worksheets
                Dim theUsed As ClosedXML.Excel.IXLRange = theSheet.RangeUsed()
                Dim thePage As New Text.StringBuilder
                If theUsed IsNot Nothing Then
                    Dim theFirstColumn As Integer = theUsed.FirstColumn.ColumnNumber
                    Dim theWidths As Double() = Enumerable.Range(theFirstColumn, theUsed.ColumnCount).Select(Function(c) theSheet.Column(c).Width * 5.5).ToArray
                    ' Columns wider than the printable width are shrunk to fit it; Excel at its
                    ' default page setup keeps full scale and carries the extra columns onto
                    ' further pages.
                    Dim theScale As Double = Math.Min(1, (PageWidth - 2 * Margin) / Math.Max(1, theWidths.Sum))
                    Dim theY As Double = PageHeight - Margin
                    For Each theRow As ClosedXML.Excel.IXLRangeRow In theUsed.Rows
                        If theY < Margin + LineHeight Then
                            thePages.Add(thePage.ToString)
                            thePage.Clear()
                            theY = PageHeight - Margin
                        End If
                        theY -= LineHeight
                        Dim theX As Double = Margin
                        For i As Integer = 0 To theWidths.Length - 1
                            Dim theText As String = ShownText(theRow.Cell(i + 1))
                            Dim theRoom As Integer = CInt(Math.Floor(theWidths(i) * theScale / (FontSize * 0.5)))
                            ' Text longer than its column is cut to the characters that fit,
                            ' counting each as half the font size wide, except in the last column;
                            ' Excel instead lets overflowing text run on into empty neighbouring
                            ' cells.
                            If theText.Length > theRoom AndAlso i < theWidths.Length - 1 Then theText = theText.Substring(0, Math.Max(0, theRoom))
                            If theText.Length > 0 Then
                                thePage.AppendFormat(Globalization.CultureInfo.InvariantCulture, "BT /F1 {0} Tf {1:0.##} {2:0.##} Td ({3}) Tj ET", FontSize, theX, theY, Escape(theText)).Append(vbLf)
                            End If
                            theX += theWidths(i) * theScale
                        Next
                    Next
                End If
                thePages.Add(thePage.ToString)
            Next
            WriteFile(thePages, file)
        End Sub

        ''' <summary>
        ''' The text the cell shows (its formatted value); its last computed value when its formula
        ''' can't be computed here.
        ''' </summary>
        Private Shared Function ShownText(cell As ClosedXML.Excel.IXLCell) As String
            Try
                Return cell.GetFormattedString().Replace(vbCr, " ").Replace(vbLf, " ")
            Catch ex As Exception
                Return cell.CachedValue.ToString
            End Try
        End Function

        Private Shared Function Escape(text As String) As String
            Return text.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")
        End Function

        ''' <summary>
        ''' Writes the catalog, the page tree, the font, each page with its content stream and the
        ''' cross-reference table.
        ''' </summary>
        Private Shared Sub WriteFile(pages As List(Of String), file As String)
            Dim theEncoding As Text.Encoding = Text.Encoding.GetEncoding(1252)
            Dim theOffsets As New List(Of Long)
            Using theStream As New MemoryStream
                Dim Put As Action(Of String) = Sub(s)
                                                   Dim theBytes As Byte() = theEncoding.GetBytes(s)
                                                   theStream.Write(theBytes, 0, theBytes.Length)
                                               End Sub
                Dim StartObject As Action = Sub()
                                                theOffsets.Add(theStream.Position)
                                                Put((theOffsets.Count).ToString & " 0 obj" & vbLf)
                                            End Sub
                Put("%PDF-1.4" & vbLf)
                StartObject()
                Put("<< /Type /Catalog /Pages 2 0 R >>" & vbLf & "endobj" & vbLf)
                StartObject()
                Put("<< /Type /Pages /Kids [" & String.Join(" ", Enumerable.Range(0, pages.Count).Select(Function(i) (4 + 2 * i).ToString & " 0 R")) &
                    "] /Count " & pages.Count & " >>" & vbLf & "endobj" & vbLf)
                StartObject()
                Put("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>" & vbLf & "endobj" & vbLf)
                For i As Integer = 0 To pages.Count - 1
                    StartObject()
                    Put("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & PageWidth & " " & PageHeight & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " &
                        (5 + 2 * i) & " 0 R >>" & vbLf & "endobj" & vbLf)
                    StartObject()
                    Put("<< /Length " & theEncoding.GetByteCount(pages(i)) & " >>" & vbLf & "stream" & vbLf & pages(i) & vbLf & "endstream" & vbLf & "endobj" & vbLf)
                Next
                Dim theTable As Long = theStream.Position
                Put("xref" & vbLf & "0 " & (theOffsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each theOffset As Long In theOffsets
                    Put(theOffset.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                Put("trailer" & vbLf & "<< /Size " & (theOffsets.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & theTable & vbLf & "%%EOF" & vbLf)
                IO.File.WriteAllBytes(file, theStream.ToArray)
            End Using
        End Sub
    End Class

End Namespace
