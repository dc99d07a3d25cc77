Namespace LibraryGlobal

    ''' <summary>
    ''' Numbered messages naming the tasks of the file dialogs.
    ''' </summary>
    Public Module TaskMgnt

        ''' <summary>
        ''' Titles of the file dialogs (numbered messages).
        ''' </summary>
        Public Enum TaskLabels
            OPEN = 10
            SAVE = 26
            [SELECT] = 36
        End Enum

    End Module

End Namespace
