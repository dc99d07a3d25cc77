' Stand-in for the Microsoft Excel object model (Microsoft.Office.Interop.Excel, outside code that
' can't be had here): opens an .xlsx workbook, sets cells, renames sheets and saves it; the file
' work is done by the NuGet package ClosedXML.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' The Excel application; CreateObject("Excel.Application") finds it by its ProgId. It has no
    ''' window, so the alert switches only keep their values.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public Property AlertBeforeOverwriting As Boolean = True
        Public Property DisplayAlerts As Boolean = True

        ''' <summary>
        ''' The open workbooks.
        ''' </summary>
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' The active sheet of the workbook opened last, or Nothing when none is open.
        ''' </summary>
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return If(Workbooks.Opened.Count > 0, Workbooks.Opened.Last.ActiveSheet, Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Closes every open workbook without saving it.
        ''' </summary>
        Public Sub Quit()
            Workbooks.Close()
        End Sub
    End Class

    ''' <summary>
    ''' The workbooks open in the application.
    ''' </summary>
    Public Class Workbooks
        Friend ReadOnly Opened As New List(Of Workbook)

        ''' <summary>
        ''' Opens an existing .xlsx (or .xlsm) file.
        ''' </summary>
        Public Function Open(Filename As String) As Workbook
            Dim theBook As New Workbook(Me, Filename)
            Opened.Add(theBook)
            Return theBook
        End Function

        ''' <summary>
        ''' Closes every open workbook without saving it.
        ''' </summary>
        Public Sub Close()
            For Each theBook As Workbook In Opened.ToArray
                theBook.Close()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' An open workbook file.
    ''' </summary>
    Public Class Workbook
        Private ReadOnly theOwner As Workbooks
        Private theBook As ClosedXML.Excel.XLWorkbook

        Friend Sub New(owner As Workbooks, file As String)
            theOwner = owner
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("The workbook file does not exist.", file)
            theBook = New ClosedXML.Excel.XLWorkbook(file)
        End Sub

        ''' <summary>
        ''' The sheet shown when the file was saved (the first one when none is marked).
        ''' </summary>
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Dim theSheet As ClosedXML.Excel.IXLWorksheet = theBook.Worksheets.FirstOrDefault(Function(s) s.TabActive)
                Return New Worksheet(If(theSheet, theBook.Worksheet(1)))
            End Get
        End Property

        ''' <summary>
        ''' Saves the workbook into its file.
        ''' </summary>
        Public Sub Save()
            theBook.Save()
        End Sub

        ''' <summary>
        ''' Saves the workbook into the file, which becomes its file.
        ''' </summary>
        Public Sub SaveAs(Filename As String)
            theBook.SaveAs(Filename)
        End Sub

        ''' <summary>
        ''' Writes the used cells of every sheet, as they are shown, to a PDF file.
        ''' </summary>
        Public Sub ExportAsFixedFormat(Type As XlFixedFormatType, Filename As String)
            PdfExport.Write(theBook, Filename)
        End Sub

        ''' <summary>
        ''' Closes the workbook; changes not saved are dropped.
        ''' </summary>
        Public Sub Close()
            If theBook IsNot Nothing Then theBook.Dispose()
            theBook = Nothing
            theOwner.Opened.Remove(Me)
        End Sub
    End Class

    ''' <summary>
    ''' A sheet of a workbook.
    ''' </summary>
    Public Class Worksheet
        Private ReadOnly theSheet As ClosedXML.Excel.IXLWorksheet

        Friend Sub New(sheet As ClosedXML.Excel.IXLWorksheet)
            theSheet = sheet
        End Sub

        ''' <summary>
        ''' The sheet's tab name (at most 31 characters, without : \ / ? * [ ]).
        ''' </summary>
        Public Property Name As String
            Get
                Return theSheet.Name
            End Get
            Set(value As String)
                theSheet.Name = value
            End Set
        End Property

        ''' <summary>
        ''' The cells from Cell1 to Cell2 (A1 addresses, such as "B5"); Cell1 alone is one cell.
        ''' </summary>
        Public Function Range(Cell1 As String, Optional Cell2 As String = Nothing) As Range
            Return New Range(theSheet.Range(Cell1 & If(Len(Cell2) > 0, ":" & Cell2, "")))
        End Function
    End Class

    ''' <summary>
    ''' A block of cells.
    ''' </summary>
    Public Class Range
        Private ReadOnly theRange As ClosedXML.Excel.IXLRange

        Friend Sub New(range As ClosedXML.Excel.IXLRange)
            theRange = range
        End Sub

        ''' <summary>
        ''' The value of the first cell (Nothing when it is empty; text, number, Boolean or date);
        ''' setting it sets every cell of the block: numbers stay numbers, Nothing empties the cells.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim theValue As ClosedXML.Excel.XLCellValue = theRange.FirstCell.Value
                Select Case theValue.Type
                    Case ClosedXML.Excel.XLDataType.Blank
                        Return Nothing
                    Case ClosedXML.Excel.XLDataType.Number
                        Return theValue.GetNumber
                    Case ClosedXML.Excel.XLDataType.Boolean
                        Return theValue.GetBoolean
                    Case ClosedXML.Excel.XLDataType.DateTime
                        Return theValue.GetDateTime
                    Case Else
                        Return theValue.ToString
                End Select
            End Get
            Set(value As Object)
                For Each theCell As ClosedXML.Excel.IXLCell In theRange.Cells
                    If value Is Nothing OrElse TypeOf value Is DBNull Then
                        theCell.Clear(ClosedXML.Excel.XLClearOptions.Contents)
                    ElseIf TypeOf value Is Boolean Then
                        theCell.Value = CBool(value)
                    ElseIf TypeOf value Is Date Then
                        theCell.Value = CDate(value)
                    ElseIf TypeOf value Is String OrElse TypeOf value Is Char OrElse Not IsNumeric(value) Then
                        theCell.Value = value.ToString
                    Else
                        theCell.Value = Convert.ToDouble(value)
                    End If
                Next
            End Set
        End Property
    End Class

End Namespace
