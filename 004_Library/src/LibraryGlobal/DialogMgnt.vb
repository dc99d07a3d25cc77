Namespace LibraryGlobal

    ''' <summary>
    ''' Stock dialogs: message, yes/no, text, value, date, colour, list choices, file and folder selection.
    ''' Where there is no display (a service), no dialog is shown and each function gives the answer its callers take as declined.
    ''' </summary>
    Public Module DialogMgnt

        ''' <summary>Kinds of long messages.</summary>
        Public Enum DialogTypes
            Information = 0
            Warning = 1
            [Error] = 2
        End Enum

        ''' <summary>Separator between a list item and its checked state ("name]#[True") in the collections of DialogCheckList.</summary>
        Private Const cCheckTag As String = "]#["

        ''' <summary>
        ''' Last value searched in a grid (quick or advanced search), offered again by the next search.
        ''' </summary>
        Public Property SearchValueStored As String
            Get
                Return _searchValueStored
            End Get
            Friend Set(value As String)
                _searchValueStored = value
            End Set
        End Property
        Private _searchValueStored As String = Nothing

#Region "Helpers"

        ''' <summary>True when dialogs can be shown: a display on Unix (DISPLAY), an interactive session elsewhere.</summary>
        Friend Function CanShowDialog() As Boolean
            If Environment.OSVersion.Platform = PlatformID.Unix OrElse Environment.OSVersion.Platform = PlatformID.MacOSX Then
                Return Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY"))
            End If
            Return Environment.UserInteractive
        End Function

        ''' <summary>
        ''' Label of the dialogs in the current language (class "DialogMgnt"); the English default while no language is loaded.
        ''' </summary>
        Friend Function GuiLabel(labelIndex As Integer, defaultValue As String) As String
            If LanguageMgnt.currentLanguage Is Nothing Then Return defaultValue
            Dim theLabel As String = LanguageMgnt.GetClassLabel("DialogMgnt", labelIndex, defaultValue, False)
            Return If(String.IsNullOrEmpty(theLabel), defaultValue, theLabel)
        End Function

        ''' <summary>Turns the markup of the messages ([BR] new line, [TAB] indent) into plain text.</summary>
        Friend Function ToDisplayText(theMessage As String) As String
            If theMessage Is Nothing Then Return ""
            Return theMessage.Replace("[BR]", Environment.NewLine).Replace("[TAB]", "    ").Replace(vbTab, "    ")
        End Function

        ''' <summary>
        ''' Plain dialog window: a message, the controls a dialog adds, and a row of buttons.
        ''' </summary>
        Friend Class DialogWindow
            Inherits Form

            Friend ReadOnly Body As New TableLayoutPanel
            Friend ReadOnly ButtonPanel As New FlowLayoutPanel

            ''' <summary>New window with a title and a message (either may be empty).</summary>
            Friend Sub New(theTitle As String, theMessage As String)
                Text = If(String.IsNullOrEmpty(theTitle), Application.ProductName, theTitle)
                FormBorderStyle = FormBorderStyle.FixedDialog
                MaximizeBox = False
                MinimizeBox = False
                ShowInTaskbar = False
                StartPosition = FormStartPosition.CenterScreen
                AutoSize = True
                AutoSizeMode = AutoSizeMode.GrowAndShrink
                Body.AutoSize = True
                Body.AutoSizeMode = AutoSizeMode.GrowAndShrink
                Body.ColumnCount = 1
                Body.RowCount = 0
                Body.Location = New Point(8, 8)
                Body.Padding = New Padding(0, 0, 8, 8)
                Controls.Add(Body)
                ButtonPanel.AutoSize = True
                ButtonPanel.WrapContents = False
                ButtonPanel.FlowDirection = FlowDirection.RightToLeft
                ButtonPanel.Anchor = AnchorStyles.Right
                If Len(theMessage) > 0 Then
                    AddRow(New Label With {.Name = "LabelMessage", .AutoSize = True, .MaximumSize = New Size(520, 0),
                                           .Text = ToDisplayText(theMessage), .Margin = New Padding(3, 3, 3, 9)})
                End If
            End Sub

            ''' <summary>Adds a control under the others.</summary>
            Friend Sub AddRow(theControl As Control)
                Body.RowCount += 1
                Body.Controls.Add(theControl, 0, Body.RowCount - 1)
            End Sub

            ''' <summary>Adds a button; the first OK/Yes one answers Enter, the Cancel/No one answers Escape.</summary>
            Friend Function AddButton(theName As String, theText As String, theResult As DialogResult) As Button
                Dim theButton As New Button With {.Name = theName, .Text = theText, .DialogResult = theResult, .AutoSize = True, .MinimumSize = New Size(80, 0)}
                ButtonPanel.Controls.Add(theButton)
                If AcceptButton Is Nothing AndAlso (theResult = DialogResult.OK OrElse theResult = DialogResult.Yes) Then AcceptButton = theButton
                If theResult = DialogResult.Cancel OrElse (theResult = DialogResult.No AndAlso CancelButton Is Nothing) Then CancelButton = theButton
                Return theButton
            End Function

            ''' <summary>Adds the OK and Cancel buttons (OK on the left); returns OK.</summary>
            Friend Function AddOkCancel() As Button
                AddButton("Cancel_Button", GuiLabel(2, "Cancel"), DialogResult.Cancel)
                Return AddButton("OK_Button", GuiLabel(1, "OK"), DialogResult.OK)
            End Function

            ''' <summary>Shows the window modal; Cancel without a display.</summary>
            Friend Function Ask() As DialogResult
                If ButtonPanel.Parent Is Nothing Then AddRow(ButtonPanel)
                If Not CanShowDialog() Then Return DialogResult.Cancel
                Return ShowDialog()
            End Function

        End Class

        ''' <summary>Filter of a file dialog: a full "text|*.ext" filter stays, a bare description gets the extension pattern.</summary>
        Private Function FileFilter(theFilter As String, theExtension As String) As String
            Dim theExt As String = If(theExtension, "").TrimStart("."c)
            If Len(theExt) <= 0 Then theExt = "*"
            If Len(theFilter) > 0 AndAlso theFilter.Contains("|") Then Return theFilter
            Dim theText As String = If(Len(theFilter) > 0, theFilter, "*." & theExt)
            Return theText & " (*." & theExt & ")|*." & theExt & If(theExt = "*", "", "|" & GuiLabel(3, "All files") & " (*.*)|*.*")
        End Function

        ''' <summary>Sets name, folder and title of a file dialog from the caller's values.</summary>
        Private Sub PrepareFileDialog(theDialog As FileDialog, theFilter As String, theExtension As String, theFile As String, theTitle As String, theDirectory As String)
            theDialog.Filter = FileFilter(theFilter, theExtension)
            Dim theExt As String = If(theExtension, "").TrimStart("."c)
            If Len(theExt) > 0 AndAlso theExt <> "*" Then theDialog.DefaultExt = theExt
            If Len(theTitle) > 0 Then theDialog.Title = ToDisplayText(theTitle)
            If Len(theFile) > 0 Then
                theDialog.FileName = Path.GetFileName(theFile)
                If Len(theDirectory) <= 0 AndAlso Path.IsPathRooted(theFile) Then theDirectory = Path.GetDirectoryName(theFile)
            End If
            If Len(theDirectory) > 0 AndAlso Directory.Exists(theDirectory) Then theDialog.InitialDirectory = theDirectory
        End Sub

#End Region

#Region "Messages and questions"

        ''' <summary>Shows a message with an OK button.</summary>
        Public Sub DialogMessage(theMessage As String, Optional theTitle As String = Nothing)
            Try
                Using theWindow As New DialogWindow(theTitle, theMessage)
                    theWindow.AddButton("OK_Button", GuiLabel(1, "OK"), DialogResult.OK)
                    theWindow.Ask()
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- displaying message operation failed.|" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Shows a long text (scrollable, read-only) with an icon of its kind; True once the user closed it with OK.
        ''' </summary>
        Public Function DialogMessageLong(theMessage As String, theTitle As String, theType As DialogTypes, traceActivity As Boolean) As Boolean
            Try
                Using theWindow As New DialogWindow(theTitle, Nothing)
                    Dim theIcon As Icon = SystemIcons.Information
                    If theType = DialogTypes.Warning Then theIcon = SystemIcons.Warning
                    If theType = DialogTypes.Error Then theIcon = SystemIcons.Error
                    theWindow.AddRow(New PictureBox With {.Image = theIcon.ToBitmap, .SizeMode = PictureBoxSizeMode.AutoSize})
                    theWindow.AddRow(New TextBox With {.Name = "TextMessage", .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                                       .WordWrap = False, .Size = New Size(560, 320), .Text = ToDisplayText(theMessage).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)})
                    theWindow.AddButton("OK_Button", GuiLabel(1, "OK"), DialogResult.OK)
                    Return theWindow.Ask() = DialogResult.OK
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- displaying long message operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Asks a question with the buttons of theStyle (Yes/No, Yes/No/Cancel, OK/Cancel, OK).
        ''' Closing the window, or no display, answers Cancel when the style has it, No otherwise.
        ''' </summary>
        Public Function DialogYesNo(theMessage As String, Optional theTitle As String = Nothing, Optional theStyle As MsgBoxStyle = MsgBoxStyle.YesNo) As MsgBoxResult
            Dim theButtons As Integer = theStyle And &HF
            Dim declined As MsgBoxResult = If(theButtons = MsgBoxStyle.YesNo, MsgBoxResult.No, If(theButtons = MsgBoxStyle.OkOnly, MsgBoxResult.Ok, MsgBoxResult.Cancel))
            Try
                Using theWindow As New DialogWindow(theTitle, theMessage)
                    Select Case theButtons
                        Case MsgBoxStyle.OkOnly
                            theWindow.AddButton("OK_Button", GuiLabel(1, "OK"), DialogResult.OK)
                        Case MsgBoxStyle.OkCancel
                            theWindow.AddOkCancel()
                        Case Else
                            If theButtons = MsgBoxStyle.YesNoCancel Then theWindow.AddButton("Cancel_Button", GuiLabel(2, "Cancel"), DialogResult.Cancel)
                            theWindow.AddButton("No_Button", GuiLabel(5, "No"), DialogResult.No)
                            theWindow.AddButton("Yes_Button", GuiLabel(4, "Yes"), DialogResult.Yes)
                    End Select
                    Dim theResult As DialogResult = theWindow.Ask()
                    If theResult = DialogResult.None OrElse (theResult = DialogResult.Cancel AndAlso declined <> MsgBoxResult.Cancel) Then Return declined
                    Return CType(theResult, MsgBoxResult)
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- asking question operation failed.|" & ex.Message)
            End Try
            Return declined
        End Function

        ''' <summary>Asks a yes/no question; True only for Yes.</summary>
        Public Function DialogTrueFalse(theMessage As String, Optional theTitle As String = Nothing) As Boolean
            Return DialogYesNo(theMessage, theTitle, MsgBoxStyle.YesNo) = MsgBoxResult.Yes
        End Function

#End Region

#Region "Text and values"

        ''' <summary>
        ''' Asks a text. Returns the text typed, or Nothing when cancelled; isDone tells whether OK was chosen.
        ''' </summary>
        ''' <param name="theMessage">Question shown above the field.</param>
        ''' <param name="theTitle">Window title (the program name when empty).</param>
        ''' <param name="defaultValue">Text offered at first.</param>
        ''' <param name="isPassword">Hides the characters typed.</param>
        ''' <param name="theLabel">Label in front of the field.</param>
        ''' <param name="acceptEmpty">False: OK stays disabled while the field is empty.</param>
        ''' <param name="multiLine">Field of several lines.</param>
        ''' <param name="isDone">Set to True when the user chose OK, False otherwise.</param>
        Public Function DialogText(theMessage As String, theTitle As String, Optional defaultValue As String = Nothing, Optional isPassword As Boolean = False,
                                   Optional theLabel As String = Nothing, Optional acceptEmpty As Boolean = True, Optional multiLine As Boolean = False,
                                   Optional ByRef isDone As Boolean = False) As String
            isDone = False
            Try
                Using theWindow As New DialogWindow(theTitle, theMessage)
                    If Len(theLabel) > 0 Then theWindow.AddRow(New Label With {.Name = "LabelValue", .AutoSize = True, .Text = ToDisplayText(theLabel)})
                    Dim theText As New TextBox With {.Name = "TextValue", .Width = 360, .Text = defaultValue, .Multiline = multiLine}
                    If multiLine Then
                        theText.Height = 120
                        theText.ScrollBars = ScrollBars.Vertical
                        theText.AcceptsReturn = True
                    End If
                    If isPassword Then theText.UseSystemPasswordChar = True
                    theWindow.AddRow(theText)
                    Dim theOk As Button = theWindow.AddOkCancel()
                    If Not acceptEmpty Then
                        theOk.Enabled = Len(theText.Text) > 0
                        AddHandler theText.TextChanged, Sub() theOk.Enabled = Len(theText.Text) > 0
                    End If
                    If theWindow.Ask() = DialogResult.OK Then
                        isDone = True
                        Return theText.Text
                    End If
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- asking text operation failed.|" & ex.Message)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Asks a text starting from theValue; True and theValue changed when the user chose OK.
        ''' </summary>
        ''' <param name="theCaption">Window title used when theTitle is empty.</param>
        Public Function DialogTextResult(ByRef theValue As String, theMessage As String, Optional theTitle As String = Nothing, Optional isPassword As Boolean = False,
                                         Optional theLabel As String = Nothing, Optional theCaption As String = Nothing) As Boolean
            Dim isDone As Boolean = False
            Dim theText As String = DialogText(theMessage, If(Len(theTitle) > 0, theTitle, theCaption), theValue, isPassword, theLabel, True, False, isDone)
            If isDone Then theValue = theText
            Return isDone
        End Function

        ''' <summary>Asks a whole number between minValue and maxValue (maxValue below 0: no upper limit); True when chosen.</summary>
        Public Function DialogValue(ByRef theValue As Long, theLabel As String, theTitle As String, defaultValue As Long, minValue As Long, maxValue As Long) As Boolean
            Dim theResult As Decimal = theValue
            If Not AskNumber(theResult, theLabel, theTitle, defaultValue, Nothing, minValue, maxValue, 0) Then Return False
            theValue = CLng(theResult)
            Return True
        End Function

        ''' <summary>Asks a decimal number in theUnit between minValue and maxValue (maxValue below 0: no upper limit); True when chosen.</summary>
        Public Function DialogValue(ByRef theValue As Decimal, theLabel As String, theTitle As String, defaultValue As Decimal, theUnit As String, minValue As Decimal, maxValue As Decimal) As Boolean
            Return AskNumber(theValue, theLabel, theTitle, defaultValue, theUnit, minValue, maxValue, 2)
        End Function

        ''' <summary>The number window of both DialogValue.</summary>
        Private Function AskNumber(ByRef theValue As Decimal, theLabel As String, theTitle As String, defaultValue As Decimal, theUnit As String,
                                   minValue As Decimal, maxValue As Decimal, theDecimals As Integer) As Boolean
            Try
                Using theWindow As New DialogWindow(theTitle, theLabel)
                    Dim theRow As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
                    Dim theNumber As New NumericUpDown With {.Name = "NumericValue", .Width = 160, .DecimalPlaces = theDecimals, .ThousandsSeparator = True,
                                                             .Minimum = minValue, .Maximum = If(maxValue < 0 OrElse maxValue < minValue, Decimal.MaxValue, maxValue)}
                    theNumber.Value = Math.Min(Math.Max(defaultValue, theNumber.Minimum), theNumber.Maximum)
                    theRow.Controls.Add(theNumber)
                    If Len(theUnit) > 0 Then theRow.Controls.Add(New Label With {.AutoSize = True, .Text = theUnit, .Anchor = AnchorStyles.Left})
                    theWindow.AddRow(theRow)
                    theWindow.AddOkCancel()
                    If theWindow.Ask() = DialogResult.OK Then
                        theValue = theNumber.Value
                        Return True
                    End If
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- asking value operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>Asks a date (theMode 1: the day only, otherwise day and time); True and theDate changed when chosen.</summary>
        Public Function DialogDateSelection(ByRef theDate As Date, theMode As Integer, theTitle As String, traceActivity As Boolean, theOwner As Object) As Boolean
            Try
                Using theWindow As New DialogWindow(theTitle, Nothing)
                    Dim thePicker As New DateTimePicker With {.Name = "DateValue", .Width = 220}
                    If theMode = 1 Then
                        thePicker.Format = DateTimePickerFormat.Long
                    Else
                        thePicker.Format = DateTimePickerFormat.Custom
                        thePicker.CustomFormat = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " " &
                                                 Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern
                    End If
                    If theDate >= thePicker.MinDate AndAlso theDate <= thePicker.MaxDate Then thePicker.Value = theDate
                    theWindow.AddRow(thePicker)
                    theWindow.AddOkCancel()
                    If theWindow.Ask() = DialogResult.OK Then
                        theDate = If(theMode = 1, thePicker.Value.Date, thePicker.Value)
                        Return True
                    End If
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- selecting date operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>Asks a colour starting from theColor; theColor changes only when the user chose OK.</summary>
        Public Sub DialogColorSelection(ByRef theColor As Color, traceActivity As Boolean)
            Try
                If Not CanShowDialog() Then Exit Sub
                Using theDialog As New ColorDialog With {.Color = theColor, .FullOpen = True, .AnyColor = True}
                    If theDialog.ShowDialog() = DialogResult.OK Then theColor = theDialog.Color
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- selecting color operation failed.|" & ex.Message)
            End Try
        End Sub

#End Region

#Region "Lists"

        ''' <summary>
        ''' Asks to choose one item of theList; returns its 1-based position, 0 when cancelled.
        ''' </summary>
        Public Function DialogChoice(theMessage As String, theList As Collection, Optional theTitle As String = Nothing, Optional theOwner As Object = Nothing, Optional defaultIndex As Integer = 1) As Integer
            Try
                If theList Is Nothing OrElse theList.Count <= 0 Then Return 0
                Using theWindow As New DialogWindow(theTitle, theMessage)
                    Dim theBox As New ListBox With {.Name = "ListChoice", .Width = 360, .Height = 180, .IntegralHeight = False}
                    For Each theItem As Object In theList
                        theBox.Items.Add(If(theItem Is Nothing, "", theItem.ToString))
                    Next
                    If defaultIndex >= 1 AndAlso defaultIndex <= theBox.Items.Count Then theBox.SelectedIndex = defaultIndex - 1
                    theWindow.AddRow(theBox)
                    theWindow.AddOkCancel()
                    AddHandler theBox.DoubleClick, Sub()
                                                       If theBox.SelectedIndex >= 0 Then theWindow.DialogResult = DialogResult.OK
                                                   End Sub
                    If theWindow.Ask() = DialogResult.OK Then Return theBox.SelectedIndex + 1
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- choosing item operation failed.|" & ex.Message)
            End Try
            Return 0
        End Function

        ''' <summary>
        ''' Asks to choose a text of theList in a combo box of theStyle; returns the text, Nothing when cancelled.
        ''' </summary>
        Public Function DialogList(theMessage As String, theList As Collection, theTitle As String, defaultValue As String, theStyle As ComboBoxStyle) As String
            Try
                Using theWindow As New DialogWindow(theTitle, theMessage)
                    Dim theCombo As New ComboBox With {.Name = "ComboChoice", .Width = 360, .DropDownStyle = theStyle}
                    If theList IsNot Nothing Then
                        For Each theItem As Object In theList
                            theCombo.Items.Add(If(theItem Is Nothing, "", theItem.ToString))
                        Next
                    End If
                    If Len(defaultValue) > 0 AndAlso theCombo.Items.Contains(defaultValue) Then
                        theCombo.SelectedItem = defaultValue
                    ElseIf Len(defaultValue) > 0 AndAlso theStyle <> ComboBoxStyle.DropDownList Then
                        theCombo.Text = defaultValue
                    ElseIf theCombo.Items.Count > 0 Then
                        theCombo.SelectedIndex = 0
                    End If
                    theWindow.AddRow(theCombo)
                    theWindow.AddOkCancel()
                    If theWindow.Ask() = DialogResult.OK Then Return theCombo.Text
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- choosing list item operation failed.|" & ex.Message)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Asks to check items of a dictionary (name, checked). On OK the dictionary holds only the checked names (True), in the
        ''' order shown. Returns the number of checked items, -1 when cancelled.
        ''' </summary>
        ''' <param name="sortIt">Shows the items sorted.</param>
        ''' <param name="allowOrder">Offers Up/Down buttons to order the items.</param>
        ''' <param name="allowEmpty">False: OK needs at least one checked item.</param>
        ''' <param name="acceptNew">Offers a field to add new items.</param>
        ''' <param name="theHint">Text shown under the list.</param>
        ''' <param name="defaultValue">Item selected at first.</param>
        ''' <param name="helpLink">Address of a help page offered as a link.</param>
        Public Function DialogCheckList(theList As Dictionary(Of String, Boolean), Optional theTitle As String = Nothing, Optional theLabel As String = Nothing,
                                        Optional sortIt As Boolean = False, Optional allowOrder As Boolean = False, Optional allowEmpty As Boolean = True,
                                        Optional acceptNew As Boolean = False, Optional theHint As String = Nothing, Optional defaultValue As String = Nothing,
                                        Optional helpLink As String = Nothing) As Integer
            If theList Is Nothing Then Return -1
            Dim theItems As New List(Of KeyValuePair(Of String, Boolean))(theList)
            Dim theChecked As List(Of String) = AskCheckList(theItems, theTitle, theLabel, sortIt, allowOrder, allowEmpty, acceptNew, theHint, defaultValue, helpLink)
            If theChecked Is Nothing Then Return -1
            theList.Clear()
            For Each theName As String In theChecked
                theList(theName) = True
            Next
            Return theChecked.Count
        End Function

        ''' <summary>
        ''' Asks to check items of a collection whose items read "name]#[True" or "name]#[False" (a bare name counts as checked).
        ''' On OK the collection holds only the checked names, keyed by themselves. Returns the number of checked items, -1 when cancelled.
        ''' </summary>
        Public Function DialogCheckList(theList As Collection, Optional theTitle As String = Nothing, Optional theLabel As String = Nothing,
                                        Optional sortIt As Boolean = False, Optional allowOrder As Boolean = False, Optional allowEmpty As Boolean = True,
                                        Optional acceptNew As Boolean = False, Optional theHint As String = Nothing, Optional defaultValue As String = Nothing,
                                        Optional helpLink As String = Nothing) As Integer
            If theList Is Nothing Then Return -1
            Dim theItems As New List(Of KeyValuePair(Of String, Boolean))
            For Each theItem As Object In theList
                Dim theParts() As String = Split(If(theItem Is Nothing, "", theItem.ToString), cCheckTag)
                Dim isChecked As Boolean = True
                If theParts.Length > 1 AndAlso Not Boolean.TryParse(theParts(1), isChecked) Then isChecked = False
                theItems.Add(New KeyValuePair(Of String, Boolean)(theParts(0), isChecked))
            Next
            Dim theChecked As List(Of String) = AskCheckList(theItems, theTitle, theLabel, sortIt, allowOrder, allowEmpty, acceptNew, theHint, defaultValue, helpLink)
            If theChecked Is Nothing Then Return -1
            theList.Clear()
            For Each theName As String In theChecked
                If Not theList.Contains(theName) Then theList.Add(theName, theName)
            Next
            Return theChecked.Count
        End Function

        ''' <summary>The check list window of both DialogCheckList: the checked names in the order shown, Nothing when cancelled.</summary>
        Private Function AskCheckList(theItems As List(Of KeyValuePair(Of String, Boolean)), theTitle As String, theLabel As String, sortIt As Boolean,
                                      allowOrder As Boolean, allowEmpty As Boolean, acceptNew As Boolean, theHint As String, defaultValue As String,
                                      helpLink As String) As List(Of String)
            Try
                Using theWindow As New DialogWindow(theTitle, theLabel)
                    Dim theBox As New CheckedListBox With {.Name = "CheckListValues", .Width = 360, .Height = 220, .CheckOnClick = True, .IntegralHeight = False, .Sorted = sortIt}
                    For Each theItem In theItems
                        If Not theBox.Items.Contains(theItem.Key) Then theBox.Items.Add(theItem.Key, theItem.Value)
                    Next
                    If Len(defaultValue) > 0 Then theBox.SelectedIndex = theBox.Items.IndexOf(defaultValue)
                    theWindow.AddRow(theBox)
                    If allowOrder AndAlso Not sortIt Then
                        Dim theMoves As New FlowLayoutPanel With {.AutoSize = True}
                        Dim moveItem = Sub(theStep As Integer)
                                           Dim theIndex As Integer = theBox.SelectedIndex
                                           If theIndex < 0 OrElse theIndex + theStep < 0 OrElse theIndex + theStep >= theBox.Items.Count Then Exit Sub
                                           Dim theValue As Object = theBox.Items(theIndex)
                                           Dim isChecked As Boolean = theBox.GetItemChecked(theIndex)
                                           theBox.Items.RemoveAt(theIndex)
                                           theBox.Items.Insert(theIndex + theStep, theValue)
                                           theBox.SetItemChecked(theIndex + theStep, isChecked)
                                           theBox.SelectedIndex = theIndex + theStep
                                       End Sub
                        Dim theUp As New Button With {.Name = "Up_Button", .Text = GuiLabel(6, "Up"), .AutoSize = True}
                        Dim theDown As New Button With {.Name = "Down_Button", .Text = GuiLabel(7, "Down"), .AutoSize = True}
                        AddHandler theUp.Click, Sub() moveItem(-1)
                        AddHandler theDown.Click, Sub() moveItem(1)
                        theMoves.Controls.AddRange({theUp, theDown})
                        theWindow.AddRow(theMoves)
                    End If
                    If acceptNew Then
                        Dim theNewRow As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
                        Dim theNew As New TextBox With {.Name = "TextNewValue", .Width = 260}
                        Dim theAdd As New Button With {.Name = "Add_Button", .Text = GuiLabel(8, "Add"), .AutoSize = True}
                        AddHandler theAdd.Click, Sub()
                                                     Dim theName As String = theNew.Text.Trim
                                                     If Len(theName) <= 0 Then Exit Sub
                                                     Dim theIndex As Integer = theBox.Items.IndexOf(theName)
                                                     If theIndex < 0 Then theIndex = theBox.Items.Add(theName)
                                                     theBox.SetItemChecked(theIndex, True)
                                                     theNew.Clear()
                                                 End Sub
                        theNewRow.Controls.AddRange({theNew, theAdd})
                        theWindow.AddRow(theNewRow)
                    End If
                    If Len(theHint) > 0 Then theWindow.AddRow(New Label With {.AutoSize = True, .MaximumSize = New Size(360, 0), .Text = ToDisplayText(theHint)})
                    If Len(helpLink) > 0 Then
                        Dim theLink As New LinkLabel With {.AutoSize = True, .Text = GuiLabel(9, "Help")}
                        AddHandler theLink.LinkClicked, Sub() AppMgnt.OpenWithDefaultHandler(helpLink)
                        theWindow.AddRow(theLink)
                    End If
                    theWindow.AddOkCancel()
                    If Not allowEmpty Then
                        AddHandler theWindow.FormClosing, Sub(sender As Object, e As FormClosingEventArgs)
                                                              If theWindow.DialogResult = DialogResult.OK AndAlso theBox.CheckedItems.Count <= 0 Then e.Cancel = True
                                                          End Sub
                    End If
                    If theWindow.Ask() <> DialogResult.OK Then Return Nothing
                    Dim theChecked As New List(Of String)
                    For Each theItem As Object In theBox.CheckedItems
                        theChecked.Add(theItem.ToString)
                    Next
                    Return theChecked
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- checking list operation failed.|" & ex.Message)
            End Try
            Return Nothing
        End Function

#End Region

#Region "Files and folders"

        ''' <summary>
        ''' Asks a file to open; returns its path, an empty string when cancelled.
        ''' </summary>
        ''' <param name="theFilter">A file dialog filter ("text|*.ext"), or a description completed with theExtension.</param>
        ''' <param name="theExtension">Extension of the files (".vcf", "xml", ".*").</param>
        ''' <param name="theFile">File offered at first (its folder is opened).</param>
        Public Function DialogFileOpen(theFilter As String, theExtension As String, Optional theFile As String = Nothing, Optional theTitle As String = Nothing,
                                       Optional theDirectory As String = Nothing, Optional multiSelect As Boolean = False, Optional showReadOnly As Boolean = False,
                                       Optional checkFileExists As Boolean = True, Optional restoreDirectory As Boolean = True) As String
            Try
                If Not CanShowDialog() Then Return ""
                Using theDialog As New OpenFileDialog With {.Multiselect = multiSelect, .ShowReadOnly = showReadOnly, .CheckFileExists = checkFileExists,
                                                            .RestoreDirectory = restoreDirectory}
                    PrepareFileDialog(theDialog, theFilter, theExtension, theFile, theTitle, theDirectory)
                    If theDialog.ShowDialog() = DialogResult.OK Then Return If(multiSelect, Join(theDialog.FileNames, ";"), theDialog.FileName)
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- selecting file to open operation failed.|" & ex.Message)
            End Try
            Return ""
        End Function

        ''' <summary>Asks a file to save; returns its path, an empty string when cancelled.</summary>
        Public Function DialogFileSave(theFilter As String, theExtension As String, theFile As String, Optional theTitle As String = Nothing,
                                       Optional theDirectory As String = Nothing, Optional overwritePrompt As Boolean = True) As String
            Try
                If Not CanShowDialog() Then Return ""
                Using theDialog As New SaveFileDialog With {.OverwritePrompt = overwritePrompt, .AddExtension = True}
                    PrepareFileDialog(theDialog, theFilter, theExtension, theFile, theTitle, theDirectory)
                    If theDialog.ShowDialog() = DialogResult.OK Then Return theDialog.FileName
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- selecting file to save operation failed.|" & ex.Message)
            End Try
            Return ""
        End Function

        ''' <summary>Asks a folder; returns its path, an empty string when cancelled.</summary>
        Public Function DialogFolderSelect(theDescription As String, Optional theRoot As Environment.SpecialFolder = Environment.SpecialFolder.Desktop,
                                           Optional selectedPath As String = Nothing, Optional showNewFolder As Boolean = True, Optional traceActivity As Boolean = False) As String
            Try
                If Not CanShowDialog() Then Return ""
                Using theDialog As New FolderBrowserDialog With {.Description = ToDisplayText(theDescription), .RootFolder = theRoot, .ShowNewFolderButton = showNewFolder}
                    If Len(selectedPath) > 0 AndAlso Directory.Exists(selectedPath) Then theDialog.SelectedPath = selectedPath
                    If theDialog.ShowDialog() = DialogResult.OK Then Return theDialog.SelectedPath
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- selecting folder operation failed.|" & ex.Message)
            End Try
            Return ""
        End Function

        ''' <summary>Asks a text file and inserts its content at the caret of theTextBox.</summary>
        Public Sub InsertNotesFromFile(theTextBox As TextBox)
            Try
                If theTextBox Is Nothing Then Exit Sub
                Dim theFile As String = DialogFileOpen(GuiLabel(10, "Text files") & " (*.txt)|*.txt|" & GuiLabel(3, "All files") & " (*.*)|*.*", "txt")
                If Len(theFile) <= 0 Then Exit Sub
                theTextBox.SelectedText = File.ReadAllText(theFile).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- inserting notes from file operation failed.|" & ex.Message)
            End Try
        End Sub

        ''' <summary>Inserts the date and time of now at the caret of theTextBox, as a note heading.</summary>
        Public Sub InsertNotesFromDate(theTextBox As TextBox)
            If theTextBox Is Nothing Then Exit Sub
            theTextBox.SelectedText = Now.ToString("g") & " : "
        End Sub

#End Region

#Region "Search"

        ''' <summary>
        ''' Asks the key words of a search in the XML data and how to match them: all words (andMode), one of them (orMode),
        ''' or the exact phrase (neither), as part of a value (containsMode) or whole values. Returns the key words, Nothing when cancelled.
        ''' </summary>
        ''' <param name="theField">Field searched, shown to the user when onlyThisField is True.</param>
        Public Function SearchXmlDialog(ByRef andMode As Boolean, ByRef orMode As Boolean, ByRef containsMode As Boolean, theField As String, onlyThisField As Boolean) As String
            Try
                Using theWindow As New DialogWindow(Nothing, GuiLabel(11, "Search"))
                    If onlyThisField AndAlso Len(theField) > 0 Then theWindow.AddRow(New Label With {.AutoSize = True, .Text = theField})
                    Dim theText As New TextBox With {.Name = "TextValue", .Width = 360, .Text = SearchValueStored}
                    theWindow.AddRow(theText)
                    Dim theAnd As New RadioButton With {.Name = "RadioAnd", .AutoSize = True, .Text = GuiLabel(12, "All the words"), .Checked = andMode}
                    Dim theOr As New RadioButton With {.Name = "RadioOr", .AutoSize = True, .Text = GuiLabel(13, "One of the words"), .Checked = orMode AndAlso Not andMode}
                    Dim thePhrase As New RadioButton With {.Name = "RadioPhrase", .AutoSize = True, .Text = GuiLabel(14, "The exact phrase"), .Checked = Not (andMode OrElse orMode)}
                    Dim theContains As New CheckBox With {.Name = "CheckContains", .AutoSize = True, .Text = GuiLabel(15, "Part of a value"), .Checked = containsMode}
                    Dim theModes As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False}
                    theModes.Controls.AddRange({theAnd, theOr, thePhrase, theContains})
                    theWindow.AddRow(theModes)
                    Dim theOk As Button = theWindow.AddOkCancel()
                    theOk.Enabled = Len(theText.Text) > 0
                    AddHandler theText.TextChanged, Sub() theOk.Enabled = Len(theText.Text.Trim) > 0
                    If theWindow.Ask() <> DialogResult.OK Then Return Nothing
                    andMode = theAnd.Checked
                    orMode = theOr.Checked
                    containsMode = theContains.Checked
                    SearchValueStored = theText.Text.Trim
                    Return SearchValueStored
                End Using
            Catch ex As Exception
                ErrorListMgnt.AddError("DialogMgnt- asking search operation failed.|" & ex.Message)
            End Try
            Return Nothing
        End Function

#End Region

    End Module

End Namespace
