' Scaffold (group G, office conversion): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryOfficeConverter

    ''' <summary>Kinds of documents.</summary>
    Public Enum ContentType
        Excel = 0
        Word = 1
    End Enum

    ''' <summary>Converters.</summary>
    Public Enum ConversionType
        MSoffice = 0
        LibreOffice = 1
    End Enum

    ''' <summary>Converts a document.</summary>
    Public Interface IConverter
        ''' <summary>Converts a file to PDF; 0 on success.</summary>
        Function MSofficeConvert(theInputFile As String, theOutputFile As String, theType As ContentType) As Integer
    End Interface

    ''' <summary>Gives the converter of a kind.</summary>
    Public Class DocumentConverterFactory
        ''' <summary>The converter of a kind.</summary>
        Public Function getConverter(theType As ConversionType) As IConverter
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>Office detection.</summary>
    Public Module OfficeMgnt
        ''' <summary>True when Excel can be used.</summary>
        Public Function ExcelIsInstalled() As Boolean
            Throw New NotImplementedException()
        End Function
    End Module

End Namespace
