' A Windows Forms dialog that holds a grid of postal-code rows and lets the user search,
' bulk-edit, clear, import, export and map those rows. It also summarises one grid column as a
' percentage chart with a matching legend. The constructor registers French and English prompts
' under the form's name, and the search and bulk-edit handlers later fetch them by number (1 to
' 4). Grid, toolbar and activation events funnel into enabledCheck and UpdateGraph, which
' recompute which toolbar items are available and redraw the chart for the checked radio button.
' Window size, splitter position and column visibility are read from the "Global" preferences on
' Load and written back on closing or on each toggle, and every handler with a body records its
' own exceptions in the shared error list instead of letting them propagate.
Option Explicit On
Option Infer Off
Imports System.Windows.Forms
Imports LibraryGlobal

Public Class ZipCodeDialog
    ''' <summary>
    ''' Passed as the label on every entry logIt writes, so this dialog's log lines share one tag.
    ''' </summary>
    Private Const InfoLabel As String = "ZipCodeDlg" 'Log Label

    'Global Variables
    Private Property logActivity As Boolean = False
    ''' <summary>
    ''' Key under which the four form messages are registered and later read back with
    ''' GetFormMessage; SetLocalMessage fills it from Me.Name, so registration and lookup must keep
    ''' using the same value.
    ''' </summary>
    Private Property theFormName As String = Nothing

    ''' <summary>
    ''' Dialog initialization of components
    ''' </summary>
    ''' <param name="traceActivity">Trace activity in log</param>
    ''' <param name="forceLabels">Force loading labels</param>
    Public Sub New(Optional traceActivity As Boolean = False, Optional forceLabels As Boolean = False)
        ' Construction order matters: the designer controls must exist before labels are loaded or
        ' messages are registered.
        MyBase.New()

        Try
            'Initializations
            InitializeComponent()

            ' Set right after InitializeComponent, so the logIt calls further down already honour
            ' traceActivity.
            logActivity = traceActivity

            'Retrieve labels and Default Language
            If forceLabels Then
                logIt("Force loading Labels from Form: " & Me.Name)
                ' When forceLabels is True, labels are loaded from the form first, and the same
                ' flag is then passed to SetLocalMessage as updateMsg.
                If Not LanguageMgnt.GetObjectForm(Me, components) Then
                    logIt("Unable to force current Form's labels loading: " & Me.Name)
                End If
            End If

            ''Increase modularity and clarity of code
            SetLocalMessage(forceLabels)

            ' Runs on every construction, after the messages have been registered; a False result
            ' is only logged.
            If Not LanguageMgnt.ReadLabelWindow(Me, components) Then
                logIt("Unable to read labels' List dialog")
            End If

        Catch ex As Exception
            ' A failure anywhere above still leaves the dialog constructed, possibly without some
            ' labels; the error is recorded and not thrown.
            ErrorListMgnt.AddError("ZipCodeDlg- allocating window dialog operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Log trace activity
    ''' </summary>
    ''' <param name="theInformation"></param>
    Private Sub logIt(theInformation As String)
        Try
            ' Nothing is written unless the dialog was built with traceActivity True; a failure
            ' while writing becomes an error-list entry that carries the lost text, so logIt never
            ' throws to its caller.
            If logActivity Then
                LogEventManagement.WriteTheLog(theInformation, InfoLabel)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- unable to log information: " & theInformation & "|" & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Set the default label's messages
    ''' </summary>
    ''' <returns>True if success</returns>
    Private Function SetLocalMessage(Optional updateMsg As Boolean = False) As Boolean
        ' Stays False on any early exit: Exit Try jumps past the assignment near the end, so a
        ' missing current language returns False.
        Dim isDone As Boolean = False

        Try
            ' Language key passed with the first group of messages; the same four ids are
            ' registered again below under "English".
            Dim theLanguage As String = "France"

            ' Len of Nothing is 0, so the first call takes Me.Name and later calls keep whatever
            ' name is already stored.
            If Len(theFormName) <= 0 Then
                theFormName = Me.Name
            End If

            ' Without a current language no message is registered, and the prompts fetched later
            ' by id may be unavailable.
            If LanguageMgnt.currentLanguage Is Nothing Then
                ErrorListMgnt.AddError("ZipCodeDlg- unable to set default labels of Zip Code GUI." & "|" & theFormName)
                Exit Try
            End If

            'French labels
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 1, "Entrez la nouvelle valeur de la Région de remplacement du contenu des lignes sélectionnées :", theLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 2, "Entrez la nouvelle valeur du Pays de remplacement du contenu des lignes sélectionnées :", theLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 3, "Nombre de ligne(s) sélectionnée(s) en rapport avec à la recherche : ", theLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 4, "Aucun enregistrement ne correspondant à la recherche.", theLanguage, True, updateMsg)

            'English Labels
            theLanguage = "English"
            ' Ids match the group above: 1 prompts for a Region value, 2 for a Country value, 3 is
            ' the prefix the search handler follows with the selected-row count, 4 is shown when
            ' the search finds nothing.
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 1, "Enter new Region value to replace selected row content:", theLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 2, "Enter new Country value to replace selected row content:", theLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 3, "Number of selected rows according to the search process: ", theLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 4, "There is zero row according to the search criteria.", theLanguage, True, updateMsg)

            ' Reached only when all eight registrations returned without throwing.
            isDone = True
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- default message operation failed|" & ex.Message)
        End Try
EndOperation:
        Return isDone
    End Function

    ''' <summary>
    ''' In a modal form, setting DialogResult closes the window; the OK button and the grid
    ''' double-click both end the dialog through this method.
    ''' </summary>
    Private Sub OkWindow()
        Try
            'Return
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- Ok window dialog operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Display graph
    ''' </summary>
    Public Sub DisplayGraph(theTitle As String, Optional theCol As Int32 = 3, Optional checkSubValue As Boolean = False)
        ' Declared outside the Try so the Finally block can still clear it after an exception.
        Dim dicoCount As Dictionary(Of String, Integer) = Nothing
        Try
            Dim theField As String = Nothing
            Dim theRowCount As Int32 = 0

            ' Paired with NotBusy in Finally, so the busy state is released even when charting
            ' fails.
            BusyMgnt.Busy()
            theField = Nothing
            theRowCount = 0
            dicoCount = New Dictionary(Of String, Integer)

            'Process current list
            For i As Int32 = 0 To DataGridZipCod.Rows.Count - 1
                ' Skips the grid's placeholder new row, so it neither raises the row count nor
                ' adds a "??" bucket.
                If DataGridZipCod.Rows(i).IsNewRow = False Then
                    theRowCount += 1
                    ' Cells that are Nothing or empty are tallied under "??".
                    theField = "??"
                    If DataGridZipCod.Rows(i).Cells(theCol).Value IsNot Nothing AndAlso DataGridZipCod.Rows(i).Cells(theCol).Value.ToString.Length > 0 Then
                        theField = DataGridZipCod.Rows(i).Cells(theCol).Value.ToString
                        ' Values containing "/" are split. With checkSubValue True, "A/B" counts
                        ' as "A"; otherwise it counts as "B", and "A/B/C" also counts as "B". A
                        ' value with no slash is counted whole.
                        If Split(theField, "/").Length > 1 Then
                            If checkSubValue Then
                                theField = Split(theField, "/")(0)
                            Else
                                theField = Split(theField, "/")(1)
                            End If
                        End If
                    End If

                    ' One dictionary entry per distinct value, holding how many counted rows carry
                    ' it.
                    If dicoCount.ContainsKey(theField) Then
                        dicoCount(theField) += 1
                    Else
                        dicoCount.Add(theField, 1)
                    End If
                End If
            Next

            'Display Graph in Chart
            If dicoCount.Count > 0 Then
                Dim thePoint As DataVisualization.Charting.DataPoint = Nothing
                Dim thePercent As Double = 0

                'Next process
                Dim theLegend As DataVisualization.Charting.Legend = ChartDataZip.Legends(0)
                Dim theLegendItem As DataVisualization.Charting.LegendItem = Nothing

                ' Old points and custom legend items are removed first, so repeated redraws do not
                ' accumulate entries.
                ChartDataZip.Series(0).Points.Clear()
                theLegend.CustomItems.Clear()

                theField = theTitle
                ' An empty title falls back to the header text of the charted column.
                If Len(theField) <= 0 Then theField = DataGridZipCod.Columns(theCol).HeaderText

                ' The legend title shows the label and the number of distinct values, for example
                ' "Country = 3".
                theLegend.Title = theField & " = " & dicoCount.Keys.Count

                'List the result
                For Each theField In dicoCount.Keys
                    'Force Percent of item
                    thePercent = Math.Round((Val(dicoCount(theField)) / theRowCount) * 100.0, 1)
                    ' The percentage above is the value's count over the counted rows, rounded to
                    ' one decimal: 3 of 8 rows gives 37.5. theRowCount is never zero here, because
                    ' a key is only added after it is incremented. Points are added in dictionary
                    ' key order.
                    thePoint = ChartDataZip.Series(0).Points.Add(thePercent)
                    ' Palette colours are normally assigned at render time; applying them now
                    ' gives the new point a colour that the legend item can copy.
                    ChartDataZip.ApplyPaletteColors()

                    'Add to Legend
                    theLegendItem = New DataVisualization.Charting.LegendItem()
                    ' The legend entry reads as value then percentage, for example "X 37.5%".
                    theLegendItem.Name = theField & " " & thePercent & "%"
                    theLegendItem.Color = thePoint.Color
                    theLegend.CustomItems.Add(theLegendItem)
                Next
            End If
        Catch ex As Exception
            ' The column index is included in the error so the failing chart can be identified.
            ErrorListMgnt.AddError("ZipCodeDlg- displaying graph operation failed: " & theCol & "|" & ex.Message, True)
        Finally
            ' Runs whether or not charting succeeded; the chart keeps its points and does not hold
            ' the dictionary.
            If dicoCount IsNot Nothing Then
                dicoCount.Clear()
            End If
            dicoCount = Nothing
            BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Update a default graph
    ''' </summary>
    Private Sub UpdateGraph()
        ' Maps the checked radio button to a column: Country 3, Region 2, City 1. Otherwise the
        ' sub-region chart also uses column 2 but takes the part before the slash, while Region
        ' takes the part after it.
        Try
            If RadioButtonCountry.Checked Then
                DisplayGraph(RadioButtonCountry.Text, 3)
            ElseIf RadioButtonRegion.Checked Then
                DisplayGraph(RadioButtonRegion.Text, 2)
            ElseIf RadioButtonCity.Checked Then
                DisplayGraph(RadioButtonCity.Text, 1)
            Else
                DisplayGraph(RadioButtonSubRegion.Text, 2, True)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- updating graph operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Active or not the OkButton item list
    ''' </summary>
    Private Sub enabledCheck()
        Try
            ' DataGridView.RowCount includes the placeholder new row when adding is allowed, so
            ' the counter and the check below include it too.
            ToolZipCodcounter.Text = DataGridZipCod.RowCount.ToString

            ' With no rows, all four toolbar actions are disabled. With rows, only Map also needs
            ' a selected row.
            If DataGridZipCod.RowCount <= 0 Then
                'Zip Search
                'Zip Map
                'Zip Clear
                'Zip Export
                ToolZipCodSearch.Enabled = False
                ToolZipCodMap.Enabled = False
                ToolZipCodClear.Enabled = False
                ToolZipCodExport.Enabled = False
            Else
                ToolZipCodSearch.Enabled = True
                ' Map stays off until at least one row is selected; SelectionChanged keeps this
                ' flag current afterwards.
                ToolZipCodMap.Enabled = (DataGridZipCod.SelectedRows.Count > 0)
                ToolZipCodClear.Enabled = True
                ToolZipCodExport.Enabled = True
            End If

            'Update graph
            UpdateGraph()
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- checking enable operation failed|" & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Accepting goes through OkWindow, the same path as the grid double-click.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Try
            OkWindow()
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- Ok button dialog operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Try
            'Return Canceled
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- Cancel window dialog operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every time the window gains focus, the toolbar and chart are recomputed and the error button
    ''' follows the shared list's stateErrorList flag.
    ''' </summary>
    Private Sub ZipCodeDialog_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Try
            enabledCheck()

            ' The shared error list may not exist yet; the button is only updated when it does.
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                'Update Error Status Button when activating window.
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- activating window operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the splitter distance under the container's name and the window size; Load reads the
    ''' same keys back from "Global".
    ''' </summary>
    Private Sub ZipCodeDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            'Save Parameters
            PreferencesMgnt.SetPreferences(SplitContainerZip.Name, SplitContainerZip.SplitterDistance, "Global")

            PreferencesMgnt.SaveFormSizePrefs(Me)
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- closing window operation failed: |" & ex.Message)
        End Try
    End Sub

    Private Sub ZipCodeDialog_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            ' Every key release is handed to the language manager; a False result is only logged.
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e) Then
                logIt("Unable to reload Windows' Labels: " & Me.Name)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- checking language display operation failed." & "|" & ex.Message, True)
        Finally
            ' NotBusy runs after each key release whether or not anything here set the busy state.
            BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub ZipCodeDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Size is restored first, then the splitter distance, with the current designer value
            ' passed as the second argument.
            PreferencesMgnt.LoadFormSizePrefs(Me)


            'Parameters
            SplitContainerZip.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerZip.Name, SplitContainerZip.SplitterDistance, "Global")

            ' Each menu check state is restored together with the visibility of its column: City
            ' is column 1, Region 2, Country 3. The toggle handlers below keep the same pairing
            ' and keys.
            ToolZipCodDisplayColumnCity.Checked = PreferencesMgnt.GetPreferences(ToolZipCodDisplayColumnCity.Name, ToolZipCodDisplayColumnCity.Checked, "Global")
            DataGridZipCod.Columns.Item(1).Visible = ToolZipCodDisplayColumnCity.Checked

            ToolZipCodDisplayColumnRegion.Checked = PreferencesMgnt.GetPreferences(ToolZipCodDisplayColumnRegion.Name, ToolZipCodDisplayColumnRegion.Checked, "Global")
            DataGridZipCod.Columns.Item(2).Visible = ToolZipCodDisplayColumnRegion.Checked

            ToolZipCodDisplayColumnCountry.Checked = PreferencesMgnt.GetPreferences(ToolZipCodDisplayColumnCountry.Name, ToolZipCodDisplayColumnCountry.Checked, "Global")
            DataGridZipCod.Columns.Item(3).Visible = ToolZipCodDisplayColumnCountry.Checked

            ' Grid styling is applied after visibility has been restored.
            GridViewMgnt.SetGridViewStyle(DataGridZipCod)

        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- loading window operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Searching values in zipcod table
    ''' </summary>
    ''' <param name="sender">Source of the event</param>
    ''' <param name="e">EventArgs instance containing event data.</param>
    Private Sub ToolZipCodSearch_Click(sender As Object, e As EventArgs) Handles ToolZipCodSearch.Click
        Try
            ' Searching needs rows. On a True result, message 3 is shown followed by the number of
            ' selected rows; otherwise message 4 is shown. Both are looked up by theFormName.
            If DataGridZipCod.RowCount > 0 Then
                logIt("Ask to ZipCod search.")
                If GridViewMgnt.SearchInTable(DataGridZipCod, False, True, Nothing, True) Then
                    DialogMgnt.DialogMessage(LanguageMgnt.GetFormMessage(theFormName, 3) & DataGridZipCod.SelectedRows.Count)
                Else
                    DialogMgnt.DialogMessage(LanguageMgnt.GetFormMessage(theFormName, 4))
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- searching in zipcod table values operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected row is used, and its cells 1, 0 and 3 are passed in that order; an
    ''' empty cell makes ToString throw, which is recorded below.
    ''' </summary>
    Private Sub LaunchGoogleMap()
        Try
            If DataGridZipCod.SelectedRows.Count > 0 Then
                'Forcing map latitude & longitude
                Dim theLine As DataGridViewRow = DataGridZipCod.SelectedRows(0)

                If theLine IsNot Nothing Then
                    ZipCodeMgnt.LaunchGoogleMaps(theLine.Cells(1).Value.ToString, theLine.Cells(0).Value.ToString, theLine.Cells(3).Value.ToString, Nothing)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying Google maps operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The split button's main click and its menu item both run the same launch.
    ''' </summary>
    Private Sub ToolZipCodMap_ButtonClick(sender As Object, e As EventArgs) Handles ToolZipCodMap.ButtonClick
        Try
            LaunchGoogleMap()
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- launching Google Maps operation failed." & "|" & ex.Message)
        End Try
    End Sub


    Private Sub ToolZipCodMapGoogle_Click(sender As Object, e As EventArgs) Handles ToolZipCodMapGoogle.Click
        Try
            LaunchGoogleMap()
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- launching Google maps operation failed." & "|" & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Uses cells 1 and 0 like LaunchGoogleMap, but passes the fixed string "FR" where
    ''' LaunchGoogleMap passes column 3.
    ''' </summary>
    Private Sub ToolZipCodMapRequest_Click(sender As Object, e As EventArgs) Handles ToolZipCodMapRequest.Click
        Try
            'Forcing map latitude & longitude
            If DataGridZipCod.SelectedRows.Count > 0 Then
                Dim theLine As DataGridViewRow = DataGridZipCod.SelectedRows(0)
                If theLine IsNot Nothing Then
                    ZipCodeMgnt.LaunchMapRequest(theLine.Cells(1).Value.ToString, theLine.Cells(0).Value.ToString, "FR", Nothing)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- launching MapRequest operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolZipCodClear_Click(sender As Object, e As EventArgs) Handles ToolZipCodClear.Click
        Try
            ' The confirmation text is the generic message followed by the "[BR][BR][TAB]" tokens
            ' and the grid's label. Rows are cleared only on confirmation, but enabledCheck runs
            ' either way.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure) & "[BR][BR][TAB]" & ToolLabelZipCod.Text) Then
                DataGridZipCod.Rows.Clear()
            End If

            enabledCheck()
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- clearing operation failed" & "|" & ex.Message, True)
        End Try
    End Sub

    Private Sub ToolZipCodExport_Click(sender As Object, e As EventArgs) Handles ToolZipCodExport.Click
        ' The user is asked on every export whether cells should be split, and the answer becomes
        ' the third argument.
        Try
            'Export form records
            GridViewMgnt.ExportGridToCSV(DataGridZipCod, "ZipCodExport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell)), False)

        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- exporting operation failed" & "|" & ex.Message, True)
        End Try
    End Sub


    Private Sub DataGridZipCod_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridZipCod.CellContentClick

    End Sub

    ''' <summary>
    ''' Any cell edit enables OK and redraws the chart, so percentages follow manual and bulk edits
    ''' alike.
    ''' </summary>
    Private Sub DataGridZipCod_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridZipCod.CellValueChanged
        Try
            OK_Button.Enabled = True
            UpdateGraph()
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- changing cell value operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub DataGridZipCod_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridZipCod.MouseDoubleClick
        Try
            ' A double-click accepts the dialog only when row adding is off and a row is selected.
            If Not DataGridZipCod.AllowUserToAddRows AndAlso DataGridZipCod.SelectedRows.Count > 0 Then
                'Memorize selected line
                OkWindow()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- double click row operation failed" & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds and removes only refresh the counter and the OK button; the chart is redrawn by the
    ''' user add and delete handlers and after imports.
    ''' </summary>
    Private Sub DataGridZipCod_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridZipCod.RowsAdded
        Try
            OK_Button.Enabled = True
            ToolZipCodcounter.Text = DataGridZipCod.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- adding row operation failed" & "|" & ex.Message)
        End Try
    End Sub

    Private Sub DataGridZipCod_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridZipCod.RowsRemoved
        Try
            OK_Button.Enabled = True
            ToolZipCodcounter.Text = DataGridZipCod.RowCount.ToString
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- removing row operation failed" & "|" & ex.Message)
        End Try
    End Sub

    Private Sub DataGridZipCod_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridZipCod.SelectionChanged
        Try
            ' Selection enables OK only when row adding is off; Map availability is recomputed on
            ' every selection change.
            If Not DataGridZipCod.AllowUserToAddRows Then
                OK_Button.Enabled = True
            End If
            ToolZipCodMap.Enabled = (DataGridZipCod.RowCount > 0 AndAlso DataGridZipCod.SelectedRows.Count > 0)
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- selecting row operation failed" & "|" & ex.Message)
        End Try
    End Sub


    Private Sub DataGridZipCod_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridZipCod.UserAddedRow
        Try
            ' Recomputes toolbar state, which also redraws the chart.
            enabledCheck()
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- Adding row operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub DataGridZipCod_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridZipCod.UserDeletedRow
        Try
            ' Same refresh as for an added row, so the counter and chart follow user deletions.
            enabledCheck()
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- Deleting row operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub TSVToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSVToolStripMenuItem.Click
        Try
            ' Before importing, the user is asked whether to split cells; the chart is redrawn
            ' only when the import reports success.
            If GridViewMgnt.ImportGridFromTSV(DataGridZipCod, "ZipCodImport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell)), False) Then
                'Update graph
                UpdateGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- importing TSV operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    Private Sub CSVFormatToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CSVFormatToolStripMenuItem.Click
        Try
            ' Same flow as the TSV import, reading ";"-separated values.
            If GridViewMgnt.ImportGridFromCSV(DataGridZipCod, "ZipCodImport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell)), ";", False, True, True, False) Then
                'Update graph
                UpdateGraph()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- importing CSV operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    Private Sub ToolZipCodDisplayColumnCity_Click(sender As Object, e As EventArgs) Handles ToolZipCodDisplayColumnCity.Click
        Try
            ' The check mark is flipped here, mirrored onto column 1, and saved under the item's
            ' name, the key Load reads back.
            ToolZipCodDisplayColumnCity.Checked = Not ToolZipCodDisplayColumnCity.Checked
            DataGridZipCod.Columns.Item(1).Visible = ToolZipCodDisplayColumnCity.Checked

            PreferencesMgnt.SetPreferences(ToolZipCodDisplayColumnCity.Name, ToolZipCodDisplayColumnCity.Checked, "Global")
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying City option operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolZipCodDisplayColumnRegion_Click(sender As Object, e As EventArgs) Handles ToolZipCodDisplayColumnRegion.Click
        Try
            ' Same pattern for the Region column, index 2.
            ToolZipCodDisplayColumnRegion.Checked = Not ToolZipCodDisplayColumnRegion.Checked
            DataGridZipCod.Columns.Item(2).Visible = ToolZipCodDisplayColumnRegion.Checked

            PreferencesMgnt.SetPreferences(ToolZipCodDisplayColumnRegion.Name, ToolZipCodDisplayColumnRegion.Checked, "Global")
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying Region option operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolZipCodDisplayColumnCountry_Click(sender As Object, e As EventArgs) Handles ToolZipCodDisplayColumnCountry.Click
        Try
            ' Same pattern for the Country column, index 3.
            ToolZipCodDisplayColumnCountry.Checked = Not ToolZipCodDisplayColumnCountry.Checked
            DataGridZipCod.Columns.Item(3).Visible = ToolZipCodDisplayColumnCountry.Checked

            PreferencesMgnt.SetPreferences(ToolZipCodDisplayColumnCountry.Name, ToolZipCodDisplayColumnCountry.Checked, "Global")
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying Country option operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub ToolZipCodMultiChangeRegion_Click(sender As Object, e As EventArgs) Handles ToolZipCodMultiChangeRegion.Click
        Try
            ' Bulk edit needs at least one selected row.
            If DataGridZipCod.SelectedRows.Count > 0 Then
                Dim IsDone As Boolean = True
                Dim theNewValue As String = Nothing

                ' IsDone starts True and is passed to DialogText; selected rows are written only
                ' when it is still True afterwards.
                theNewValue = DialogMgnt.DialogText(LanguageMgnt.GetFormMessage(theFormName, 1), Nothing, Nothing, False, Nothing, True, False, IsDone)

                ' Busy is set after the prompt closes, and the Finally releases it on every path,
                ' including when no row was selected.
                BusyMgnt.Busy(StatusInfoLabel, ToolZipCodMultiChangeRegion.Text & "...")

                If IsDone Then
                    For Each theRow As DataGridViewRow In DataGridZipCod.SelectedRows
                        ' Upper-cases the value when the Region option is checked; each assignment
                        ' raises CellValueChanged, which redraws the chart once per row.
                        theRow.Cells(2).Value = If(OptionMenuUpCaseRegion.Checked, theNewValue.ToUpper, theNewValue)
                    Next
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- changing Region value operation failed." & "|" & ex.Message)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    Private Sub ToolZipCodMultiChangeCountry_Click(sender As Object, e As EventArgs) Handles ToolZipCodMultiChangeCountry.Click
        Try
            If DataGridZipCod.SelectedRows.Count > 0 Then
                Dim IsDone As Boolean = True
                Dim theNewValue As String = Nothing

                ' Same flow as the Region edit, using prompt 2.
                theNewValue = DialogMgnt.DialogText(LanguageMgnt.GetFormMessage(theFormName, 2), Nothing, Nothing, False, Nothing, True, False, IsDone)

                BusyMgnt.Busy(StatusInfoLabel, ToolZipCodMultiChangeCountry.Text & "...")

                If IsDone Then
                    For Each theRow As DataGridViewRow In DataGridZipCod.SelectedRows
                        ' Writes column 3, upper-cased when the Country option is checked.
                        theRow.Cells(3).Value = If(OptionMenuUpCaseCountry.Checked, theNewValue.ToUpper, theNewValue)

                    Next
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- changing Country value operation failed." & "|" & ex.Message)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub

    Private Sub LinkZipCodFile_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkZipCodFile.LinkClicked
        Try
            ' The link's own text is treated as a file path and opened only when that file exists.
            If IO.File.Exists(LinkZipCodFile.Text) Then
                AppMgnt.OpenWithDefaultHandler(LinkZipCodFile.Text)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- selecting Country option operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub OptionMenuUpCaseCity_Click(sender As Object, e As EventArgs) Handles OptionMenuUpCaseCity.Click
        Try
            OptionMenuUpCaseCity.Checked = Not OptionMenuUpCaseCity.Checked
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- selecting City option operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub OptionMenuUpCaseRegion_Click(sender As Object, e As EventArgs) Handles OptionMenuUpCaseRegion.Click
        Try
            ' Flips the option read by the Region bulk edit.
            OptionMenuUpCaseRegion.Checked = Not OptionMenuUpCaseRegion.Checked
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- selecting Region option operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub OptionMenuUpCaseCountry_Click(sender As Object, e As EventArgs) Handles OptionMenuUpCaseCountry.Click
        Try
            ' Flips the option read by the Country bulk edit.
            OptionMenuUpCaseCountry.Checked = Not OptionMenuUpCaseCountry.Checked
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- selecting Country option operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub RadioButtonCity_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonCity.CheckedChanged
        Try
            ' CheckedChanged fires on both checking and clearing a button; this handler charts its
            ' own column either way.
            DisplayGraph(RadioButtonCity.Text, 1)
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying country graph operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    Private Sub RadioButtonSubRegion_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonSubRegion.CheckedChanged
        Try
            ' Sub-region charting uses column 2 and takes the part before the slash.
            DisplayGraph(RadioButtonSubRegion.Text, 2, True)
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying sub region graph operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    Private Sub RadioButtonRegion_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonRegion.CheckedChanged
        Try
            DisplayGraph(RadioButtonRegion.Text, 2)
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying region graph operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    Private Sub RadioButtonCountry_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonCountry.CheckedChanged
        Try
            DisplayGraph(RadioButtonCountry.Text, 3)
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying country graph operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared error list, then resynchronises the button with its stateErrorList flag.
    ''' </summary>
    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click
        Try
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                'Force view of List of errors
                ErrorListMgnt.theErrorList.Display()

                'Update Error Status Button when activating window.
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- displaying status Error operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub SplitVertical_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerZip.SplitterMoved

    End Sub

    Private Sub SplitVertical_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainerZip.Paint
        Try
            Dim theControl As SplitContainer = CType(sender, SplitContainer)
            ' The splitter is forced to 9 pixels wide on every paint.
            If theControl.SplitterWidth <> 9 Then theControl.SplitterWidth = 9

            'Force display of Middle-Splitter when sliding over control
            If PreferencesMgnt.GetPreferences("Splitter", True, "Global") Then
                ' The resource image is disposed after each paint.
                Using theBarImage As Image = My.Resources.SplitVertical
                Dim ptLoc As Point = theControl.SplitterRectangle.Location
                ' Centres the image vertically on the splitter: a 400-pixel splitter and a
                ' 40-pixel image give an offset of 180, and the / result is converted back to
                ' Integer.
                ptLoc.Y += (theControl.SplitterRectangle.Height - theBarImage.Height) / 2
                Dim displayRect As New Rectangle() With {.Location = ptLoc, .Size = theBarImage.Size}

                e.Graphics.DrawImage(theBarImage, displayRect, 0, 0, theBarImage.Width, theBarImage.Height, GraphicsUnit.Pixel)
                End Using
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ZipCodeDlg- painting vertical splitter content operation failed." & "|" & ex.Message)
        End Try
    End Sub

    Private Sub SplitVertical_Resize(sender As Object, e As EventArgs) Handles SplitContainerZip.Resize

    End Sub
End Class
