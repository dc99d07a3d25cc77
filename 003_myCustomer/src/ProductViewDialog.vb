' A product details dialog that shows one product as a ListView of rows (SetProduct) and lets the
' user edit them, and ends with OK or Cancel through DialogResult. The Tag on each row's second
' subitem names its edit kind ("Date", "Long", "Decimal", "Percent", "String", "StringList",
' "NoEdit"), and both the in-place label edit handlers and the double-click handler branch on it.
' Any change to a numeric row calls CalculateProduct, which rereads rows 5 to 8 and writes the
' total into row 9, so those row positions must stay fixed. Failures in every handler are caught
' and passed to ErrorListMgnt instead of being raised.
Imports System.Windows.Forms

Imports LibraryGlobal
Imports LibraryTool
Imports LibraryHTTP

Public Class ProductViewDialog

    ''' <summary>
    ''' Prefix for every log entry and error message raised by this dialog.
    ''' </summary>
    Const InfoLabel As String = "ProductServiceDlg"

    Private _logActivity As Boolean = False                 ' Log activity on/off sign
    ''' <summary>
    ''' Reset to 0 when a label edit starts to be checked, and set to the edited row's index only
    ''' when that check finishes without an early exit.
    ''' </summary>
    Private ListViewIndexSelected As Integer = 0

    ''' <summary>
    ''' Public access to Log activity on/off sign
    ''' </summary>
    Public Property logActivity As Boolean
        Get
            Return _logActivity
        End Get
        Set(value As Boolean)
            _logActivity = value
        End Set
    End Property
    ''' <summary>
    ''' Dialog creation
    ''' </summary>
    Sub New(Optional activateLog As Boolean = False, Optional forceLabels As Boolean = False)

        Try
            ' This call is required by the designer.
            InitializeComponent()

            ' Activate or not the log activity
            Me.logActivity = activateLog

            ' Forced so that the creation is logged even when activateLog is False.
            logIt("New Dialog object with activity to: " & activateLog, True)

            If forceLabels Then
                logIt("Force loading Labels from Form: " & Me.Name)

                ' With forceLabels, labels are first loaded from the form's own controls, and then
                ' ReadLabelWindow below applies the language texts.
                If Not LanguageMgnt.GetObjectForm(Me, Me.components, Nothing, True, False) Then
                    logIt("Unable to force current Form's labels loading: " & Me.Name)
                End If
            End If

            ' Load languages for labels / message / tooltip / controls / menus in Form
            If Not LanguageMgnt.ReadLabelWindow(Me, Me.components, Nothing, True, False) Then
                logIt("Unable to read labels' List dialog")
            End If
        Catch ex As Exception
            ' Log activation is not active yet, so force log
            ErrorListMgnt.AddError(InfoLabel & "- unable to create new dialog." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Writing log events
    ''' </summary>
    Private Sub logIt(ByVal theInformation As String,
                      Optional ByVal forceIt As Boolean = False)

        Try
            ' Writes only when logging is on for this dialog or the caller forces it, so ordinary
            ' calls are silent by default.
            If Me.logActivity Or forceIt Then LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)

        Catch ex As Exception
            ' Log activation is not active yet, so force log
            ErrorListMgnt.AddError(InfoLabel & "- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Calculating detail and total
    ''' </summary>
    Private Sub CalculateProduct()

        Try
            ' Rows are read by fixed position: 5 is quantity, 6 unit price, 7 discount percent, 8
            ' tax percent, and the result goes to row 9. CLng rounds a fractional quantity to the
            ' nearest even whole number, so "2.5" becomes 2.
            Dim QtyProduct As Long = CLng(Me.SetProduct.Items(5).SubItems(0).Text)
            Dim PriceUnitProduct As Decimal = CDec(Me.SetProduct.Items(6).SubItems(0).Text)
            Dim TakeOffProduct As Decimal = CDec(Me.SetProduct.Items(7).SubItems(0).Text)
            Dim TaxProduct As Decimal = CDec(Me.SetProduct.Items(8).SubItems(0).Text)

            ' Discount is applied before tax, and each step runs only for a positive rate.
            ' Example: quantity 3 at 10 gives 30, a 10 percent discount leaves 27, and 20 percent
            ' tax gives 32.4, shown in the current culture's currency format.
            Dim NewTotal As Decimal = PriceUnitProduct * QtyProduct
            If TakeOffProduct > 0 Then NewTotal = NewTotal - (NewTotal * TakeOffProduct / 100)
            If TaxProduct > 0 Then NewTotal = NewTotal + (NewTotal * TaxProduct / 100)

            Me.SetProduct.Items(9).SubItems(0).Text = FormatCurrency(NewTotal)
        Catch ex As Exception
            ' If any row text fails to convert, or there are fewer than ten rows, the error is
            ' logged and row 9 keeps its old value.
            ErrorListMgnt.AddError(InfoLabel & "- calculating value operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keyboard key pressed
    ''' </summary>
    Private Sub ProductDialog_KeyUp(sender As Object, e As Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Try
            ' Lets a key press switch the display language and reload the form's labels.
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, Me.components, e, False, False) Then logIt("Unable to reload Windows' Labels: " & Me.Name)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- checking language display operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Runs even after a failure, so the busy state is always cleared.
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' Loading dialog 
    ''' </summary>
    Private Sub ProductDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Selecting cancel button
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Try
            ' Setting DialogResult closes a modally shown form and returns Cancel to the caller.
            DialogResult = System.Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- Cancel button operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Selecting OK button
    ''' </summary>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click

        Try
            ' Returns OK to the caller. The edited values stay in the SetProduct rows for the
            ' caller to read.
            DialogResult = System.Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- Ok button operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' After information label modifying
    ''' </summary>
    Private Sub SetProduct_AfterLabelEdit(sender As Object, e As System.Windows.Forms.LabelEditEventArgs) Handles SetProduct.AfterLabelEdit

        Try
            ' Starts from 0 so that any early exit below leaves no row index recorded.
            ListViewIndexSelected = 0

            Dim MyList As ListView = CTypeDynamic(Of ListView)(sender)

            If MyList Is Nothing Then Exit Sub

            If MyList.SelectedItems Is Nothing Then Exit Sub

            Dim SelectedItem As ListViewItem = MyList.SelectedItems(0)

            ' The ListView passes a Nothing label when the user ends the edit without a change, so
            ' there is nothing to check.
            If SelectedItem.SubItems(1).Tag Is Nothing OrElse e.Label Is Nothing Then Exit Sub

            Select Case SelectedItem.SubItems(1).Tag.ToString()

                Case "StringList", "NoEdit"

                    ' None changes possible
                    e.CancelEdit = True

                Case "Date"

                    ' A label that cannot be read as a date is rejected, and the old text is kept.
                    If Not IsDate(e.Label.ToString) Then e.CancelEdit = True

                ' Numeric rows accept only numeric text. An accepted value triggers a new total,
                ' so editing the quantity, price, discount or tax in place updates row 9 at once.
                Case "Long", "Decimal", "Percent"

                    If Not IsNumeric(e.Label.ToString) Then
                        e.CancelEdit = True
                    Else
                        ' The new text is applied now so the total is calculated from it.
                        SelectedItem.Text = e.Label.ToString
                        CalculateProduct()
                    End If

            End Select

            ListViewIndexSelected = SelectedItem.Index

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- after information editing operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Before information label modifying
    ''' </summary>
    Private Sub SetProduct_BeforeLabelEdit(sender As Object, e As System.Windows.Forms.LabelEditEventArgs) Handles SetProduct.BeforeLabelEdit

        Try
            ' Mirrors the check in AfterLabelEdit, but blocks read-only and list rows before the
            ' edit box opens.
            Dim MyList As ListView = CTypeDynamic(Of ListView)(sender)

            If MyList Is Nothing Then Exit Sub

            If MyList.SelectedItems Is Nothing Then Exit Sub

            Dim SelectedItem As ListViewItem = MyList.SelectedItems(0)

            If SelectedItem.SubItems(1).Tag Is Nothing Then Exit Sub

            Select Case SelectedItem.SubItems(1).Tag.ToString()
                ' List rows are edited only through the double-click check list, and NoEdit rows
                ' never change.
                Case "StringList", "NoEdit"

                    ' None changes possible
                    e.CancelEdit = True

            End Select

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- before information editing operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Double clic editing
    ''' </summary>
    Private Sub SetProduct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetProduct.DoubleClick

        Try
            If Me.SetProduct.SelectedItems Is Nothing Then Exit Sub

            Dim SelectedItem As ListViewItem = Me.SetProduct.SelectedItems(0)

            If SelectedItem.SubItems(1).Tag Is Nothing Then Exit Sub

            ' Double-click opens an editor dialog matched to the row's Tag. The row text changes
            ' only when that dialog reports success.
            Select Case SelectedItem.SubItems(1).Tag.ToString()
                Case "Date"
                    ' The date picker starts at the current date when the row holds no readable
                    ' date.
                    Dim ObjectDate As Date = Now
                    If IsDate(SelectedItem.SubItems(0).Text) Then ObjectDate = CDate(SelectedItem.SubItems(0).Text)

                    If DialogMgnt.DialogDateSelection(ObjectDate, 1, Nothing, False, Nothing) Then SelectedItem.SubItems(0).Text = ObjectDate.ToShortDateString

                Case "Long"

                    Dim ValueObject As Long = 0
                    If IsNumeric(SelectedItem.SubItems(0).Text) Then ValueObject = CLng(SelectedItem.SubItems(0).Text)

                    If DialogMgnt.DialogValue(ValueObject, SelectedItem.SubItems(1).Text, Nothing, ValueObject, 0L, -1L) Then SelectedItem.SubItems(0).Text = ValueObject.ToString

                    ' Recalculated whether or not the value dialog was confirmed, so row 9 always
                    ' reflects the current row texts.
                    CalculateProduct()

                Case "Decimal"

                    Dim ValueObject As New Decimal
                    If IsNumeric(SelectedItem.SubItems(0).Text) Then ValueObject = CDec(SelectedItem.SubItems(0).Text)

                    ' Decimal values are shown back in currency format, while Percent values below
                    ' are limited to 0 to 100 and shown with two decimals.
                    If DialogMgnt.DialogValue(ValueObject, SelectedItem.SubItems(1).Text, Nothing, ValueObject, "€", 0D, -1D) Then SelectedItem.SubItems(0).Text = FormatCurrency(ValueObject)

                    CalculateProduct()

                Case "Percent"

                    Dim ValueObject As New Decimal
                    If IsNumeric(SelectedItem.SubItems(0).Text) Then ValueObject = CDec(SelectedItem.SubItems(0).Text)

                    If DialogMgnt.DialogValue(ValueObject, SelectedItem.SubItems(1).Text, Nothing, ValueObject, "%", 0D, 100D) Then SelectedItem.SubItems(0).Text = FormatNumber(ValueObject.ToString, 2)

                    CalculateProduct()

                Case "String"

                    Dim textReturn As String = DialogMgnt.DialogText(SelectedItem.SubItems(1).Text, Nothing, SelectedItem.SubItems(0).Text, False, Nothing, True, False, False)

                    ' An empty return leaves the text unchanged, so a string row cannot be cleared
                    ' this way.
                    If Len(textReturn) > 0 Then SelectedItem.SubItems(0).Text = textReturn

                Case "StringList"

                    ' Collection of categories
                    Dim StringCollection As New Collection

                    ' Collection is select previously
                    Dim TextArray() As String = Split(SelectedItem.SubItems(0).Text, ";", , CompareMethod.Binary)

                    ' Each non-empty string is added as checked
                    For i As Integer = 0 To TextArray.Length - 1
                        ' Each entry is stored as its text, then "]#[", then a checked flag, and
                        ' keyed by its text. A Visual Basic Collection compares keys without
                        ' regard to case, so a repeated entry raises an error, which is logged and
                        ' leaves the row unchanged.
                        If Len(TextArray(i)) > 0 Then StringCollection.Add(TextArray(i) & "]#[" & True, TextArray(i))
                    Next

                    ' Add possible categories
                    If SelectedItem.SubItems(0).Tag IsNot Nothing Then

                        ' The cell's Tag holds every available choice separated by semicolons.
                        ' Choices already present by key are skipped, so each one appears once and
                        ' keeps its checked state.
                        TextArray = Split(SelectedItem.SubItems(0).Tag.ToString, ";", , CompareMethod.Binary)

                        For i As Integer = 0 To TextArray.Length - 1
                            ' Added unchecked, after the already-selected entries.
                            If Len(TextArray(i)) > 0 And Not StringCollection.Contains(TextArray(i)) Then StringCollection.Add(TextArray(i) & "]#[" & False, TextArray(i))
                        Next
                    End If

                    ' Show all possibles keywords
                    If DialogMgnt.DialogCheckList(StringCollection, Nothing, Nothing, False, False, True, False, Nothing, Nothing, Nothing) <> -1 Then

                        ' A result other than -1 is treated as confirmation. The row text is then
                        ' rebuilt from the whole collection in its current order, joined by
                        ' semicolons.
                        SelectedItem.SubItems(0).Text = Nothing

                        For i As Integer = 1 To StringCollection.Count

                            ' A separator is added only after the first entry, so "a" then "b"
                            ' gives "a;b" with no leading semicolon.
                            If Len(SelectedItem.SubItems(0).Text) > 0 Then SelectedItem.SubItems(0).Text &= ";"

                            SelectedItem.SubItems(0).Text &= StringCollection.Item(i).ToString
                        Next
                    End If

                Case "NoEdit"

                    ' None changes possible

                Case Else
            End Select

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- double click editing operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Selection change index
    ''' </summary>
    Private Sub SetProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetProduct.SelectedIndexChanged

    End Sub
End Class
