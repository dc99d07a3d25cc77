Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Data
Imports System.Diagnostics
Imports LibraryGlobal
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ListMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.StringMgnt
Imports LibraryGlobal.LanguageMgnt
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' This dialog draws a pie chart of contacts for the selected radio button and keeps the displayed
''' figures for CSV export. Rank, Title, Gender, Category and Country read tables of Label/count
''' rows. Private, Reminder and Emailing read named counters against the "Contacts" counter.
''' </summary>
Public Class ContactMetricDialog

    ''' <summary>
    ''' This is the source label attached to every log entry from this dialog.
    ''' </summary>
    Private Const InfoLabel As String = "MetricContactDlg"

    Private Property logActivity As Boolean = False
    Private Property theFormName As String = Nothing
    Private Property theDataSet As DataSet = Nothing
    Private Property theCounters As Dictionary(Of String, Integer) = Nothing

    Private exportValues As Dictionary(Of String, String) = Nothing

    '
    ' Contact dialog metric constructor
    ' !!! language MUST be initialized BEFORE !!!
    '
    ' - theValueSet: contain a dataset with all available values for stats
    ' - theValueCounters: contain a dictionary of counters
    ' - traceActivity: flag to log activity
    ' - forceLabels: flag to trigger a dump of current form's labels
    '
    Public Sub New(theValueSet As DataSet, theValueCounters As Dictionary(Of String, Integer), Optional traceActivity As Boolean = False, Optional forceLabels As Boolean = False)

        'Initialize form component
        Try
            '
            'Required by the Windows Form Designer
            '
            InitializeComponent()

            ' save the logging activity
            logActivity = traceActivity

            ' save data set and counters
            theDataSet = theValueSet
            ' The data set and the counters are held by reference, not copied, and every redraw
            ' reads them again.
            theCounters = theValueCounters

            ' check if loding labels are forced
            If forceLabels Then
                logIt("Force loading Labels from Form: " + Me.Name)

                ' When forceLabels is set, the form's labels are dumped before being read back,
                ' and a failure is only logged.
                If Not LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) Then
                    logIt("Unable to force current Form's labels loading: " + Me.Name)
                End If
            End If

            ' The result is ignored. A missing language is reported inside SetLocalMessage, and
            ' construction goes on.
            SetLocalMessage(forceLabels)

            ' Update language in GUI
            If Not LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) Then
                logIt("Unable to read labels' List dialog")
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- allocating window dialog operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Management of log message
    '
    Private Sub logIt(ByVal theInformation As String)
        Try
            ' Nothing is written unless tracing was requested in the constructor.
            If logActivity Then
                WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Check user information and update the interface
    ' return false if update has failed
    '
    Private Function SetLocalMessage(Optional updateMsg As Boolean = False) As Boolean
        Dim currentResult As Boolean = False

        Try
            ' check name
            If Len(theFormName) <= 0 Then
                ' Len of Nothing is 0, so an unset name also falls back to the form name.
                theFormName = Me.Name
            End If

            ' check current language
            If LanguageMgnt.currentLanguage Is Nothing Then
                ErrorListMgnt.AddError("MetricContactDlg- unable to set default labels of Contact Metric GUI.|" & theFormName, False, False, True, True, TypeOfLog.Error)
                ' Leaving here returns the initial False.
                Exit Function
            End If

            ' running successfully
            currentResult = True
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- default message operation failed|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

        Return currentResult
    End Function

    '
    ' Display graph from database
    '
    Private Sub DisplayGraph()
        ' Reference to current chart area Legends
        Dim myChartLegends As Legend = ChartDataContact.Legends.Item(0)
        Dim graphDic As Dictionary(Of String, String) = Nothing
        Dim theTotal As Integer = 0
        Dim theTitle As String = Nothing
        Dim theKey As String = Nothing

        Try
            ' check parameters
            If theDataSet Is Nothing Then
                ' With no data set, every metric returns here, including the counter-based ones.
                ' The previous chart, legend and export values are left as they were.
                Exit Sub
            End If

            ' Initialize condition to stop
            theTotal = 0
            theTitle = Nothing
            theKey = Nothing

            ' Initialize export data
            exportValues = Nothing

            ' The export values are rebuilt on every redraw, so an export always holds what the
            ' current chart shows.
            exportValues = New Dictionary(Of String, String)
            ' This is always True here, so the export button is enabled even when a branch below
            ' exits without adding points.
            ButtonExport.Enabled = (exportValues IsNot Nothing)

            ' initialize IHM
            graphDic = New Dictionary(Of String, String)
            ' These early exits happen after the export values were reset but before the chart is
            ' cleared. In that case the old points stay on screen while the export holds nothing.
            If graphDic Is Nothing Then
                Exit Sub
            End If

            ' Clear all points
            ChartDataContact.Series(0).Points.Clear()

            ' Remove all customize legends
            myChartLegends.CustomItems.Clear()

            ' check case for ranking
            If RadioButtonRank.Checked Then

                ' check if data is available
                If theDataSet Is Nothing Then
                    Exit Sub
                End If
                ' A missing table silently leaves the chart as it was, with no error logged.
                If Not (theDataSet.Tables.Contains("Rank")) Then
                    Exit Sub
                End If

                theTitle = RadioButtonRank.Text

                ' clear all available data in chart
                graphDic.Clear()

                ' Loop on all different values
                For Each theRow As DataRow In theDataSet.Tables("Rank").Rows

                    ' A DBNull label becomes the empty string, so all such rows fall into one
                    ' slice with an empty name.
                    theKey = theRow("Label").ToString()

                    ' if key is already present, increment its counter
                    If graphDic.ContainsKey(theKey) Then
                        ' check integer format
                        If Not IsNumeric(graphDic(theKey)) Then
                            graphDic(theKey) = "0"
                        End If

                        ' Rows sharing a label are merged into one slice. The stored value is a
                        ' String, so it is converted back with CInt before adding. A DBNull or
                        ' non-numeric "count" throws, and the catch at the end of the method
                        ' reports it.
                        graphDic(theKey) = CInt(graphDic(theKey)) + CInt(theRow("count"))
                    Else
                        ' otherwise set counter
                        graphDic.Add(theKey, CInt(theRow("count")).ToString())
                    End If

                    ' save total number
                    theTotal = theTotal + CInt(theRow("count"))
                Next

                ' theKey is cleared so the counter-style legend title is not used for table-based
                ' charts.
                theKey = Nothing

            ElseIf RadioButtonTitle.Checked Then

                ' check if data is available
                If theDataSet Is Nothing Then
                    Exit Sub
                End If
                If Not (theDataSet.Tables.Contains("Title")) Then
                    Exit Sub
                End If

                theTitle = RadioButtonTitle.Text

                ' clear all available data in chart
                graphDic.Clear()

                ' Loop on all different values
                For Each theRow As DataRow In theDataSet.Tables("Title").Rows

                    theKey = theRow("Label").ToString()

                    ' if key is already present, increment its counter
                    If graphDic.ContainsKey(theKey) Then
                        ' check integer format
                        If Not IsNumeric(graphDic(theKey)) Then
                            graphDic(theKey) = "0"
                        End If

                        graphDic(theKey) = CInt(graphDic(theKey)) + CInt(theRow("count"))
                    Else
                        ' otherwise set counter
                        graphDic.Add(theKey, CInt(theRow("count")).ToString())
                    End If

                    ' save total number
                    theTotal = theTotal + CInt(theRow("count"))
                Next

                theKey = Nothing

            ElseIf RadioButtonGender.Checked Then

                ' check if data is available
                If theDataSet Is Nothing Then
                    Exit Sub
                End If
                If Not (theDataSet.Tables.Contains("Gender")) Then
                    Exit Sub
                End If

                theTitle = RadioButtonGender.Text

                ' clear all available data in chart
                graphDic.Clear()

                ' Loop on all different values
                For Each theRow As DataRow In theDataSet.Tables("Gender").Rows

                    theKey = theRow("Label").ToString()

                    ' if key is already present, increment its counter
                    If graphDic.ContainsKey(theKey) Then
                        ' check integer format
                        If Not IsNumeric(graphDic(theKey)) Then
                            graphDic(theKey) = "0"
                        End If

                        graphDic(theKey) = CInt(graphDic(theKey)) + CInt(theRow("count"))
                    Else
                        ' otherwise set counter
                        graphDic.Add(theKey, CInt(theRow("count")).ToString())
                    End If

                    ' save total number
                    theTotal = theTotal + CInt(theRow("count"))
                Next

                theKey = Nothing

            ElseIf RadioButtonCategory.Checked Then

                ' check if data is available
                If theDataSet Is Nothing Then
                    Exit Sub
                End If
                If Not (theDataSet.Tables.Contains("Category")) Then
                    Exit Sub
                End If

                theTitle = RadioButtonCategory.Text

                ' clear all available data in chart
                graphDic.Clear()

                ' Loop on all different values
                For Each theRow As DataRow In theDataSet.Tables("Category").Rows

                    theKey = theRow("Label").ToString()

                    ' if key is already present, increment its counter
                    If graphDic.ContainsKey(theKey) Then
                        ' check integer format
                        If Not IsNumeric(graphDic(theKey)) Then
                            graphDic(theKey) = "0"
                        End If

                        graphDic(theKey) = CInt(graphDic(theKey)) + CInt(theRow("count"))
                    Else
                        ' otherwise set counter
                        graphDic.Add(theKey, CInt(theRow("count")).ToString())
                    End If

                    ' save total number
                    theTotal = theTotal + CInt(theRow("count"))
                Next

                theKey = Nothing

            ElseIf RadioButtonCountry.Checked Then

                ' check if data is available
                If theDataSet Is Nothing Then
                    Exit Sub
                End If
                If Not (theDataSet.Tables.Contains("Country")) Then
                    Exit Sub
                End If

                theTitle = RadioButtonCountry.Text

                ' clear all available data in chart
                graphDic.Clear()

                ' Loop on all different values
                For Each theRow As DataRow In theDataSet.Tables("Country").Rows

                    theKey = theRow("Label").ToString()

                    ' if key is already present, increment its counter
                    If graphDic.ContainsKey(theKey) Then
                        ' check integer format
                        If Not IsNumeric(graphDic(theKey)) Then
                            graphDic(theKey) = "0"
                        End If

                        graphDic(theKey) = CInt(graphDic(theKey)) + CInt(theRow("count"))
                    Else
                        ' otherwise set counter
                        graphDic.Add(theKey, CInt(theRow("count")).ToString())
                    End If

                    ' save total number
                    theTotal = theTotal + CInt(theRow("count"))
                Next

                theKey = Nothing

            ElseIf RadioButtonPrivate.Checked Then

                ' use available counters
                If theCounters Is Nothing Then
                    Exit Sub
                End If
                If Not (theCounters.Keys.Contains("Personal")) Then
                    Exit Sub
                End If

                ' otherwise set default values
                graphDic.Clear()
                theKey = RadioButtonPrivate.Text
                ' Only "Personal" is checked above. If "Contacts" is absent, this lookup throws
                ' and the catch logs it. The chart is then left empty.
                theTotal = theCounters("Contacts")
                graphDic.Add(theKey, theCounters("Personal").ToString())
                ' This is the complement slice, holding theTotal minus the selected counter. Its
                ' Integer value is stored into the String dictionary by implicit conversion. With
                ' Contacts = 120 and Personal = 30, this slice holds 90, and the title becomes
                ' "Privé = 30 / 120".
                graphDic.Add(GetFormMessage("AddressBookForm", 22, Nothing, False), theTotal - CInt(graphDic(theKey)))

                ' update key value
                theKey = theKey & " = " & graphDic(theKey) & " / " & theTotal

            ElseIf RadioButtonReminder.Checked Then

                ' use available counters
                If theCounters Is Nothing Then
                    Exit Sub
                End If
                If Not (theCounters.Keys.Contains("Reminder")) Then
                    Exit Sub
                End If

                ' otherwise set default values
                graphDic.Clear()
                theKey = RadioButtonReminder.Text
                theTotal = theCounters("Contacts")
                graphDic.Add(theKey, theCounters("Reminder").ToString())
                graphDic.Add(GetFormMessage("AddressBookForm", 22, Nothing, False), theTotal - CInt(graphDic(theKey)))

                ' update key value
                theKey = theKey & " = " & graphDic(theKey) & " / " & theTotal

            ElseIf RadioButtonEmailing.Checked Then

                ' use available counters
                If theCounters Is Nothing Then
                    Exit Sub
                End If
                If Not (theCounters.Keys.Contains("Emailing")) Then
                    Exit Sub
                End If

                ' otherwise set default values
                graphDic.Clear()
                theKey = RadioButtonEmailing.Text
                theTotal = theCounters("Contacts")
                graphDic.Add(theKey, theCounters("Emailing").ToString())
                graphDic.Add(GetFormMessage("AddressBookForm", 22, Nothing, False), theTotal - CInt(graphDic(theKey)))

                ' update key value
                theKey = theKey & " = " & graphDic(theKey) & " / " & theTotal

            End If

            ' cont for minimum value before plotting
            If graphDic.Count > 0 Then
                Dim newPoint As DataVisualization.Charting.DataPoint = Nothing
                Dim theValue As Double = 0
                Dim newLegendItem As LegendItem = Nothing

                ' set graph title
                myChartLegends.Title = " "
                If Len(theTitle) > 0 Then
                    ' N counts distinct labels, not contacts. Four labels give "Titre = 4"
                    ' whatever the row counts are.
                    myChartLegends.Title = theTitle & " = " & graphDic.Keys.Count
                End If
                If Len(theKey) > 0 Then
                    ' Only the counter branches (Private, Reminder, Emailing) leave theKey set, so
                    ' the "label = part / total" title replaces the "label = N" title. The table
                    ' branches reset theKey to Nothing so that this override does not apply to
                    ' them.
                    myChartLegends.Title = theKey
                End If

                ' Loop on all different values
                For Each theKey In graphDic.Keys

                    ' Add value to graph
                    theValue = Math.Round(((CInt(graphDic(theKey))) / theTotal) * 100.0, 1)
                    ' The percentage is rounded to one decimal, so the slices need not add up to
                    ' 100. Three equal slices give 33.3 each, 99.9 in total. If theTotal is zero,
                    ' the Double division yields NaN or infinity instead of throwing.
                    newPoint = ChartDataContact.Series(0).Points.Add(theValue)

                    ' check if export should be done
                    If exportValues IsNot Nothing Then
                        ' Each export entry is "count]|[percent", keyed by the label. Keys come
                        ' from graphDic, so they are unique, and Add cannot collide.
                        exportValues.Add(theKey, (graphDic(theKey)) & "]|[" & theValue)
                    End If

                    ' ApplyPaletteColors gives the new point its palette color right away. Without
                    ' it the point's Color stays empty until the chart is painted, and the legend
                    ' item below would copy that empty color.
                    ChartDataContact.ApplyPaletteColors()

                    ' Add legend associated with current contact status
                    newLegendItem = New LegendItem()
                    If Not newLegendItem Is Nothing Then
                        ' The legend text is the label plus its rounded share, for example "Madame
                        ' 33.3%". The series itself is hidden from the legend in the designer, so
                        ' these custom items are the only legend entries.
                        newLegendItem.Name = theKey & " " & theValue & "%"
                        newLegendItem.Color = newPoint.Color
                        myChartLegends.CustomItems.Add(newLegendItem)
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- displaying graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            If graphDic IsNot Nothing Then
                graphDic.Clear()
            End If
            graphDic = Nothing
        End Try
    End Sub

    '
    ' Management of form's closing
    '
    Private Sub ContactMetricDialog_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Save current size of form
            SaveFormSizePrefs(Me)
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- closing window operation failed: |" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Management of language display with control-L key
    '
    Private Sub ContactMetricDialog_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' check label display request
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) Then
                logIt("Unable to reload Windows' Labels: " + Me.Name)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- checking language display operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        Finally
            ' This runs after every key release, even when the language check fails.
            NotBusy(False, False)
        End Try
    End Sub

    '
    ' Load of form
    '
    Private Sub ContactMetricDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Set emailing activated
            RadioButtonEmailing.Visible = True

            ' Restore form's size from Preferences
            LoadFormSizePrefs(Me)

            ' Update counter
            DisplayGraph()

        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- loading window operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Export button management
    '
    Private Sub ButtonExport_Click(sender As System.Object, e As System.EventArgs) Handles ButtonExport.Click
        Try
            Dim resultFile As String = Nothing

            ' request a file to save data
            resultFile = DialogFileSave(GetMessage(23, Nothing), "csv", ButtonExport.Text & StrBefore(ChartDataContact.Legends.Item(0).Title, "=") & ".csv", GetMessage(5, Nothing), Nothing, True)
            ' A cancelled save dialog gives an empty name, and nothing is written.
            If Len(resultFile) > 0 Then
                ' Entries are written with ";" as the separator. exportValues is Nothing if no
                ' graph has been built yet.
                ExportDictionaryLng(exportValues, resultFile, ";", True, True, "%")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- exporting current values operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Button click management to close window
    '
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Try
            ' canceling dialog
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- closing window dialog operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Selection of Rank metering
    '
    Private Sub RadioButtonRank_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonRank.CheckedChanged
        Try
            ' CheckedChanged fires both for the button losing its check and for the one gaining
            ' it. Testing Checked draws the graph once per selection.
            If RadioButtonRank.Checked Then
                DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- set rank graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Selection of Title metering
    '
    Private Sub RadioButtonTitle_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonTitle.CheckedChanged
        Try
            If RadioButtonTitle.Checked Then
                ' Title is checked in the designer, so this handler can already run inside
                ' InitializeComponent. At that point no data set is stored yet, and DisplayGraph
                ' returns at once. The first real drawing comes from the Load handler.
                DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- set title graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Selection of Gender metering
    '
    Private Sub RadioButtonGender_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonGender.CheckedChanged
        Try
            If RadioButtonGender.Checked Then
                DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- set gender graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Selection of Private metering
    '
    Private Sub RadioButtonPrivate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonPrivate.CheckedChanged
        Try
            If RadioButtonPrivate.Checked Then
                DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- set private graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Selection of Reminder metering
    '
    Private Sub RadioButtonReminder_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonReminder.CheckedChanged
        Try
            If RadioButtonReminder.Checked Then
                DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- set reminder graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Selection of Category metering
    '
    Private Sub RadioButtonCategory_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonCategory.CheckedChanged
        Try
            If RadioButtonCategory.Checked Then
                DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- set category graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Selection of Country metering
    '
    Private Sub RadioButtonCountry_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonCountry.CheckedChanged
        Try
            If RadioButtonCountry.Checked Then
                DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- set country graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    '
    ' Selection of Emailing metering
    '
    Private Sub RadioButtonEmailing_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonEmailing.CheckedChanged
        Try
            If RadioButtonEmailing.Checked Then
                DisplayGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("MetricContactDlg- set emailing graph data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

End Class
