Namespace LibraryGlobal

    ''' <summary>
    ''' Numbered messages naming parameter files.
    ''' </summary>
    Public Module ParamMgnt

        ''' <summary>
        ''' File filters of the parameter files (numbered messages).
        ''' </summary>
        Public Enum ParamID
            ParamXmlFile = 24
        End Enum

    End Module

End Namespace
