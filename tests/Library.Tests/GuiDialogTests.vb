''' <summary>The stock dialogs give their callers the answer chosen with their own buttons, and the declined one without a display.</summary>
Public Class GuiDialogTests

    <Fact>
    Public Sub YesNoAndTextAnswersReachTheCaller()
        ' Answer's timer clicks the named button of the opened dialog, and the dialog returns that
        ' button's answer: No_Button gives MsgBoxResult.No and Cancel_Button gives Cancel.
        Assert.Equal(MsgBoxResult.No, Answer(Sub(f) Click(f, "No_Button"), Function() DialogMgnt.DialogYesNo("Close?[BR]Sure?", Nothing, MsgBoxStyle.YesNoCancel)))
        Assert.Equal(MsgBoxResult.Cancel, Answer(Sub(f) Click(f, "Cancel_Button"), Function() DialogMgnt.DialogYesNo("Close?", Nothing, MsgBoxStyle.YesNoCancel)))
        Assert.True(Answer(Sub(f) Click(f, "Yes_Button"), Function() DialogMgnt.DialogTrueFalse("Delete?")))
        ' Closing a yes/no question without a Cancel button is a No.
        Assert.False(Answer(Sub(f) f.Close(), Function() DialogMgnt.DialogTrueFalse("Delete?")))

        ' DialogText sets isDone as an output: True after OK and False after Cancel, whatever it
        ' held before. That is why it is set to True ahead of the cancelled call.
        Dim isDone As Boolean = False
        Dim theText As String = Answer(Sub(f)
                                           ' The initial text "old" is shown in TextValue before
                                           ' the answer replaces it.
                                           Assert.Equal("old", Find(Of TextBox)(f, "TextValue").Text)
                                           Find(Of TextBox)(f, "TextValue").Text = "new value"
                                           Click(f, "OK_Button")
                                       End Sub, Function() DialogMgnt.DialogText("Name?", "Title", "old", False, "Label", True, False, isDone))
        Assert.Equal("new value", theText)
        Assert.True(isDone)
        isDone = True
        ' Cancel returns Nothing, not the initial text.
        Assert.Null(Answer(Sub(f) Click(f, "Cancel_Button"), Function() DialogMgnt.DialogText("Name?", Nothing, "old", False, Nothing, True, False, isDone)))
        Assert.False(isDone)

        ' An empty text is refused when acceptEmpty is False: OK does nothing until a text is typed.
        theText = Answer(Sub(f)
                             Click(f, "OK_Button")
                             Assert.True(f.Visible)
                             Find(Of TextBox)(f, "TextValue").Text = "x"
                             Click(f, "OK_Button")
                         End Sub, Function() DialogMgnt.DialogText("Name?", Nothing, Nothing, False, Nothing, False, False, isDone))
        Assert.Equal("x", theText)

        ' DialogTextResult writes the typed text back into the variable passed in and returns True
        ' on OK.
        Dim theValue As String = "tag"
        Assert.True(Answer(Sub(f)
                               Find(Of TextBox)(f, "TextValue").Text = "tag2"
                               Click(f, "OK_Button")
                           End Sub, Function() DialogMgnt.DialogTextResult(theValue, "Tag?")))
        Assert.Equal("tag2", theValue)
    End Sub

    <Fact>
    Public Sub CheckListsKeepOnlyTheCheckedItems()
        ' The "]#[True" and "]#[False" suffixes set the starting check state. The plain "Family"
        ' starts checked, matching the last argument.
        Dim theCollection As New Collection
        theCollection.Add("Work]#[True", "Work")
        theCollection.Add("Friends]#[False", "Friends")
        theCollection.Add("Family", "Family")
        Dim theCount As Integer = Answer(Sub(f)
                                             Dim theBox As CheckedListBox = Find(Of CheckedListBox)(f, "CheckListValues")
                                             Assert.Equal({True, False, True}, Enumerable.Range(0, 3).Select(Function(i) theBox.GetItemChecked(i)).ToArray)
                                             theBox.SetItemChecked(0, False)
                                             theBox.SetItemChecked(1, True)
                                             Find(Of TextBox)(f, "TextNewValue").Text = "Club"
                                             ' The added "Club" is checked, so OK returns 3. It
                                             ' also rewrites the collection in place with only the
                                             ' checked texts, without suffixes, each keyed by its
                                             ' own text.
                                             Click(f, "Add_Button")
                                             Click(f, "OK_Button")
                                         End Sub, Function() DialogMgnt.DialogCheckList(theCollection, Nothing, "Category", False, False, True, True, Nothing, "Family"))
        Assert.Equal(3, theCount)
        Assert.Equal({"Friends", "Family", "Club"}, theCollection.Cast(Of String).ToArray)
        Assert.True(theCollection.Contains("Club"))

        ' Columns: nothing checked is refused, the order may change, a cancel leaves the dictionary as it was.
        Dim theColumns As New Dictionary(Of String, Boolean) From {{"Name", True}, {"Phone", False}, {"City", True}}
        theCount = Answer(Sub(f)
                              Dim theBox As CheckedListBox = Find(Of CheckedListBox)(f, "CheckListValues")
                              theBox.SetItemChecked(0, False)
                              theBox.SetItemChecked(2, False)
                              ' OK with every box cleared leaves the window open, so the next
                              ' steps can still change the answer.
                              Click(f, "OK_Button")
                              Assert.True(f.Visible)
                              theBox.SetItemChecked(2, True)
                              theBox.SelectedIndex = 2
                              ' Up moves the selected City above Phone. After OK only the checked
                              ' key remains, so the dictionary holds City alone and the count is
                              ' 1.
                              Click(f, "Up_Button")
                              Click(f, "OK_Button")
                          End Sub, Function() DialogMgnt.DialogCheckList(theColumns, "Columns", Nothing, False, True, False, Nothing, Nothing))
        Assert.Equal(1, theCount)
        Assert.Equal({"City"}, theColumns.Keys.ToArray)
        Assert.Equal(-1, Answer(Sub(f) Click(f, "Cancel_Button"), Function() DialogMgnt.DialogCheckList(theColumns)))
        Assert.Equal({"City"}, theColumns.Keys.ToArray)

        Dim theCities As New Collection From {"Paris", "Lyon", "Nice"}
        Assert.Equal(3, Answer(Sub(f)
                                   ' The last argument 2 preselects index 1, and choosing index 2
                                   ' returns 3, so both the start and the result count from 1;
                                   ' Cancel returns 0.
                                   Assert.Equal(1, Find(Of ListBox)(f, "ListChoice").SelectedIndex)
                                   Find(Of ListBox)(f, "ListChoice").SelectedIndex = 2
                                   Click(f, "OK_Button")
                               End Sub, Function() DialogMgnt.DialogChoice("City?", theCities, Nothing, Nothing, 2)))
        Assert.Equal(0, Answer(Sub(f) Click(f, "Cancel_Button"), Function() DialogMgnt.DialogChoice("City?", theCities, Nothing, Nothing, 2)))
    End Sub

    <Fact>
    Public Sub WithoutDisplayTheAnswerIsDeclined()
        ' The current DISPLAY is saved so the Finally block can restore it for later GUI tests.
        Dim theDisplay As String = Environment.GetEnvironmentVariable("DISPLAY")
        ' The window system starts once a process, on the display there is then: it starts here first.
        Using theWindow As New Form
        End Using
        Try
            ' With DISPLAY unset no dialog is shown and each returns its declined value. That is
            ' Cancel when the style has a Cancel button, otherwise No, False, Nothing with isDone
            ' False, or -1. The file, folder and grid dialogs return empty strings.
            Environment.SetEnvironmentVariable("DISPLAY", Nothing)
            Assert.Equal(MsgBoxResult.Cancel, DialogMgnt.DialogYesNo("Close?", Nothing, MsgBoxStyle.YesNoCancel))
            Assert.Equal(MsgBoxResult.No, DialogMgnt.DialogYesNo("Close?"))
            Assert.False(DialogMgnt.DialogTrueFalse("Delete?"))
            Dim isDone As Boolean = True
            Assert.Null(DialogMgnt.DialogText("Password?", Nothing, Nothing, True, Nothing, True, False, isDone))
            Assert.False(isDone)
            Assert.Equal(-1, DialogMgnt.DialogCheckList(New Dictionary(Of String, Boolean) From {{"a", True}}))
            Assert.Equal("", DialogMgnt.DialogFileOpen("CSV", "csv"))
            Assert.Equal("", DialogMgnt.DialogFolderSelect("Folder"))
            Assert.Equal("", GridViewMgnt.DialogDGV(New DataTable("T")))
        Finally
            Environment.SetEnvironmentVariable("DISPLAY", theDisplay)
        End Try
    End Sub

End Class
