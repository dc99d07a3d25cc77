''' <summary>Answers the modal window that a call opens, with the window's own controls, from a timer of the calling thread.</summary>
Friend Module GuiDriver

    ''' <summary>Runs theCall; the first modal window it opens is handed to theAnswer (a failure there closes the window and is thrown afterwards).</summary>
    Friend Function Answer(Of T)(theAnswer As Action(Of Form), theCall As Func(Of T)) As T
        Dim theFailure As Exception = Nothing
        Using theTimer As New Timer With {.Interval = 100}
            AddHandler theTimer.Tick, Sub()
                                          Dim theForm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                                          If theForm Is Nothing Then Return
                                          theTimer.Stop()
                                          Try
                                              theAnswer(theForm)
                                          Catch ex As Exception
                                              theFailure = ex
                                              theForm.DialogResult = DialogResult.Cancel
                                          End Try
                                      End Sub
            theTimer.Start()
            Dim theResult As T = theCall()
            If theFailure IsNot Nothing Then Throw New Exception("Answering the window failed.", theFailure)
            Return theResult
        End Using
    End Function

    ''' <summary>The control named theName in a window.</summary>
    Friend Function Find(Of C As Control)(theForm As Form, theName As String) As C
        Return CType(theForm.Controls.Find(theName, True).Single, C)
    End Function

    ''' <summary>Clicks the button named theName of a window.</summary>
    Friend Sub Click(theForm As Form, theName As String)
        Find(Of Button)(theForm, theName).PerformClick()
    End Sub

    ''' <summary>A shown window holding a grid of the given columns (the last one hidden when hideLast) and rows.</summary>
    Friend Function ShownGrid(theColumns As String(), theRows As String()(), Optional hideLast As Boolean = False, Optional theFormName As String = "GuiTestForm") As DataGridView
        Dim theForm As New Form With {.Name = theFormName, .ShowInTaskbar = False}
        Dim theGrid As New DataGridView With {.Name = "GridUnderTest", .Dock = DockStyle.Fill, .AllowUserToAddRows = False,
                                              .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        theForm.Controls.Add(theGrid)
        For Each theName As String In theColumns
            GridViewMgnt.AddColumn(theGrid, theName)
        Next
        If hideLast Then theGrid.Columns(theColumns.Length - 1).Visible = False
        For Each theRow As String() In theRows
            GridViewMgnt.AddRow(theGrid, theRow)
        Next
        theForm.Show()
        Return theGrid
    End Function

End Module
