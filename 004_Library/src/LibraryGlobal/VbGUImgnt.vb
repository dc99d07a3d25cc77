Namespace LibraryGlobal

    ''' <summary>WinForms control helpers (combo and list box values, decimal keys) and the modes of a record dialog.</summary>
    Public Module VbGUImgnt

        ''' <summary>Mode of a record dialog; the several spellings of a mode share its value (adding is 1 and duplicating 3: the contact list passes them as numbers).</summary>
        Public Enum displayDialogType
            addDialog = 1
            Add = 1
            Adding = 1
            ADD_CARD = 1
            [NEW] = 1
            displayNew = 1
            dlgAdd = 1
            EditAdd = 1
            changeDialog = 0
            CHANGE = 0
            modify = 0
            Modifying = 0
            EDIT_CARD = 0
            displayChange = 0
            dlgEdit = 0
            viewDialog = 2
            DISPLAY = 2
            VIEW_CARD = 2
            displayView = 2
            modal = 2
            deleteDialog = 4
            DELETE = 4
            DELETE_CARD = 4
            displayDelete = 4
            duplicateDialog = 3
            Duplicate = 3
            DUPLICATE_CARD = 3
            displayDuplicate = 3
        End Enum

        ''' <summary>
        ''' Looks for theValue among the items of a combo (case ignored), adds it when missing and addIt is True,
        ''' and selects it when selectIt is True. True when the value is in the list.
        ''' </summary>
        Public Function ComboBoxCheckValue(theCombo As ToolStripComboBox, theValue As String, Optional selectIt As Boolean = True, Optional addIt As Boolean = True) As Boolean
            If theCombo Is Nothing Then Return False
            Return ComboBoxCheckValue(theCombo.ComboBox, theValue, selectIt, addIt)
        End Function

        ''' <summary>
        ''' Looks for theValue among the items of a combo (case ignored), adds it when missing and addIt is True,
        ''' and selects it when selectIt is True. True when the value is in the list.
        ''' </summary>
        Public Function ComboBoxCheckValue(theCombo As ComboBox, theValue As String, Optional selectIt As Boolean = True, Optional addIt As Boolean = True) As Boolean
            Try
                If theCombo Is Nothing OrElse theValue Is Nothing Then Return False
                Dim theIndex As Integer = IndexOfText(theCombo.Items, theValue)
                If theIndex < 0 Then
                    If Not addIt Then Return False
                    theIndex = theCombo.Items.Add(theValue)
                End If
                If selectIt Then theCombo.SelectedIndex = theIndex
                Return True
            Catch ex As Exception
                ErrorListMgnt.AddError("VbGUImgnt- checking combo value operation failed: " & theValue & "|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>Position of a text among items (case ignored), -1 when missing.</summary>
        Private Function IndexOfText(theItems As IList, theValue As String) As Integer
            For i As Integer = 0 To theItems.Count - 1
                If String.Equals(If(theItems(i) Is Nothing, "", theItems(i).ToString), theValue, StringComparison.CurrentCultureIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>Items of a combo as a collection of texts.</summary>
        Public Function GetCollFromCombo(theCombo As ToolStripComboBox) As Collection
            Return GetCollFromItems(If(theCombo Is Nothing, Nothing, theCombo.Items))
        End Function

        ''' <summary>Items of a list box as a collection of texts.</summary>
        Public Function GetCollFromListBox(theList As ListBox) As Collection
            Return GetCollFromItems(If(theList Is Nothing, Nothing, theList.Items))
        End Function

        ''' <summary>Texts of items as a collection (an empty text for Nothing).</summary>
        Private Function GetCollFromItems(theItems As IList) As Collection
            Dim theList As New Collection
            If theItems IsNot Nothing Then
                For Each theItem As Object In theItems
                    theList.Add(If(theItem Is Nothing, "", theItem.ToString))
                Next
            End If
            Return theList
        End Function

        ''' <summary>Fills a list box with the texts of a collection and selects selectedValue.</summary>
        Public Sub SetListBoxFromColl(theList As ListBox, theItems As Collection, selectedValue As String)
            Try
                If theList Is Nothing Then Exit Sub
                theList.Items.Clear()
                If theItems IsNot Nothing Then
                    For Each theItem As Object In theItems
                        If theItem IsNot Nothing AndAlso Len(theItem.ToString) > 0 AndAlso Not theList.Items.Contains(theItem.ToString) Then theList.Items.Add(theItem.ToString)
                    Next
                End If
                If Len(selectedValue) > 0 Then theList.SelectedIndex = theList.Items.IndexOf(selectedValue)
            Catch ex As Exception
                ErrorListMgnt.AddError("VbGUImgnt- filling list box operation failed.|" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Selects theValue in a list box; True when it was there already, False when it had to be added (or is empty).
        ''' </summary>
        Public Function ListBoxCheckValue(theList As ListBox, theValue As String) As Boolean
            If theList Is Nothing OrElse Len(theValue) <= 0 Then Return False
            Dim theIndex As Integer = IndexOfText(theList.Items, theValue)
            Dim isThere As Boolean = theIndex >= 0
            If Not isThere Then theIndex = theList.Items.Add(theValue)
            theList.SelectedIndex = theIndex
            Return isThere
        End Function

        ''' <summary>Position of theValue among the items of a combo (case ignored), -1 when missing.</summary>
        Public Function GetPositionValue(theCombo As ToolStripComboBox, theValue As String) As Integer
            If theCombo Is Nothing OrElse theValue Is Nothing Then Return -1
            Return IndexOfText(theCombo.Items, theValue)
        End Function

        ''' <summary>
        ''' True when the key typed in a text box keeps it a decimal number: digits, editing keys, one decimal separator
        ''' ("." or "," shown as the one of the culture) and a leading minus sign.
        ''' </summary>
        Public Function IsDecimalTextBoxKeyPress(sender As Object, e As KeyPressEventArgs) As Boolean
            If e Is Nothing Then Return False
            If Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) Then Return True
            Dim theBox As TextBoxBase = TryCast(sender, TextBoxBase)
            Dim theText As String = If(theBox Is Nothing, "", theBox.Text)
            Dim theSelection As String = If(theBox Is Nothing, "", theBox.SelectedText)
            Dim theSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            If e.KeyChar = "."c OrElse e.KeyChar = ","c OrElse e.KeyChar.ToString = theSeparator Then
                If theText.Contains(theSeparator) AndAlso Not theSelection.Contains(theSeparator) Then Return False
                If theBox IsNot Nothing AndAlso theSeparator.Length = 1 Then e.KeyChar = theSeparator(0)
                Return True
            End If
            If e.KeyChar = "-"c Then Return theBox Is Nothing OrElse (theBox.SelectionStart = 0 AndAlso (Not theText.Contains("-") OrElse theSelection.Contains("-")))
            Return False
        End Function

    End Module

End Namespace
