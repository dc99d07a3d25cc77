' Stands in for the Microsoft Office Excel interop assembly (invoice sheet filling).
' Scaffold: placeholder declarations only, replaced as a whole by the real stand-in.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The Excel application.</summary>
    Public Class Application
        ''' <summary>Open workbooks.</summary>
        Public ReadOnly Property Workbooks As Workbooks
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>Active sheet.</summary>
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>Alert before overwriting.</summary>
        Public Property AlertBeforeOverwriting As Boolean
        ''' <summary>Display alerts.</summary>
        Public Property DisplayAlerts As Boolean
        ''' <summary>Ends the application.</summary>
        Public Sub Quit()
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>Open workbooks.</summary>
    Public Class Workbooks
        ''' <summary>Opens a workbook.</summary>
        Public Function Open(Filename As String) As Workbook
            Throw New NotImplementedException()
        End Function
        ''' <summary>Closes every workbook.</summary>
        Public Sub Close()
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>A workbook.</summary>
    Public Class Workbook
        ''' <summary>Saves.</summary>
        Public Sub Save()
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Saves to a file.</summary>
        Public Sub SaveAs(Filename As String)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Closes.</summary>
        Public Sub Close()
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>A worksheet.</summary>
    Public Class Worksheet
        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>A range of cells.</summary>
        Public Function Range(Cell1 As String, Cell2 As String) As Range
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>A range of cells.</summary>
    Public Class Range
        ''' <summary>Value.</summary>
        Public Property Value As Object
    End Class

End Namespace
