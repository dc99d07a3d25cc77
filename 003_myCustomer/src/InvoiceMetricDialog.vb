' Shows invoice figures as a percentage chart in a dialog, with the breakdown chosen by a set of
' radio buttons, and exports the shown figures to a CSV file. The constructor keeps a DataSet and
' a counter dictionary. Load restores the window geometry and calls DisplayGraph, and each radio
' button calls it again when it becomes checked. DisplayGraph rebuilds the single chart series,
' the legend entries and the exportValues dictionary that ButtonExport_Click writes out. Errors
' are added to ErrorListMgnt rather than thrown, so a failed step leaves the dialog open with
' whatever it has drawn.
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting
Imports LibraryGlobal

Public Class InvoiceMetricDialog

    ''' <summary>
    ''' Passed as the log category to WriteTheLog, and matches the prefix of every error message in
    ''' this dialog.
    ''' </summary>
    Private Const InfoLabel As String = "MetricInvoiceDlg"

    Private Property logActivity As Boolean = False
    Private Property theFormName As String = Nothing

    ''' <summary>
    ''' Only its "Category" table is read, through the "Label" and "count" columns of each row.
    ''' </summary>
    Private Property theDataSet As DataSet = Nothing
    ''' <summary>
    ''' Looked up by invoice type names, status names, "Personal", "Reminder" and "Invoices",
    ''' depending on the selected radio button.
    ''' </summary>
    Private Property theCounters As Dictionary(Of String, Integer) = Nothing

    ''' <summary>
    ''' Rebuilt on each DisplayGraph call; each entry maps a chart label to "count]|[percent".
    ''' </summary>
    Private exportValues As Dictionary(Of String, String) = Nothing

    ''' <summary>
    ''' Neither argument is checked here; a Nothing DataSet or counter set only makes DisplayGraph
    ''' return early later.
    ''' </summary>
    Public Sub New(ByVal theValueSet As DataSet, ByVal theValueCounters As Dictionary(Of String, Integer), Optional ByVal traceActivity As Boolean = False, Optional ByVal forceLabels As Boolean = False)
        Try
            InitializeComponent()

            'logging activity
            logActivity = traceActivity

            'checking provided data
            theDataSet = theValueSet
            theCounters = theValueCounters

            ' Forced label loading runs before SetLocalMessage and ReadLabelWindow so that those
            ' two see the labels it loads.
            If forceLabels Then

                'loading control's label
                Me.logIt("Force loading Labels from Form: " & Me.Name)

                If Not LanguageMgnt.GetObjectForm(Me, Me.components, Nothing, True) Then
                    Me.logIt("Unable to force current Form's labels loading: " & Me.Name)
                End If

            End If

            'loading this dialog's messages
            Me.SetLocalMessage(forceLabels)

            'reading current form's labels
            If Not LanguageMgnt.ReadLabelWindow(Me, Me.components, Nothing, True) Then
                Me.logIt("Unable to read labels' List dialog")
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- allocating window dialog operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes only when the constructor was given traceActivity = True; a logging failure is
    ''' recorded as an error and not rethrown.
    ''' </summary>
    Private Sub logIt(ByVal theInformation As String)
        Try
            If Me.logActivity Then
                LogEventManagement.WriteTheLog(theInformation, InfoLabel)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- unable to log information: " & theInformation & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when no current language is set, and True otherwise; on the first call it also
    ''' caches Me.Name as the form name.
    ''' </summary>
    Private Function SetLocalMessage(Optional ByVal updateMsg As Boolean = False) As Boolean
        SetLocalMessage = False
        Try

            'checking if no window's name already exists: get this one
            If Len(Me.theFormName) <= 0 Then

                'get this window's name
                Me.theFormName = Me.Name

            End If

            'checking current default language at least exists (necessary to read main form's labels)
            If LanguageMgnt.currentLanguage Is Nothing Then

                'unable to initialize/select language at start
                ErrorListMgnt.AddError("MetricInvoiceDlg- unable to set default labels of Contact Metric GUI.|" & Me.theFormName)

                ' Leaves the function with the False set at its start.
                Exit Function

            End If

            'success
            SetLocalMessage = True

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- default message operation failed|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Gathers one label-to-count map for the checked radio button and a total called counter, then
    ''' plots each entry as a percentage of counter with a matching legend entry.
    ''' </summary>
    Private Sub DisplayGraph()
        Dim etqGraph As Legend = Me.ChartDataContact.Legends.Item(0)
        Dim theGroupEntry As Dictionary(Of String, String) = Nothing
        Dim counter As Integer = 0, title As String = Nothing, legend As String = Nothing
        Try

            If Me.theDataSet Is Nothing Then Exit Sub

            'variable init
            counter = 0
            title = Nothing
            legend = Nothing
            ' The previous export data is dropped first, so an export after a failed redraw never
            ' writes stale values.
            Me.exportValues = Nothing

            'formating result table
            Me.exportValues = New Dictionary(Of String, String)
            ' The button is enabled as soon as the new dictionary exists, before any value is
            ' added to it.
            Me.ButtonExport.Enabled = Not Me.exportValues Is Nothing

            theGroupEntry = New Dictionary(Of String, String)
            If theGroupEntry Is Nothing Then Exit Sub

            'clearing existing datapoint
            Me.ChartDataContact.Series.Item(0).Points.Clear()

            'refreshing graph's legend
            etqGraph.CustomItems.Clear()

            'verify which type of analysis is requested
            If Me.RadioButtonCategory.Checked Then

                If Me.theDataSet Is Nothing Then Exit Sub
                If Not Me.theDataSet.Tables.Contains("Category") Then Exit Sub
                title = Me.RadioButtonCategory.Text
                theGroupEntry.Clear()

                'calculating values
                For Each theGroupRow As DataRow In Me.theDataSet.Tables("Category").Rows
                    ' Rows that share a label are summed; for example, rows (A,3), (A,2) and (B,5)
                    ' give A=5, B=5 and counter=10.
                    legend = theGroupRow("Label").ToString()

                    'entry initialized
                    If theGroupEntry.ContainsKey(legend) Then
                        ' A non-numeric stored value is reset to "0" before the addition so that
                        ' CInt does not fail.
                        If Not IsNumeric(theGroupEntry.Item(legend)) Then theGroupEntry.Item(legend) = "0"

                        theGroupEntry.Item(legend) = CInt(theGroupEntry.Item(legend)) + CInt(theGroupRow("count"))
                    Else
                        theGroupEntry.Add(legend, CInt(theGroupRow("count")).ToString)
                    End If

                    counter += CInt(theGroupRow("count"))
                Next
                ' Cleared so that the title text (label name and number of distinct labels) is
                ' used for the chart title instead of a legend caption.
                legend = Nothing

            ElseIf Me.RadioButtonType.Checked Then

                If Me.theCounters Is Nothing Then Exit Sub
                theGroupEntry.Clear()

                ' A name missing from theCounters is skipped, so it neither adds a slice nor
                ' counts toward the total.
                For Each theGroupName As String In New String() {"Quote", "Invoice", "Receipt", "Order", "Delivry"}

                    'checking group of type
                    If Me.theCounters.Keys.Contains(theGroupName) Then
                        counter += Me.theCounters(theGroupName)
                        ' The display label is looked up in the "InvoiceDB" class labels at the
                        ' invoice type value plus 10.
                        theGroupEntry.Add(LanguageMgnt.GetClassLabel("InvoiceDB", CInt(InvoiceMgnt.GetInvoiceType(theGroupName, Nothing)) + 10, Nothing, False), CInt(Me.theCounters(theGroupName)).ToString)
                    End If
                Next

                'caption value
                legend = Me.RadioButtonType.Text & " = " & counter.ToString()

            ElseIf Me.RadioButtonStatus.Checked Then

                If Me.theCounters Is Nothing Then Exit Sub
                theGroupEntry.Clear()

                For Each theGroupName As String In New String() {"Undefined", "Working", "Differed", "Finished", "Freecharge", "Unpaid"}

                    'checking group of type
                    If Me.theCounters.Keys.Contains(theGroupName) Then
                        counter += Me.theCounters(theGroupName)
                        ' Status labels are looked up the same way, at the status value plus 20.
                        theGroupEntry.Add(LanguageMgnt.GetClassLabel("InvoiceDB", CInt(InvoiceMgnt.GetInvoiceStatus(theGroupName, Nothing)) + 20, Nothing, False), CInt(Me.theCounters(theGroupName)).ToString)

                    End If
                Next

                'caption value
                legend = Me.RadioButtonStatus.Text & " = " & counter.ToString()

            ElseIf Me.RadioButtonPrivate.Checked Then

                If Me.theCounters Is Nothing Then Exit Sub
                If Not Me.theCounters.Keys.Contains("Personal") Then Exit Sub
                theGroupEntry.Clear()

                'caption value
                legend = Me.RadioButtonPrivate.Text
                ' Here the denominator is the "Invoices" total, not a sum of slices, so the second
                ' slice holds the remainder.
                counter = Me.theCounters("Invoices")

                'calculating values
                theGroupEntry.Add(legend, CInt(Me.theCounters("Personal")).ToString)
                ' Example: Invoices=40 and Personal=10 give slices of 10 and 30, and the title
                ' "<text> = 10 / 40".
                theGroupEntry.Add(LanguageMgnt.GetFormMessage("AddressBookForm", 22), CInt(counter - CInt(theGroupEntry(legend))))

                legend = legend & " = " & theGroupEntry(legend) & " / " & counter

            ElseIf Me.RadioButtonReminder.Checked Then

                If Me.theCounters Is Nothing Then Exit Sub
                If Not Me.theCounters.Keys.Contains("Reminder") Then Exit Sub
                theGroupEntry.Clear()

                'caption value
                legend = Me.RadioButtonReminder.Text

                ' Same two-slice scheme as the private view, with "Reminder" counted against the
                ' "Invoices" total.
                counter = CInt(Me.theCounters("Invoices"))

                'calculating values
                theGroupEntry.Add(legend, CInt(Me.theCounters("Reminder")).ToString)
                theGroupEntry.Add(LanguageMgnt.GetFormMessage("AddressBookForm", 22), CInt(counter - CInt(theGroupEntry(legend))))

                legend = legend & " = " & theGroupEntry(legend) & " / " & counter

            End If

            ' With no entries (for example, every type name is missing) the chart stays empty and
            ' its title keeps its previous value.
            If theGroupEntry.Count > 0 Then
                Dim graphPoint As DataVisualization.Charting.DataPoint = Nothing, computedValue As Double = 0
                Dim theGraphCustomItem As DataVisualization.Charting.LegendItem = Nothing

                'setting graph's title (cannot be empty)
                etqGraph.Title = " "

                'title = Label for all the values
                If Len(title) > 0 Then
                    etqGraph.Title = title & " = " & theGroupEntry.Keys.Count.ToString
                End If

                ' A legend caption from the type, status, private or reminder views overrides the
                ' title set just above.
                If Len(legend) > 0 Then
                    etqGraph.Title = legend
                End If

                'adding values
                For Each aGroupStat As String In theGroupEntry.Keys

                    ' Integer division in VB yields a Double here; for example, 5 of 10 gives
                    ' 50.0, and 1 of 3 gives 33.3.
                    computedValue = Math.Round((CInt(theGroupEntry(aGroupStat)) / counter) * 100, 1)
                    graphPoint = Me.ChartDataContact.Series.Item(0).Points.Add(New Double() {computedValue})

                    ' The "]|[" separator keeps the raw count and the percentage together in a
                    ' single string value.
                    If Me.exportValues IsNot Nothing Then Me.exportValues.Add(aGroupStat, theGroupEntry(aGroupStat) & "]|[" & computedValue)

                    'setting color palette
                    Me.ChartDataContact.ApplyPaletteColors()

                    'adding current data point values to graph's legend
                    theGraphCustomItem = New DataVisualization.Charting.LegendItem()
                    If theGraphCustomItem Is Nothing Then Continue For
                    theGraphCustomItem.Name = aGroupStat & " " & computedValue & "%"
                    theGraphCustomItem.Color = graphPoint.Color
                    etqGraph.CustomItems.Add(theGraphCustomItem)
                Next

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- displaying graph data operation failed.|" & ex.Message)
        Finally
            ' The temporary map is emptied whether the drawing succeeded or failed.
            If theGroupEntry IsNot Nothing Then theGroupEntry.Clear()
            theGroupEntry = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The size and position are stored so that LoadFormSizePrefs can restore them the next time
    ''' the dialog opens.
    ''' </summary>
    Private Sub InvoiceMetricDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            'saving current form geometry
            PreferencesMgnt.SaveFormSizePrefs(Me)

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- closing window operation failed: |" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes each key release to the language handler, which can reload the labels; the busy state
    ''' is released in Finally even when this fails.
    ''' </summary>
    Private Sub InvoiceMetricDialog_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try

            'reloading app labels
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, Me.components, e) Then
                Me.logIt("Unable to reload Windows' Labels: " & Me.Name)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- checking language display operation failed.|" & ex.Message, True)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Geometry is restored before the first drawing, which uses whichever radio button is checked
    ''' by default.
    ''' </summary>
    Private Sub InvoiceMetricDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            'loading geometry
            PreferencesMgnt.LoadFormSizePrefs(Me)

            'init
            Me.DisplayGraph()

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- loading window operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonExport_Click(sender As Object, e As EventArgs) Handles ButtonExport.Click
        Try

            'get the export filename
            Dim exportFileName As String = DialogMgnt.DialogFileSave(LanguageMgnt.GetMessage(23), "csv", Me.ButtonExport.Text & StringMgnt.StrBefore(Me.ChartDataContact.Legends.Item(0).Title, "=") & ".csv", LanguageMgnt.GetMessage(5), Nothing, True)
            ' An empty name means the save dialog was cancelled, and nothing is written.
            If Len(exportFileName) <= 0 Then Exit Sub

            ' Writes exportValues with ";" as the separator.
            ListMgnt.ExportDictionaryLng(Me.exportValues, exportFileName, ";", True, True, "%")

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- exporting current values operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a dialog shown with ShowDialog.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Try

            'closing window
            Me.DialogResult = DialogResult.Cancel

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- closing window dialog operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being unchecked as well as the one being checked, so the
    ''' Checked test redraws only once per switch.
    ''' </summary>
    Private Sub RadioButtonCategory_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonCategory.CheckedChanged
        Try

            If Me.RadioButtonCategory.Checked Then
                Me.DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- set category graph data operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub RadioButtonType_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonType.CheckedChanged
        Try

            If Me.RadioButtonType.Checked Then
                Me.DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- set type graph data operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub RadioButtonStatus_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonStatus.CheckedChanged
        Try

            If Me.RadioButtonStatus.Checked Then
                Me.DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- set status graph data operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub RadioButtonPrivate_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonPrivate.CheckedChanged
        Try

            If Me.RadioButtonPrivate.Checked Then
                Me.DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- set private graph data operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub RadioButtonReminder_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonReminder.CheckedChanged
        Try

            If Me.RadioButtonReminder.Checked Then
                Me.DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricInvoiceDlg- set reminder graph data operation failed.|" & ex.Message)
        End Try
    End Sub
End Class
