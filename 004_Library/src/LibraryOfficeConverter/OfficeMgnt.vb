Namespace LibraryOfficeConverter

    ''' <summary>
    ''' Finds which office programs can be used.
    ''' </summary>
    Public Module OfficeMgnt

        ''' <summary>
        ''' True when the Excel application can be started (and is closed again).
        ''' </summary>
        Public Function ExcelIsInstalled() As Boolean
            Try
                Dim theApplication As New Microsoft.Office.Interop.Excel.Application()
                theApplication.Quit()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Module

End Namespace
