' Scaffold (group H, the program's own gaps): placeholder declarations only, replaced as a whole by the real code.

''' <summary>Start of the program.</summary>
Module ProgramStart
    ''' <summary>Starts the program.</summary>
    Public Sub Main()
        Throw New NotImplementedException()
    End Sub
End Module

