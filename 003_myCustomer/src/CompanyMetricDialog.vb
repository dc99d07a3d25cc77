' Shows company metrics as a chart, built either from labelled count tables in a DataSet (rank,
' category, country) or from whole-base counters (private, reminder, emailing), depending on which
' radio button is checked. The constructor stores the data and applies the language labels. Load
' restores the saved size and draws the first chart, and each radio button's CheckedChanged
' handler redraws it. DisplayGraph is the only writer of exportValues, which the export button
' writes to a CSV file. Because of this, export has data only after at least one draw has produced
' slices.
Imports System.Windows.Forms
Imports LibraryGlobal

Public Class CompanyMetricDialog

#Region "Constantes"
    Private Const InfoLabel As String = "MetricCompanyDlg"
#End Region

#Region "Variables"
    ''' <summary>
    ''' Controls whether logIt writes anything; it is set once from the constructor's traceActivity
    ''' argument.
    ''' </summary>
    Private _logActivity As Boolean = False
    ''' <summary>
    ''' Filled lazily by SetLocalMessage with the form's Name when still empty; it is used only in
    ''' error messages.
    ''' </summary>
    Private _theFormName As String = Nothing
    ''' <summary>
    ''' Holds the tables named "Rank", "Category" and "Country". Each row is expected to have a
    ''' "Label" column and a "count" column convertible to Integer.
    ''' </summary>
    Private _theDataSet As System.Data.DataSet = Nothing
    Private _theCounters As System.Collections.Generic.Dictionary(Of String, Integer) = Nothing     ' Counter values for current DataSet
    ''' <summary>
    ''' Maps each displayed slice label to "count]|[percent". DisplayGraph replaces it on every
    ''' redraw, so the Export button always saves the chart currently shown.
    ''' </summary>
    Private exportValues As System.Collections.Generic.Dictionary(Of String, String) = Nothing
#End Region

#Region "Accesseurs"
    Private Property logActivity As Boolean
        Get
            Return _logActivity
        End Get
        Set(ByVal value As Boolean)
            _logActivity = value
        End Set
    End Property
    Private Property theFormName As String
        Get
            Return _theFormName
        End Get
        Set(ByVal value As String)
            _theFormName = value
        End Set
    End Property
    Private Property theDataSet As System.Data.DataSet
        Get
            Return _theDataSet
        End Get
        Set(ByVal value As System.Data.DataSet)
            _theDataSet = value
        End Set
    End Property
    Private Property theCounters As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return _theCounters
        End Get
        Set(ByVal value As Dictionary(Of String, Integer))
            _theCounters = value
        End Set
    End Property
#End Region

#Region "Constructeurs"
    ''' <summary>
    ''' Stores both data sources and sets up language labels; drawing is deferred to Load. Any
    ''' exception is logged, not rethrown, so the dialog object is still returned to the caller.
    ''' </summary>
    Public Sub New(ByVal theValueSet As System.Data.DataSet, ByVal theValueCounters As System.Collections.Generic.Dictionary(Of String, Integer), Optional ByVal traceActivity As Boolean = False, Optional ByVal forceLabels As Boolean = False)
        Try
            ' Cet appel est requis par le concepteur.
            Me.InitializeComponent()

            ' Paramétrage des options de trace
            logActivity = traceActivity

            ' Get content to display
            theDataSet = theValueSet
            theCounters = theValueCounters

            ' Configurer correctement le texte relatif à la langue
            ' Needed because there are fonctions calls before form displaying which change texts
            If forceLabels Then
                ' With forceLabels, the form's labels are loaded through GetObjectForm first,
                ' because texts may be changed by calls made before the form is displayed.
                logIt("Force loading Labels from Form: " & Me.Name)
                If Not LanguageMgnt.GetObjectForm(Me, Me.components, Nothing, True, False) Then
                    logIt("Unable to force current Form's labels loading: " & Me.Name)
                End If
            End If

            ' Set Local texts
            SetLocalMessage(forceLabels)    ' it will apply the dynamic language of the form (not linked to existing form only dynamic language keys)

            ' Using the Form Label's language set : display this form's labels in the language preferences selected.
            If Not LanguageMgnt.ReadLabelWindow(Me, Me.components, Nothing, True, False) Then
                ' A failed label read is only logged, and only when tracing is on; construction
                ' continues.
                logIt("Unable to read labels' List dialog")
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- allocating window dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
#End Region

#Region "logIt"
    ''' <summary>
    ''' Writes an information entry to the event log only when tracing was requested. A failure
    ''' while logging goes to the shared error list instead of being raised.
    ''' </summary>
    Private Sub logIt(ByVal theInformation As String)
        Try
            If logActivity Then
                LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
#End Region

#Region "SetLocalMessage"
    ''' <summary>
    ''' Returns True only when a current language is set. Otherwise it records an error naming the
    ''' form and returns False through the ErrorHandler label.
    ''' </summary>
    Private Function SetLocalMessage(Optional ByVal updateMsg As Boolean = False) As Boolean
        Dim RetVal As Boolean = False

        Try
            ' retreive current Form name
            If Len(theFormName) <= 0 Then
                ' Len of Nothing is 0, so the first call always fills the name from the form.
                theFormName = Me.Name
            End If

            ' Default labels
            If LanguageMgnt.currentLanguage Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- unable to set default labels of Company Metric GUI." & "|" & theFormName, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                ' Jumps past RetVal = True, so the function returns False.
                GoTo ErrorHandler
            End If

            RetVal = True

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- default message operation failed|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
            GoTo ErrorHandler
        End Try
ErrorHandler:
        Return RetVal
    End Function
#End Region

#Region "DisplayGraph()"
    Private Sub DisplayGraph()
        Dim countValue As Dictionary(Of String, String) = Nothing
        ' Read before the Try, so a chart without a legend raises the exception to the calling
        ' handler rather than to the Catch below.
        Dim theGraphLegend As System.Windows.Forms.DataVisualization.Charting.Legend = Me.ChartDataCompany.Legends(0)
        Dim theGraphTitle As String = Nothing
        Dim theGraphSubTitle As String = Nothing
        Dim theTotal As Integer = 0
        Dim key As String = Nothing
        Dim theRow As System.Data.DataRow = Nothing

        Try
            ' Sanity check
            If theDataSet Is Nothing Then
                ' no data to display
                Exit Sub
            End If

            ' Initialize values
            theTotal = 0
            theGraphTitle = Nothing
            theGraphSubTitle = Nothing
            ' A fresh dictionary per redraw means a switch to a selection with no data leaves
            ' export with nothing from the previous chart.
            exportValues = Nothing
            exportValues = New System.Collections.Generic.Dictionary(Of String, String)
            ButtonExport.Enabled = (Not (exportValues Is Nothing))

            ' Select table to manage
            countValue = New Dictionary(Of String, String)
            If countValue Is Nothing Then
                Exit Sub
            End If

            ' Initialize graph values
            Me.ChartDataCompany.Series(0).Points.Clear()
            theGraphLegend.CustomItems.Clear()

            ' Only the first checked option is used. If none is checked, countValue stays empty
            ' and nothing is drawn.
            If RadioButtonRank.Checked Then
                ' Count values for each rank
                If theDataSet Is Nothing Then
                    Exit Sub
                End If
                If theDataSet.Tables.Contains("Rank") = False Then
                    Exit Sub
                End If
                theGraphTitle = RadioButtonRank.Text

                ' Clear count value
                countValue.Clear()
                ' Rows sharing a Label are merged by summing their counts as strings. For example,
                ' rows (A,3), (A,2) and (B,5) give A="5", B="5" and theTotal=10, so each slice
                ' later becomes 50%.
                For Each theRow In theDataSet.Tables("Rank").Rows
                    key = theRow("Label").ToString
                    If countValue.ContainsKey(key) = True Then
                        ' A stored value that is not numeric is reset to "0" before the addition,
                        ' so CInt does not fail on it.
                        If Not IsNumeric(countValue.Item(key)) Then
                            countValue.Item(key) = "0"
                        End If
                        countValue.Item(key) = (CInt(countValue.Item(key)) + CInt(theRow("count"))).ToString
                    Else
                        countValue.Add(key, (CInt(theRow("count"))).ToString)
                    End If
                    ' Compute total
                    theTotal += CInt(theRow("count"))
                Next
                key = Nothing

            ElseIf RadioButtonCategory.Checked Then
                ' count values for each category
                If theDataSet Is Nothing Then
                    Exit Sub
                End If
                If theDataSet.Tables.Contains("Category") = False Then
                    Exit Sub
                End If
                theGraphTitle = RadioButtonCategory.Text

                ' Clear count value
                countValue.Clear()
                ' Same merge as for ranks, applied to the "Category" table.
                For Each theRow In theDataSet.Tables("Category").Rows
                    key = theRow("Label").ToString
                    If countValue.ContainsKey(key) = True Then
                        If Not IsNumeric(countValue.Item(key)) Then
                            countValue.Item(key) = "0"
                        End If
                        countValue.Item(key) = (CInt(countValue.Item(key)) + CInt(theRow("count"))).ToString
                    Else
                        countValue.Add(key, (CInt(theRow("count"))).ToString)
                    End If
                    ' Compute total
                    theTotal += CInt(theRow("count"))
                Next
                key = Nothing

            ElseIf RadioButtonCountry.Checked Then
                ' count values for each country
                If theDataSet Is Nothing Then
                    Exit Sub
                End If
                If theDataSet.Tables.Contains("Country") = False Then
                    Exit Sub
                End If
                theGraphTitle = RadioButtonCountry.Text

                ' Clear count value
                countValue.Clear()
                ' Same merge again, applied to the "Country" table.
                For Each theRow In theDataSet.Tables("Country").Rows
                    key = theRow("Label").ToString
                    If countValue.ContainsKey(key) = True Then
                        If Not IsNumeric(countValue.Item(key)) Then
                            countValue.Item(key) = "0"
                        End If
                        countValue.Item(key) = (CInt(countValue.Item(key)) + CInt(theRow("count"))).ToString
                    Else
                        countValue.Add(key, (CInt(theRow("count"))).ToString)
                    End If
                    ' Compute total
                    theTotal += CInt(theRow("count"))
                Next
                key = Nothing

            ElseIf RadioButtonPrivate.Checked Then
                ' count private records
                If theCounters Is Nothing Then
                    Exit Sub
                End If
                ' Only "Personal" is checked here; "Companies" is read without a check. If
                ' "Companies" is absent, the lookup throws and the Catch below logs it, leaving
                ' the chart empty.
                If theCounters.Keys.Contains("Personal") = False Then
                    Exit Sub
                End If

                ' Clear count value
                countValue.Clear()
                theGraphTitle = RadioButtonPrivate.Text
                ' Get the FULL number of records with the keys
                theTotal = theCounters("Companies")
                ' Get the value the keys
                countValue.Add(theGraphTitle, theCounters("Personal").ToString)
                ' The second slice is the remainder, labelled with a form message. For example,
                ' Companies=120 and Personal=30 give slices "30" and "90", which become 25% and
                ' 75%. If the message text equals the radio button text, Add throws on the
                ' duplicate key.
                countValue.Add(LanguageMgnt.GetFormMessage("AddressBookForm", 22, Nothing, False), (theTotal - CInt(countValue.Item(theGraphTitle))))

                ' Set the Title
                theGraphSubTitle = theGraphTitle & " = " & countValue.Item(theGraphTitle) & " / " & theTotal
                ' Clearing the title makes the legend show the subtitle instead of "title = number
                ' of labels".
                theGraphTitle = Nothing

            ElseIf RadioButtonReminder.Checked Then
                If theCounters Is Nothing Then
                    Exit Sub
                End If
                If theCounters.Keys.Contains("Reminder") = False Then
                    Exit Sub
                End If

                ' Clear count value
                countValue.Clear()
                theGraphTitle = RadioButtonReminder.Text
                ' Get the FULL number of records with the keys
                theTotal = theCounters("Companies")
                ' Get the value the keys
                countValue.Add(theGraphTitle, theCounters("Reminder").ToString)
                ' Same two-slice split as the private view: reminders against all other companies.
                countValue.Add(LanguageMgnt.GetFormMessage("AddressBookForm", 22, Nothing, False), (theTotal - CInt(countValue.Item(theGraphTitle))))

                ' Set the Title
                theGraphSubTitle = theGraphTitle & " = " & countValue.Item(theGraphTitle) & " / " & theTotal
                theGraphTitle = Nothing

            ElseIf RadioButtonEmailing.Checked Then
                If theCounters Is Nothing Then
                    Exit Sub
                End If
                If theCounters.Keys.Contains("Emailing") = False Then
                    Exit Sub
                End If

                ' Clear count value
                countValue.Clear()
                theGraphTitle = RadioButtonEmailing.Text
                ' Get the FULL number of records with the keys
                theTotal = theCounters("Companies")
                ' Get the value the keys
                countValue.Add(theGraphTitle, theCounters("Emailing").ToString)
                ' Same two-slice split, for emailing counts against the rest of the companies.
                countValue.Add(LanguageMgnt.GetFormMessage("AddressBookForm", 22, Nothing, False), (theTotal - CInt(countValue.Item(theGraphTitle))))

                ' Set the Title
                theGraphSubTitle = theGraphTitle & " = " & countValue.Item(theGraphTitle) & " / " & theTotal
                ' As in the other counter views, the subtitle replaces the title in the legend.
                theGraphTitle = Nothing

            End If

            ' Show value as a graph
            If countValue.Count > 0 Then
                Dim theSlice As System.Windows.Forms.DataVisualization.Charting.DataPoint = Nothing
                Dim theValue As Double = 0
                Dim theLegend As System.Windows.Forms.DataVisualization.Charting.LegendItem = Nothing

                ' Set initial values
                theSlice = Nothing
                theValue = 0
                theLegend = Nothing

                ' Set graph title
                theGraphLegend.Title = " "
                If Len(theGraphTitle) > 0 Then
                    theGraphLegend.Title = theGraphTitle & " = " & countValue.Keys.Count
                End If
                If Len(theGraphSubTitle) > 0 Then
                    theGraphLegend.Title = theGraphSubTitle
                End If

                For Each key In countValue.Keys
                    ' Add a slice on the graph
                    theValue = Math.Round(((Val(countValue.Item(key)) / theTotal) * 100), 1)
                    theSlice = Me.ChartDataCompany.Series(0).Points.Add(theValue)

                    ' Export the value of the current slice in CSV
                    If exportValues IsNot Nothing Then
                        ' Keys come from countValue, so they are distinct and Add cannot collide.
                        ' The count and the percentage are joined by the "]|[" marker.
                        exportValues.Add(key, (countValue.Item(key) & "]|[" & theValue))
                    End If

                    ' Ajouter les couleurs du champ du graphique (assigner automatiquement les couleurs du graphique)
                    Me.ChartDataCompany.ApplyPaletteColors()

                    ' Créer et ajouter la légende au graphique
                    theLegend = New System.Windows.Forms.DataVisualization.Charting.LegendItem
                    If theLegend IsNot Nothing Then
                        ' The legend text carries the label and the rounded percentage, e.g. "A
                        ' 50%".
                        theLegend.Name = key & " " & theValue & "%"
                        theLegend.Color = theSlice.Color
                        theGraphLegend.CustomItems.Add(theLegend)
                    End If
                Next
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying Company graph data operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        Finally
            ' Finally also runs on the Exit Sub paths inside the Try, so the temporary dictionary
            ' is always emptied and released.
            If countValue IsNot Nothing Then
                countValue.Clear()
            End If
            countValue = Nothing

        End Try
    End Sub
#End Region

#Region "On Closing"
    ' On Form Closing
    Private Sub CompanyMetricDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stores the window size so that LoadFormSizePrefs can restore it the next time the dialog
        ' opens.
        Try
            ' Save Form's current size
            PreferencesMgnt.SaveFormSizePrefs(Me)

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- closing window operation failed: " & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
#End Region

#Region "On Key Up"
    Private Sub CompanyMetricDialog_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            ' Every key release is passed to the language manager, which may reload the form's
            ' labels in another language. Failure is only logged when tracing is on.
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, Me.components, e, False, False) Then
                logIt("Unable to reload Windows' Labels: " & Me.Name)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- checking language display operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)

        Finally
            ' Runs even after an error, so the application's busy state is always reset after a
            ' key event.
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub
#End Region

#Region "On Load"
    Private Sub CompanyMetricDialog_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' The emailing option is made visible before the first draw, so it can be chosen.
            RadioButtonEmailing.Visible = True

            ' Load sizing and positionning from preferences file: should be called after ALL objects have been initialized
            PreferencesMgnt.LoadFormSizePrefs(Me)

            ' Drawn after the size is restored and all controls exist. The chart reflects
            ' whichever option is checked at load time.
            DisplayGraph()

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- loading window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

#Region "On Export Data..."
    Private Sub ButtonExport_Click(sender As System.Object, e As System.EventArgs) Handles ButtonExport.Click

        Try
            ' The proposed file name combines the button text with the result of StrBefore applied
            ' to the current legend title and "=". An empty path returned from the dialog skips
            ' the export.
            Dim theFileToSave As String = DialogMgnt.DialogFileSave(LanguageMgnt.GetMessage(23, Nothing), "csv", ButtonExport.Text & StringMgnt.StrBefore(ChartDataCompany.Legends(0).Title, "=") & ".csv", LanguageMgnt.GetMessage(5, Nothing), Nothing, True)
            If Len(theFileToSave) > 0 Then
                ' Writes exportValues using ";" as the separator. If no draw has run yet,
                ' exportValues is still Nothing when it is passed here.
                ListMgnt.ExportDictionaryLng(exportValues, theFileToSave, ";", True, True, "%")
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- Export current values operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

#Region "On CANCEL"
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Try
            ' Setting DialogResult on a form shown with ShowDialog closes it, which triggers
            ' FormClosing and the size save.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- Cancel window dialog operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

#Region "On Rank Choice"
    Private Sub RadioButtonRank_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonRank.CheckedChanged
        Try
            ' CheckedChanged fires on both the button losing and the button gaining the check.
            ' Testing Checked makes only the newly selected option redraw, so each switch draws
            ' once.
            If RadioButtonRank.Checked Then
                DisplayGraph()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- set rank graph data operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

#Region "On Category Choice"
    Private Sub RadioButtonCategory_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonCategory.CheckedChanged
        Try
            ' Redraws from the "Category" table only when this option becomes selected.
            If RadioButtonCategory.Checked Then
                DisplayGraph()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- set category graph data operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

#Region "On Country Choice"
    Private Sub RadioButtonCountry_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonCountry.CheckedChanged

        Try
            ' Redraws from the "Country" table only when this option becomes selected.
            If RadioButtonCountry.Checked Then
                DisplayGraph()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- set country graph data operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

#Region "On Private Choice"
    Private Sub RadioButtonPrivate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonPrivate.CheckedChanged

        Try
            ' Redraws the private/other split from the counters only when this option becomes
            ' selected.
            If RadioButtonPrivate.Checked Then
                DisplayGraph()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- set private graph data operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

#Region "On Reminder Choice"
    Private Sub RadioButtonReminder_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonReminder.CheckedChanged

        Try
            ' Redraws the reminder split from the counters only when this option becomes selected.
            If RadioButtonReminder.Checked Then
                DisplayGraph()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- set reminder graph data operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

#Region "On Emailing Choice"
    Private Sub RadioButtonEmailing_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonEmailing.CheckedChanged
        Try
            ' Redraws the emailing split from the counters only when this option becomes selected.
            If RadioButtonEmailing.Checked Then
                DisplayGraph()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- set emailing graph data operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)

        End Try
    End Sub
#End Region

End Class
