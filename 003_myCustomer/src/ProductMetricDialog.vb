' Shows product statistics in a dialog as a percentage chart, one metric at a time, chosen through
' a group of radio buttons. The constructor keeps a DataSet (tables Rank and Category, whose rows
' carry Label and count) and a dictionary of counters (Products plus one count per metric), and
' loads the form's labels. Load restores the saved window size and calls DisplayGraph, and each
' radio button that becomes checked calls it again to rebuild the chart series, the legend and the
' exportValues dictionary. The export button writes exportValues to a CSV file, so the file
' matches the metric drawn last, and closing the form saves its size.
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.StringMgnt
Imports LibraryGlobal.ListMgnt

Public Class ProductMetricDialog

#Region "Interface"
#End Region
#Region "Constantes "
  ''' <summary>
  ''' Label passed to WriteTheLog, so log entries from this dialog can be grouped together.
  ''' </summary>
  Private Const InfoLabel As String = "MetricProductDlg"
#End Region
#Region "Membres de la form "
  Private Property logActivity As Boolean = False
  Private Property theFormName As String = Nothing
  Private Property theDataSet As DataSet = Nothing
  ''' <summary>
  ''' Counter keys read by DisplayGraph are Products (the total) and Price, Tax, Personal, Reminder
  ''' and Tags (one per metric).
  ''' </summary>
  Private Property theCounters As Dictionary(Of String, Integer) = Nothing
  ''' <summary>
  ''' Filled by DisplayGraph as label to "count]|[percent" and read only by ButtonExport_Click, so
  ''' an export always holds the last metric drawn.
  ''' </summary>
  Private exportValues As Dictionary(Of String, String) = Nothing

#End Region
#Region "Accesseurs"
#End Region
#Region "Evènements"
#End Region
#Region "Constructeurs"
  Public Sub New(ByVal theValueSet As DataSet, ByVal theValueCounters As Dictionary(Of String, Integer), Optional ByVal traceActivity As Boolean = False, Optional ByVal forceLabels As Boolean = False)
    '
    ' This call is required by the designer.
    '
    Try
      '
      InitializeComponent()
      '
      ' Add any initialization after the InitializeComponent() call.
      '
      logActivity = traceActivity
      '
      theDataSet = theValueSet
      ' Both references are kept as given and are read later, each time DisplayGraph runs.
      theCounters = theValueCounters
      '
      If (forceLabels) Then
        logIt("Force loading Labels from Form: " & Name)
        ' When forceLabels is set, labels are fetched through GetObjectForm before ReadLabelWindow
        ' runs. A failure at either step is only logged, so the dialog still opens.
        If Not (GetObjectForm(Me, components, Nothing, True)) Then
          logIt("Unable to force current Form's labels loading: " & Name)
        End If
      End If
      '
      SetLocalMessage(forceLabels)
      If Not (ReadLabelWindow(Me, components, Nothing, True)) Then
        logIt("Unable to read labels' Product metric dialog: " & Name)
      End If
      '
    Catch ex As Exception
      ' Any failure while building the form is recorded through AddError instead of being thrown,
      ' so the caller still receives a dialog object.
      AddError("MetricProductDlg- allocating window dialog operation failed.|" & ex.Message)
    End Try

  End Sub
#End Region
#Region "Méthodes "
  ' Message d'information dans le journal d'évènements
  '
  Private Sub logIt(ByVal theInformation As String)
    '
    Try
      '
      If (logActivity) Then
        ' Logging happens only when the traceActivity flag was passed to the constructor.
        WriteTheLog(theInformation, InfoLabel)
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- unable to log information: " & theInformation & "|" & ex.Message)
    End Try
    '
  End Sub
  '
  ' Fixer les messages par défaut pour ce Formulaire
  '
  Private Function SetLocalMessage(Optional ByVal updateMsg As Boolean = False) As Boolean
    '
    SetLocalMessage = False
    '
    Try
      '
      If (Len(theFormName) <= 0) Then
        ' The form's Name is used as a fallback, so error messages always carry a form identifier.
        theFormName = Me.Name
      End If
      '
      If (currentLanguage Is Nothing) Then
        ' Without a current language the default labels cannot be set. The function then returns
        ' False and records the error.
        AddError("MetricProductDlg- unable to set default labels of Product Metric GUI.|" & theFormName)
        Exit Function
      End If
      '
      SetLocalMessage = True
      '
    Catch ex As Exception
      AddError("MetricProductDlg- default message operation failed|" & ex.Message)
    End Try
    '
  End Function
  '
  ' Display Products statistics data
  '
  Private Sub DisplayGraph()
    '
    Dim theData As Dictionary(Of String, String) = Nothing
    Dim theTitleRank As String = Nothing
    '
    Dim theDataPoint As DataVisualization.Charting.DataPoint = Nothing
    Dim theLegendItem As DataVisualization.Charting.LegendItem = Nothing
    ' This is read outside the Try, so the chart must have at least one legend. If it has none,
    ' the exception reaches the caller's own handler instead of this method's.
    Dim theTitleLegend As DataVisualization.Charting.Legend = ChartDataProduct.Legends(0)
    '
    Try
      '
      If (theDataSet Is Nothing) Then
        ' With no DataSet nothing is drawn, even for the metrics taken from theCounters.
        Exit Try
      End If
      '
      Dim theGlobalCount As Integer = 0
      Dim theTitleCurrent As String = Nothing
      '
      '
      If (exportValues IsNot Nothing) Then
        ' The previous export values are dropped so that a later export cannot mix two metrics.
        exportValues = Nothing
      End If
      '
      exportValues = New Dictionary(Of String, String)
      ButtonExport.Enabled = (exportValues IsNot Nothing)
      ' 
      theData = New Dictionary(Of String, String)
      If (theData Is Nothing) Then
        Exit Try
      End If
      '
      ChartDataProduct.Series(0).Points.Clear()
      ' Clearing both the points and the custom legend items makes a newly chosen metric replace
      ' the chart instead of adding to it.
      theTitleLegend.CustomItems.Clear()
      '
      If (RadioButtonRank.Checked) Then
        '
        If (theDataSet Is Nothing) Then
          Exit Try
        End If
        '
        If Not (theDataSet.Tables.Contains("Rank")) Then
          Exit Try
        End If
        '
        theTitleRank = RadioButtonRank.Text
        '
        theData.Clear()
        ' Rows with the same Label are merged by adding their counts. For example, rows (A,3),
        ' (A,2) and (B,5) give A=5 and B=5, with a global count of 10.
        For Each rDataRow As DataRow In theDataSet.Tables("Rank").Rows
          theTitleCurrent = rDataRow("Label").ToString
          If (theData.ContainsKey(theTitleCurrent)) Then
            ' If a stored value is not numeric, it is reset to "0" before the new count is added
            ' to it.
            If Not (IsNumeric(theData(theTitleCurrent))) Then
              theData(theTitleCurrent) = "0"
            End If
            ' The integer sum is converted back to a string, because theData keeps every value as
            ' text.
            theData(theTitleCurrent) = CInt(theData(theTitleCurrent)) + CInt(rDataRow("count"))
          Else
            theData.Add(theTitleCurrent, CInt(rDataRow("count")).ToString)
          End If
          ' The global count sums every row, so the percentages of all labels add up to about 100.
          theGlobalCount += CInt(rDataRow("count"))
        Next
        theTitleCurrent = Nothing
        '
      ElseIf (RadioButtonCategory.Checked) Then
        '
        If (theDataSet Is Nothing) Then
          Exit Try
        End If
        '
        If Not (theDataSet.Tables.Contains("Category")) Then
          Exit Try
        End If
        '
        theTitleRank = RadioButtonCategory.Text
        '
        theData.Clear()
        ' Same merging as the Rank branch, applied to the Category table.
        For Each rDataRow As DataRow In theDataSet.Tables("Category").Rows
          theTitleCurrent = rDataRow("Label").ToString
          If (theData.ContainsKey(theTitleCurrent)) Then
            If Not (IsNumeric(theData(theTitleCurrent))) Then
              theData(theTitleCurrent) = "0"
            End If
            theData(theTitleCurrent) = CInt(theData(theTitleCurrent)) + CInt(rDataRow("count"))
          Else
            theData.Add(theTitleCurrent, CInt(rDataRow("count")).ToString)
          End If
          theGlobalCount += CInt(rDataRow("count"))
        Next
        theTitleCurrent = Nothing
        '
      ElseIf (RadioButtonPrice.Checked) Then
        '
        If (theCounters Is Nothing) Then
          Exit Try
        End If
        '
        If Not (theCounters.Keys.Contains("Price")) Then
          Exit Try
        End If
        '
        theData.Clear()
        theTitleCurrent = RadioButtonPrice.Text
        ' For counter metrics the whole is the Products counter, and the chart shows two slices:
        ' items that have the metric and the rest.
        theGlobalCount = theCounters("Products")
        theData.Add(theTitleCurrent, theCounters("Price").ToString)
        ' The second slice is Products minus the metric count, with its caption taken from
        ' AddressBookForm message 22. For example, Products=40 and Price=10 give slices of 10 and
        ' 30.
        theData.Add(GetFormMessage("AddressBookForm", 22), theGlobalCount - CInt(theData(theTitleCurrent)))
        ' The legend title becomes, for example, "Price = 10 / 40", built from the radio button's
        ' text.
        theTitleCurrent = theTitleCurrent & " = " & theData(theTitleCurrent) & " / " & theGlobalCount
        '
      ElseIf (RadioButtonTax.Checked) Then
        '
        If (theCounters Is Nothing) Then
          Exit Try
        End If
        '
        If Not (theCounters.Keys.Contains("Tax")) Then
          Exit Try
        End If
        '
        theData.Clear()
        theTitleCurrent = RadioButtonTax.Text
        theGlobalCount = theCounters("Products")
        theData.Add(theTitleCurrent, theCounters("Tax").ToString)
        theData.Add(GetFormMessage("AddressBookForm", 22), theGlobalCount - CInt(theData(theTitleCurrent)))
        theTitleCurrent = theTitleCurrent & " = " & theData(theTitleCurrent) & " / " & theGlobalCount
        '
      ElseIf (RadioButtonPrivate.Checked) Then
        '
        If (theCounters Is Nothing) Then
          Exit Try
        End If
        '
        If Not (theCounters.Keys.Contains("Personal")) Then
          Exit Try
        End If
        '
        theData.Clear()
        theTitleCurrent = RadioButtonPrivate.Text
        theGlobalCount = theCounters("Products")
        ' The Private button reads the counter named Personal.
        theData.Add(theTitleCurrent, theCounters("Personal").ToString)
        theData.Add(GetFormMessage("AddressBookForm", 22), theGlobalCount - CInt(theData(theTitleCurrent)))
        theTitleCurrent = theTitleCurrent & " = " & theData(theTitleCurrent) & " / " & theGlobalCount
        '
      ElseIf (RadioButtonReminder.Checked) Then
        '
        If (theCounters Is Nothing) Then
          Exit Try
        End If
        '
        If Not (theCounters.Keys.Contains("Reminder")) Then
          Exit Try
        End If
        '
        theData.Clear()
        theTitleCurrent = RadioButtonReminder.Text
        theGlobalCount = theCounters("Products")
        theData.Add(theTitleCurrent, theCounters("Reminder").ToString)
        theData.Add(GetFormMessage("AddressBookForm", 22), theGlobalCount - CInt(theData(theTitleCurrent)))
        theTitleCurrent = theTitleCurrent & " = " & theData(theTitleCurrent) & " / " & theGlobalCount
        '
      ElseIf (RadioButtonTag.Checked) Then
        '
        If (theCounters Is Nothing) Then
          Exit Try
        End If
        '
        If Not (theCounters.Keys.Contains("Tags")) Then
          Exit Try
        End If
        '
        theData.Clear()
        theTitleCurrent = RadioButtonTag.Text
        theGlobalCount = theCounters("Products")
        ' The Tag button reads the counter named Tags.
        theData.Add(theTitleCurrent, theCounters("Tags").ToString)
        theData.Add(GetFormMessage("AddressBookForm", 22), theGlobalCount - CInt(theData(theTitleCurrent)))
        theTitleCurrent = theTitleCurrent & " = " & theData(theTitleCurrent) & " / " & theGlobalCount
        '
      End If
      '
      If (theData.Count <= 0) Then
        '
        ' Do NOTHING
        ' just empty chart display
        '
      Else
        '
        theDataPoint = Nothing
        Dim theValue As Double = 0
        theLegendItem = Nothing
        '
        theTitleLegend.Title = " "
        If (Len(theTitleRank) > 0) Then
          ' For Rank and Category the legend title shows the number of distinct labels, such as
          ' "Rank = 2". The counter metrics replace it just below.
          theTitleLegend.Title = theTitleRank & " = " & theData.Keys.Count.ToString
        End If
        If (Len(theTitleCurrent) > 0) Then
          ' This is set only by the counter branches. The Rank and Category branches reset
          ' theTitleCurrent to Nothing, so their title stays.
          theTitleLegend.Title = theTitleCurrent
        End If
        '
        For Each theTitleCurrent In theData.Keys
          '
          theValue = 0
          If (CInt(theData(theTitleCurrent)) > 0) Then
            ' Zero counts stay 0 without dividing. Other values become a percentage rounded to one
            ' decimal, so 1 out of 3 gives 33.3.
            theValue = Math.Round(Val(theData(theTitleCurrent)) / theGlobalCount * 100, 1)
          End If
          theDataPoint = ChartDataProduct.Series(0).Points.Add(theValue)
          If (exportValues IsNot Nothing) Then
            ' Each key occurs only once, because the keys come from theData's own keys.
            exportValues.Add(theTitleCurrent, theData(theTitleCurrent) & "]|[" & theValue)
          End If
          ' Applying the palette now gives the new point its color, which the legend item copies
          ' just below.
          ChartDataProduct.ApplyPaletteColors()
          '
          theLegendItem = New DataVisualization.Charting.LegendItem
          If (theLegendItem IsNot Nothing) Then
            ' Legend text reads as the label followed by the percentage, such as "B 50%".
            theLegendItem.Name = theTitleCurrent & " " & theValue & "%"
            theLegendItem.Color = theDataPoint.Color
            theTitleLegend.CustomItems.Add(theLegendItem)
          End If
          '
        Next
        '
      End If
      '
    Catch ex As Exception
      ' Errors are recorded rather than thrown, so a bad row leaves the chart only partly drawn.
      AddError("MetricProductDlg- displaying Product graph data operation failed.|" & ex.Message)
    Finally
      If (theData IsNot Nothing) Then
        theData.Clear()
      End If
      ' The working dictionary is cleared on every exit path. exportValues keeps its own copy of
      ' the values.
      theData = Nothing
    End Try
    '
  End Sub
#End Region
#Region "Control interface "
  ''' <summary>
  ''' Saves the size restored by LoadFormSizePrefs in the Load handler, so the next opening shows
  ''' the same size.
  ''' </summary>
  Private Sub ProductMetricDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    '
    Try
      '
      SaveFormSizePrefs(Me)
      '
    Catch ex As Exception
      AddError("MetricProductDlg- closing window operation failed: |" & ex.Message)
    End Try
    '
  End Sub
  '
  ' if Shift-Ctrl-L has been pressed, then reload labels!
  '
  Private Sub ProductMetricDialog_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    '
    Try
      '
      If Not (CheckDisplayLanguageKeyPress(Me, components, e)) Then
        ' A failed reload is only logged, and the dialog keeps its current labels.
        logIt("Unable to reload Windows' Labels: " & Name)
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- checking language display operation failed.|" & ex.Message, True)
    Finally
      ' NotBusy runs after every key release, whether or not the labels were reloaded.
      NotBusy()
    End Try
    '
  End Sub
  '
  Private Sub ProductMetricDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    '
    Try
      '
      LoadFormSizePrefs(Me)
      '
      DisplayGraph()
      '
    Catch ex As Exception
      ' DisplayGraph runs only after the size is restored, drawing whichever radio button is
      ' checked at load time.
      AddError("MetricProductDlg- loading window operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub ButtonExport_Click(sender As Object, e As EventArgs) Handles ButtonExport.Click
    '
    Dim theFileName As String = Nothing
    '
    Try
      '
      theFileName = DialogFileSave(GetMessage(23), "csv", ButtonExport.Text & StrBefore(ChartDataProduct.Legends(0).Title, "=") & ".csv", GetMessage(5))
      ' Export happens only when DialogFileSave returns a non-empty file name.
      If (Len(theFileName) > 0) Then
        ExportDictionaryLng(exportValues, theFileName)
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- Export current values operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    '
    Try
      '
      DialogResult = DialogResult.Cancel
      '
    Catch ex As Exception
      AddError("MetricProductDlg- Cancel window dialog operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub RadioButtonRank_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonRank.CheckedChanged
    '
    Try
      '
      If (RadioButtonRank.Checked) Then
        ' CheckedChanged fires both for the button being cleared and for the one being set. The
        ' Checked test makes each switch redraw only once.
        DisplayGraph()
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- setting rank graph data operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub RadioButtonCategory_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonCategory.CheckedChanged
    '
    Try
      '
      If (RadioButtonCategory.Checked) Then
        ' Draws from the Category table of the DataSet.
        DisplayGraph()
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- setting category graph data operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub RadioButtonPrice_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonPrice.CheckedChanged
    '
    Try
      '
      If (RadioButtonPrice.Checked) Then
        ' Draws from the Price counter against Products.
        DisplayGraph()
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- setting price graph data operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub RadioButtonTax_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonTax.CheckedChanged
    '
    Try
      '
      If (RadioButtonTax.Checked) Then
        ' Draws from the Tax counter against Products.
        DisplayGraph()
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- setting tax graph data operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub RadioButtonReminder_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonReminder.CheckedChanged
    '
    Try
      '
      If (RadioButtonReminder.Checked) Then
        ' Draws from the Reminder counter against Products.
        DisplayGraph()
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- setting reminder graph data operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub RadioButtonPrivate_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonPrivate.CheckedChanged
    '
    Try
      '
      If (RadioButtonPrivate.Checked) Then
        ' Draws from the Personal counter against Products.
        DisplayGraph()
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- setting private graph data operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
  Private Sub RadioButtonTag_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonTag.CheckedChanged
    '
    Try
      '
      If (RadioButtonTag.Checked) Then
        ' Draws from the Tags counter against Products.
        DisplayGraph()
      End If
      '
    Catch ex As Exception
      AddError("MetricProductDlg- setting tag graph data operation failed.|" & ex.Message)
    End Try
    '
  End Sub
  '
#End Region
  '
End Class
