Namespace LibraryOfficeConverter

    ''' <summary>
    ''' The office programs a document can be converted with.
    ''' </summary>
    Public Enum ConversionType
        MSoffice = 0
    End Enum

    ''' <summary>
    ''' The kinds of source document.
    ''' </summary>
    Public Enum ContentType
        Excel = 0
    End Enum

    ''' <summary>
    ''' Converts a document file into another file format.
    ''' </summary>
    Public Interface IConverter
        ''' <summary>
        ''' Converts sourceFile (of the content type) into targetFile, whose extension names the
        ''' format. Returns 0 when the target file was written; 1 when the source file does not
        ''' exist; 2 when the content type or the target format is not handled; 3 when the
        ''' conversion failed.
        ''' </summary>
        Function MSofficeConvert(sourceFile As String, targetFile As String, sourceType As ContentType) As Integer
    End Interface

    ''' <summary>
    ''' Gives the converter of an office program.
    ''' </summary>
    Public Class DocumentConverterFactory

        ''' <summary>
        ''' The converter working through the office program; Nothing for a program not handled.
        ''' </summary>
        Public Function getConverter(conversion As ConversionType) As IConverter
            If conversion = ConversionType.MSoffice Then Return New MSOfficeConverter
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Converts Excel workbooks through the Excel application: to PDF (its fixed format export)
    ''' or to another workbook file (.xlsx, .xlsm).
    ''' </summary>
    Public Class MSOfficeConverter
        Implements IConverter

        ''' <summary>
        ''' Converts an Excel workbook file; see IConverter.MSofficeConvert for the return codes.
        ''' </summary>
        Public Function MSofficeConvert(sourceFile As String, targetFile As String, sourceType As ContentType) As Integer Implements IConverter.MSofficeConvert
            If Not File.Exists(sourceFile) Then Return 1
            Dim theFormat As String = LCase(Path.GetExtension(targetFile))
            If sourceType <> ContentType.Excel OrElse Not {".pdf", ".xlsx", ".xlsm"}.Contains(theFormat) Then Return 2
            Dim theApplication As Microsoft.Office.Interop.Excel.Application = Nothing
            Try
                theApplication = New Microsoft.Office.Interop.Excel.Application With {.DisplayAlerts = False, .AlertBeforeOverwriting = False}
                Dim theBook As Microsoft.Office.Interop.Excel.Workbook = theApplication.Workbooks.Open(sourceFile)
                If theFormat = ".pdf" Then
                    theBook.ExportAsFixedFormat(Microsoft.Office.Interop.Excel.XlFixedFormatType.xlTypePDF, targetFile)
                Else
                    theBook.SaveAs(targetFile)
                End If
                Return If(File.Exists(targetFile), 0, 3)
            Catch ex As Exception
                Trace.WriteLine("LibraryOfficeConverter- converting " & sourceFile & " to " & targetFile & " failed.|" & ex.Message)
                Return 3
            Finally
                If theApplication IsNot Nothing Then theApplication.Quit()
            End Try
        End Function
    End Class

End Namespace
