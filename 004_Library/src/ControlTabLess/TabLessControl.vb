Namespace ControlTabLess

    ''' <summary>
    ''' Tab control whose tabs are not shown: the pages fill the control and the window switches them itself (SelectedTab).
    ''' The tabs stay visible in the designer.
    ''' </summary>
    Public Class TabLessControl
        Inherits TabControl

        ''' <summary>Message asking a tab control the area of its pages (Windows).</summary>
        Private Const TCM_ADJUSTRECT As Integer = &H1328

        ''' <summary>The whole control, the space of the tabs included, outside the designer.</summary>
        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                If DesignMode Then Return MyBase.DisplayRectangle
                Return New Rectangle(0, 0, Width, Height)
            End Get
        End Property

        ''' <summary>Answers the page area request with the whole control (Windows), outside the designer.</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = TCM_ADJUSTRECT AndAlso Not DesignMode Then
                m.Result = New IntPtr(1)
                Return
            End If
            MyBase.WndProc(m)
        End Sub

    End Class

End Namespace
