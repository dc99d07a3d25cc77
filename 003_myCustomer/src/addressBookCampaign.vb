' Runs a phone-campaign dialog. The constructor copies one DataSet table into the campaign grid,
' and choosing a row loads that Contact or Company record from the AddressBookManager through
' DisplayValues: its notes, reminder, star rank and custom fields. The call buttons then move the
' form through a start, end and validate-or-cancel cycle, and the timer and the startCall and
' endCall fields measure the call. Validating writes the edited fields back, appends a phone-call
' history entry and an optional user history entry, imports and saves the store, marks the row and
' moves to the next one. Errors are queued with AddError and shown through the status error button
' instead of being thrown.
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal

''' <summary>
''' The call phase is kept only in which call buttons are enabled. Before a call, ButtonCallStart is
''' enabled. During a call, ButtonCallStart is disabled and ButtonCallEnd is enabled. After the
''' call, both are disabled while ButtonCallValid and ButtonCallCancel wait for a choice.
''' OK_Button_Click, CheckAddHistoryCampaign_CheckedChanged and TextInfo_TextChanged read these
''' flags, so changing how the buttons are enabled changes their logic too. DisplayValues is what
''' puts the form back in the first phase.
''' </summary>
Public Class AddressBookCampaign

#Region "Object Identification"
    ''' <summary>
    ''' Dialog label for LogEvent
    ''' </summary>
    Const InfoLabel As String = "CampaignContactDlg"

#End Region

#Region "Local Variables"

    ''' <summary>
    ''' Decides whether logIt writes anything, and is passed on to the history list and history
    ''' objects created when saving. It must hold its final value before the first logIt call.
    ''' </summary>
    Private Property logActivity As Boolean = False

    ''' <summary>
    ''' Selected record id
    ''' </summary>
    Private Property currentID As String = "0"

    ''' <summary>
    ''' Store the call begining time
    ''' </summary>
    ''' <remarks></remarks>
    Private Property startCall As Date = Nothing

    ''' <summary>
    ''' Store the call ending time
    ''' </summary>
    Private Property endCall As Date = Nothing

    ''' <summary>
    ''' Access to myAddressBook database
    ''' </summary>
    ''' <remarks></remarks>
    Private Property myAddressBook As AddressBookManager = Nothing

    ''' <summary>
    ''' Name of the data source displayed
    ''' </summary>
    ''' <remarks></remarks>
    Private Property myDomainDB As String = Nothing

#End Region

#Region "Local Functions Sample"

    ''' <summary>
    ''' The table named theTableName gives both the grid columns and the grid rows. The same name is
    ''' kept in myDomainDB, and only "Contacts" and "Companies" lead to a record being loaded or
    ''' saved. If the table is missing, the grid stays empty but the status list is still filled. An
    ''' exception stops the remaining setup steps and is only queued through AddError.
    ''' </summary>
    Public Sub New(theData As DataSet, ByVal theTableName As String, ByVal myMainDatabase As AddressBookManager, Optional ByVal traceActivity As Boolean = False, Optional ByVal forceLabels As Boolean = False)
        Try
            ' Cet appel est requis par le concepteur.
            InitializeComponent()
            ' The OK button's handler closes the window: under Mono the button's own DialogResult
            ' closes it before the question asked during a call could keep it open.
            OK_Button.DialogResult = DialogResult.None

            ' logIt reads logActivity, so this assignment has to come before the forced label
            ' loading below, or those log lines would be dropped.
            logActivity = traceActivity

            ' If required (new objects), forceLabels might be used
            If forceLabels Then
                logIt("Force loading Labels from Form: " & Name)
                ' Both label calls report failure by returning False rather than by throwing; a
                ' failure is only logged and construction goes on.
                If LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) = False Then
                    logIt("Unable to force current Form's labels loading: " & Name)
                End If
            End If

            ' Read Windows Form Labels in appropriate Language
            If LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) = False Then
                ' In case of error
                logIt("Unable to read labels' DateInfo dialog.")
            End If

            ' Copy local address book environment
            myAddressBook = myMainDatabase
            ' myDomainDB later chooses the store used by DisplayValues and ButtonValid_Click. With
            ' a table named anything other than "Contacts" or "Companies", rows can be shown and
            ' called but no record is loaded or saved.
            myDomainDB = theTableName

            ' ----------------------------------------------------
            ' Complete History, just inside its window
            ' ----------------------------------------------------
            DataGridCampaign.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells

            ' The lists are just new-created
            If theData.Tables.Contains(theTableName) Then
                ' We will hide all embedded fields
                Dim theCollFields As New Collection
                ' Names collected here are hidden once the rows are loaded. "id" is always listed.
                ' Hiding a column keeps its cell values, so the selection and double-click
                ' handlers can still read Cells("id").
                If theCollFields IsNot Nothing Then
                    theCollFields.Add(item:="id", key:=Nothing)
                End If

                Dim theColGrid As DataGridViewTextBoxColumn
                ' One text column is made per DataColumn, in table order, named after ColumnName
                ' and headed by Caption. The handlers look cells up by those names, so selecting
                ' needs a column named "id" and dialling needs one named "Phone".
                For Each theColNew As DataColumn In theData.Tables(theTableName).Columns

                    ' Hide unwished columns
                    If theColNew.ReadOnly AndAlso (theCollFields IsNot Nothing And Len(theColNew.ColumnName) > 0) Then
                        ' Read-only DataColumns are hidden as well. If "id" is also read-only it
                        ' is listed twice, and hiding the same column twice has no further effect.
                        theCollFields.Add(theColNew.ColumnName)
                    End If

                    theColGrid = New DataGridViewTextBoxColumn
                    If theColGrid IsNot Nothing Then
                        theColGrid.HeaderText = theColNew.Caption
                        theColGrid.Name = theColNew.ColumnName
                        DataGridCampaign.Columns.Add(theColGrid)
                    End If
                Next

                ' Import values stored in the DataSet
                Dim theValues(theData.Tables(theTableName).Columns.Count - 1) As String
                ' One values array, sized to the table's column count, is reused for every row. It
                ' relies on the grid columns being exactly those built above, so grid column i
                ' gets table column i.
                For Each theRow As DataRow In theData.Tables(theTableName).Rows
                    ' Read every column expected
                    For i = 0 To DataGridCampaign.Columns.Count - 1
                        theValues(i) = theRow.Item(i).ToString
                    Next

                    ' AddRow receives the whole array for each row; DBNull items have already
                    ' become empty strings through ToString.
                    GridViewMgnt.AddRow(DataGridCampaign, theValues, False)
                Next
                ' End of loading

                If theCollFields IsNot Nothing Then
                    ' Column is made invisible
                    For Each theField As String In theCollFields
                        ' Contains skips names that never became grid columns, such as "id" when
                        ' the table has no column of that name.
                        If DataGridCampaign.Columns.Contains(theField) Then
                            DataGridCampaign.Columns.Item(theField).Visible = False
                        End If
                    Next
                End If

                ' Reapply sort order for the list
                GridViewMgnt.ReadSortConfDGV(DataGridCampaign, Nothing, False)
            End If

            ' Re-display all status' statuses for applicable actions
            ListType.Items.Clear()

            ' Read the status' labels defined in the Configuration file
            If myAddressBook IsNot Nothing Then
                ' With an address book, the labels come from its history status list. Their order
                ' matters: saving casts ListType.SelectedIndex straight to HistoryStatus and reads
                ' Items(6) as the InfoPhone label.
                For Each theNewLine In myAddressBook.GetStatusHistoryList(True).Values
                    ListType.Items.Add(theNewLine)
                Next
            Else
                ' ... from the default table
                For Each theNewLine As String In LibraryGlobal.HistoryView.GetDefaultHistoryStatus()
                    ' Without an address book, the same list is filled from the library's default
                    ' history statuses, so index-based status mapping still applies.
                    ListType.Items.Add(theNewLine)
                Next
            End If
        Catch ex As Exception
            ' Store error during intilization
            AddError("CampaignContactDlg- allocating window dialog operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Displays an information log via LogEvent object of LibraryGlobal.
    ''' </summary>
    ''' <param name="theInformation"></param>
    ''' <remarks></remarks>
    Private Sub logIt(ByVal theInformation As String)
        ' When logActivity is False nothing is written. A failure while writing the log is itself
        ' queued as an error instead of reaching the caller.
        Try
            If logActivity Then
                Call LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
            End If
        Catch ex As Exception
            ' Store the error and go on.
            AddError("CampaignContactDlg- adding log information operation failed: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


#End Region

#Region "Form Management"

#Region "OK Button"
    ''' <summary>
    ''' OK Button is clicked.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' ButtonCallStart is disabled both while a call runs and after it ends, until Validate or
        ' Cancel resets the form through DisplayValues. So this question also protects call data
        ' that has not been saved yet.
        Try
            ' Case of running call !
            If ButtonCallStart.Enabled = False Then
                ' Only an explicit Yes goes on to close; No and Cancel both leave the dialog open.
                ' This works only because the constructor cleared the button's own DialogResult.
                If DialogMgnt.DialogYesNo("Un appel est, a priori, en cours. Confirmez-vous la fermeture de l'écran ?", Nothing, MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            ' Setting DialogResult on the modal form closes it and returns OK to the caller;
            ' FormClosing then stores the splitter position.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- closing dialog operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
#End Region

#Region "Help picto"
    Private Sub ButtonHelp_Click(sender As Object, e As EventArgs) Handles ButtonHelp.Click
        Try
            ' The Tag holds the target handed to the default handler. With no Tag, the button
            ' disables itself so it is not offered again.
            If ButtonHelp.Tag Is Nothing Then
                ButtonHelp.Enabled = False
                Exit Sub
            End If

            ' Open PDF file linked to this screen !
            AppMgnt.OpenWithDefaultHandler(ButtonHelp.Tag.ToString)
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- accessing to help window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Dialog has been activated.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub AddressBookCampaignDialog_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' stateErrorList decides whether the error button can be used. It is read again on
            ' activation because the shared error list may have changed while another window had
            ' focus.
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- focusing dialog window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' FormClosing runs for every way of closing, whether through the OK button or the window
    ''' frame.
    ''' </summary>
    Private Sub ContactCampaignDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The splitter distance is stored under the control's name in the "Splitter" section.
            ' DialogDateInfo_Load reads it back with the same two keys, so renaming SplitCall
            ' loses the stored value.
            PreferencesMgnt.SetPreferences(SplitCall.Name, SplitCall.SplitterDistance, "Splitter")
        Catch ex As Exception
            ' Store the error & go on
            AddError("CampaignContactDlg- closing window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A KeyEvent has been activated.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ContactCampaignDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' CheckDisplayLanguageKeyPress is given each key released on the form and may reload the
        ' labels in another language. A False result is only logged.
        Try
            ' Display the labels from the current form in the language English or French... according to button pressed !
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) Then
                logIt("Unable to reload Windows' Labels: " & Name)
            End If

            ' Exit Sub inside Try still runs the Finally block, so NotBusy is called on every way
            ' out of this handler, including after an error.
            Exit Sub
        Catch ex As Exception
            AddError("CampaignContactDlg- opening language window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Free the software
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

#End Region

#Region "Icons menu"

    ''' <summary>
    ''' Load runs after the constructor, so the grid columns and the ListType items already exist
    ''' when the grids are styled and a default status is chosen.
    ''' </summary>
    Private Sub DialogDateInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Initialization
            GridViewMgnt.SetGridViewStyle(DataGridCampaign)
            ' Both grids get the library style before any row is shown. ListType then starts on
            ' its last item; with an empty list, Count - 1 is -1, which simply leaves nothing
            ' selected.
            GridViewMgnt.SetGridViewStyle(DataGridCustom)

            ' Default history type (Above PhoneInfo is one)
            ListType.SelectedIndex = ListType.Items.Count - 1

            ' Freezing the column at index 2 keeps the first three columns in place when scrolling
            ' sideways, because a frozen DataGridView column also freezes the columns to its left.
            ' Hidden columns count in that index. The Count check avoids an out-of-range index
            ' when the table has two columns or fewer.
            If DataGridCampaign.Columns.Count > 2 Then
                DataGridCampaign.Columns(2).Frozen = True
            End If

            ' Retrieve previous Splitter's setting
            SplitCall.SplitterDistance = PreferencesMgnt.GetPreferences(SplitCall.Name, SplitCall.SplitterDistance, "Splitter")
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- loading window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Free the software
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' The check box to add additional info in History has changed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckAddHistoryCampaign_CheckedChanged(sender As Object, e As EventArgs) Handles CheckAddHistoryCampaign.CheckedChanged
        ' The extra-history status and text can be edited only while the box is checked.
        Try
            ListType.Enabled = CheckAddHistoryCampaign.Checked
            TextInfo.Enabled = CheckAddHistoryCampaign.Checked
            ' Valid is enabled only in the ended-call phase, where both call buttons are disabled.
            ' After a call, unchecking the box enables Valid. Checking it with an empty TextInfo
            ' disables Valid, and the next test turns it back on if text is already there.
            ButtonCallValid.Enabled = Not CheckAddHistoryCampaign.Checked And Not ButtonCallStart.Enabled And Not ButtonCallEnd.Enabled
            If Len(TextInfo.Text) > 0 And Not ButtonCallValid.Enabled And Not ButtonCallStart.Enabled And Not ButtonCallEnd.Enabled Then
                ButtonCallValid.Enabled = True
            End If
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- setting history operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Additional info's text has changed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextInfo_TextChanged(sender As Object, e As EventArgs) Handles TextInfo.TextChanged
        Try
            ' Typed text enables Valid whenever ButtonCallEnd is disabled, that is, when no call
            ' is running. Clearing the text never disables Valid again; only
            ' CheckAddHistoryCampaign_CheckedChanged and DisplayValues turn it off.
            If Len(TextInfo.Text) > 0 And ButtonCallEnd.Enabled = False Then
                ButtonCallValid.Enabled = True
            End If
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- changing text information operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Displaying Id's value content in visual controls accessible in user update.
    ''' </summary>
    ''' <param name="theNewId">New Record id to display</param>
    ''' <remarks></remarks>
    Private Sub DisplayValues(theNewId As String)
        ' The controls are reset before the id is checked. So a non-numeric or unknown id still
        ' leaves the form in the idle phase, with empty notes and no custom rows.
        Try
            ' Clear list
            DataGridCustom.Rows.Clear()

            ' Reinit HistoryInfo
            ButtonInsertDate.Enabled = False
            ButtonInsertHour.Enabled = False
            TextNotes.Text = Nothing
            TextNotes.Enabled = False
            DataGridCustom.Enabled = False
            CheckAddHistoryCampaign.Checked = False
            CheckReminder.Checked = False
            ' The same default status as at load: the last item of the list.
            ListType.SelectedIndex = ListType.Items.Count - 1
            TextInfo.Text = Nothing
            OtherDetails.Enabled = False

            ' Init Call Timer
            LabelCallTimer.Text = "00:00:00"
            ' These lines come after the checkbox and text resets above because those raise
            ' CheckedChanged and TextChanged, which may enable ButtonCallValid. Setting the call
            ' buttons here gives the idle state whatever those handlers did.
            ButtonCallStart.Enabled = True
            ButtonCallValid.Enabled = False
            ButtonCallCancel.Enabled = False
            ' The campaign grid is unlocked again; ButtonCallStart_Click locks it for the length
            ' of a call.
            DataGridCampaign.Enabled = True

            ' Initialize the new current record with the new selected Id
            currentID = theNewId
            ' currentID is stored even when it is not numeric. ButtonValid_Click then sees the
            ' same value and skips saving. A numeric string such as "42" is turned into record 42
            ' by CLng below.
            If Not IsNumeric(currentID) Then
                ' Numerical value is mandatory.
                Exit Sub
            End If

            ' Store records' content in object
            Select Case myDomainDB
                ' Contacts are read through theContacts as a ClassContactView, with the fields
                ' under its Contact member. A store that is Nothing ends the display without
                ' queuing any error.
                Case "Contacts"
                    If myAddressBook.theContacts Is Nothing Then
                        Exit Sub
                    End If

                    ' Get the distant record
                    Dim theContact As ClassContactView = myAddressBook.theContacts.GetContact(CLng(currentID))
                    ' An unknown id is queued through AddError, and the Finally block below then
                    ' enables the error button.
                    If theContact Is Nothing Then
                        ' Error unknown Contact !
                        AddError("Unable to get the contact record content. Operation is aborted.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                        Exit Sub
                    End If

                    ' Extract Contact object content
                    TextNotes.Text = theContact.Contact.Notes
                    CheckReminder.Checked = theContact.Contact.Reminder

                    ' Attention - Is it mandatory ?, rank might be equal to 0
                    ButtonStar1.ImageIndex = 1
                    ' Every star starts on image 1, and stars above the rank are set to image 0,
                    ' so image 1 marks a set star. For example, Rank 2 sets Star4 and Star3 to 0
                    ' and keeps Star2 and Star1 on 1. Rank 0 or below clears all four, and Rank 4
                    ' or more keeps all four. Saving reverses this by taking the highest star
                    ' still on image 1.
                    ButtonStar2.ImageIndex = 1
                    ButtonStar3.ImageIndex = 1
                    ButtonStar4.ImageIndex = 1
                    If theContact.Contact.Rank <= 3 Then ButtonStar4.ImageIndex = 0
                    If theContact.Contact.Rank <= 2 Then ButtonStar3.ImageIndex = 0
                    If theContact.Contact.Rank <= 1 Then ButtonStar2.ImageIndex = 0
                    If theContact.Contact.Rank <= 0 Then ButtonStar1.ImageIndex = 0

                    ' Update Custom table.
                    GridViewMgnt.SetGridFromList(DataGridCustom, theContact.Contact.customDetail, True)

                    ' In case of new empty file ?
                    If DataGridCustom.RowCount <= 1 AndAlso DataGridCustom.Rows(0).IsNewRow Then
                        ' A record without custom entries leaves only the new-row placeholder, so
                        ' RowCount is at most 1 and row 0 is that placeholder. The
                        ' "CustomsTableLine" preferences for "Contact" then add one row per label
                        ' with an empty value, ready to fill in during the call.
                        For Each theLabel As String In PreferencesMgnt.GetPreferencesColl("CustomsTableLine", "Contact")
                            Dim theNewLine As Integer = DataGridCustom.Rows.Add
                            DataGridCustom.Rows.Item(theNewLine).Cells(0).Value = theLabel
                            DataGridCustom.Rows.Item(theNewLine).Cells(1).Value = Nothing
                        Next
                    End If

                Case "Companies"
                    If myAddressBook.theCompanies Is Nothing Then
                        Exit Sub
                    End If

                    ' Get the distant record
                    Dim theCompany As ClassCompanyView = myAddressBook.theCompanies.GetCompany(CLng(currentID))
                    If theCompany Is Nothing Then
                        ' Error unknown Company !
                        AddError("Unable to get the company record content. Operation is aborted.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                        Exit Sub
                    End If

                    ' Extract Company object content
                    TextNotes.Text = theCompany.Notes
                    CheckReminder.Checked = theCompany.Reminder

                    ' Attention - Is it mandatory ?, rank might be equal to 0
                    ButtonStar1.ImageIndex = 1
                    ' Same star mapping as for contacts, read here from the company view itself
                    ' rather than from a nested member.
                    ButtonStar2.ImageIndex = 1
                    ButtonStar3.ImageIndex = 1
                    ButtonStar4.ImageIndex = 1
                    If theCompany.Rank <= 3 Then ButtonStar4.ImageIndex = 0
                    If theCompany.Rank <= 2 Then ButtonStar3.ImageIndex = 0
                    If theCompany.Rank <= 1 Then ButtonStar2.ImageIndex = 0
                    If theCompany.Rank <= 0 Then ButtonStar1.ImageIndex = 0

                    ' Update Custom table.
                    GridViewMgnt.SetGridFromList(DataGridCustom, theCompany.customDetail, True)

                    ' In case of new empty file ?
                    If DataGridCustom.RowCount <= 1 AndAlso DataGridCustom.Rows(0).IsNewRow Then
                        ' For companies, the "Company" entries of the same preference list are
                        ' tried first.
                        For Each theLabel As String In PreferencesMgnt.GetPreferencesColl("CustomsTableLine", "Company")
                            Dim theNewLine As Integer = DataGridCustom.Rows.Add
                            DataGridCustom.Rows.Item(theNewLine).Cells(0).Value = theLabel
                            DataGridCustom.Rows.Item(theNewLine).Cells(1).Value = Nothing
                        Next

                        ' In case of new empty file ?
                        If DataGridCustom.RowCount <= 1 AndAlso DataGridCustom.Rows(0).IsNewRow Then
                            ' If that list added no rows, labels 30 to 41 of the "Company" class
                            ' are tried, twelve in all. Any that come back empty or equal to the
                            ' text "unkown" are skipped. The array has three slots, but only the
                            ' first two are set.
                            Dim theLineValues(2) As String
                            For i1 As Integer = 30 To 41
                                theLineValues(0) = LanguageMgnt.GetClassLabel("Company", i1, Nothing, False)
                                theLineValues(1) = Nothing

                                If Len(theLineValues(0)) > 0 And theLineValues(0) <> "unkown" Then
                                    DataGridCustom.Rows.Add(theLineValues)
                                End If
                            Next
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' An exception stops the display at the step where it happened, so the controls may be
            ' only partly filled.
            AddError("CampaignContactDlg- displaying record content operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Display error's list if at least one is detected
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ' Refreshed here because the branches above may have queued errors through
                ' AddError.
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        End Try
    End Sub

#Region "Components Table Management"

    ''' <summary>
    ''' A cell's content has been clicked.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DataGridCampaign_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCampaign.CellContentClick

    End Sub

    ''' <summary>
    ''' Only a real data row loads a record: a header click gives RowIndex -1, and the new-row
    ''' placeholder has no id. The grid is disabled during a call, so a double-click cannot switch
    ''' records mid-call.
    ''' </summary>
    Private Sub DataGridCampaign_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridCampaign.CellMouseDoubleClick
        Try
            If DataGridCampaign.Rows.Count <= 0 Or e.RowIndex < 0 Or e.RowIndex < 0 Then
                Exit Sub
            End If

            If Not DataGridCampaign.Rows.Item(e.RowIndex).IsNewRow AndAlso DataGridCampaign.Rows.Item(e.RowIndex).Cells("id").Value IsNot Nothing Then
                ' Display current values
                DisplayValues(DataGridCampaign.Rows.Item(e.RowIndex).Cells("id").Value.ToString)
            End If
        Catch ex As Exception
            AddError("CampaignContactDlg- double-clicking Value Cell content operation failed: " & e.RowIndex & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCampaign_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridCampaign.ColumnHeaderMouseClick
        Try
            ' The clicked column index is passed on to store the sort setting. Because a header
            ' click can reorder the rows, the grid then scrolls back to the selected row if it is
            ' no longer displayed.
            GridViewMgnt.SaveSortConfDGV(DataGridCampaign, e.ColumnIndex, Nothing)

            ' Keep the selected row visible
            If DataGridCampaign.SelectedRows.Count > 0 Then
                If Not DataGridCampaign.SelectedRows.Item(0).Displayed Then
                    DataGridCampaign.FirstDisplayedScrollingRowIndex = DataGridCampaign.SelectedRows.Item(0).Index
                End If
            End If
        Catch ex As Exception
            ' For a header click e.RowIndex is -1, so the message carries that value.
            AddError("CampaignContactDlg- clicking header value grid operation failed: " & e.RowIndex & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCampaign_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridCampaign.DataError
        Try
            ' Both grids hand their data errors to the same library routine, passing the grid that
            ' raised the event.
            GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)
        Catch ex As Exception
            ' Store error & quit
            AddError("CampaignContactDlg- values table operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCampaign_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridCampaign.KeyUp
        ' Every key released in the campaign grid is passed to the library search routine.
        Try
            ' Check Action Key down sequence
            GridViewMgnt.DGVkeyUpSearch(DataGridCampaign, e)
        Catch ex As Exception
            ' Store error
            AddError("CampaignContactDlg- value grid key up operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub DataGridCampaign_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridCampaign.SelectionChanged
        Try
            ' Every selection change reloads the form through DisplayValues and returns it to the
            ' idle phase. This includes the changes ButtonValid_Click makes when it moves to the
            ' next row.
            If DataGridCampaign.SelectedRows.Count > 0 Then
                DisplayValues(DataGridCampaign.SelectedRows(0).Cells("id").Value.ToString)
            End If
        Catch ex As Exception
            AddError("CampaignContactDlg- selecting Value table's row operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Call Event"
    Private Sub ButtonInsertDate_Click(sender As Object, e As EventArgs) Handles ButtonInsertDate.Click
        Try
            ' Adds the current date at the cursor position in the notes.
            Clipboard.Clear()
            ' The format string is read from the language messages. The text goes through the
            ' clipboard because TextBox.Paste inserts at the caret and replaces any selected text.
            ' The clipboard is cleared before and after, so anything the user had copied is lost.
            Clipboard.SetData(DataFormats.Text, " [" & Format(Now, LanguageMgnt.GetMessage(29, Nothing)) & "] ")
            ' Copy Information
            TextNotes.Paste()

            ' Release memory
            Clipboard.Clear()
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- adding date operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Works like ButtonInsertDate_Click, but with a fixed time format instead of a language
    ''' message.
    ''' </summary>
    Private Sub ButtonInsertHour_Click(sender As Object, e As EventArgs) Handles ButtonInsertHour.Click
        Try
            ' Adds the current time at the cursor position in the notes.
            Clipboard.Clear()
            ' "HH" is the 24-hour clock, so 15:04:05 is written as
            ' [15:04:05].
            Clipboard.SetData(DataFormats.Text, " [" & Format(Now, "HH:mm:ss") & "] ")
            ' Copy Information
            TextNotes.Paste()

            ' Release memory
            Clipboard.Clear()
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- adding hour operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonCallStart_Click(sender As Object, e As EventArgs) Handles ButtonCallStart.Click
        Try
            ' startCall is set first so the timer ticks measure from this moment. The campaign
            ' grid is locked so the record cannot change during the call, and End is left as the
            ' only enabled call button.
            startCall = Now
            TimerCall.Enabled = True
            DataGridCampaign.Enabled = False
            TextNotes.Enabled = True
            DataGridCustom.Enabled = True
            OtherDetails.Enabled = True
            ButtonInsertDate.Enabled = True
            ButtonInsertHour.Enabled = True
            ButtonCallStart.Enabled = False
            ButtonCallEnd.Enabled = True
            ButtonCallValid.Enabled = False
            ButtonCallCancel.Enabled = False

            ' Display the current call number in case of none selected !!!
            If DataGridCampaign.SelectedRows.Count <= 0 Then
                ' The switch to call mode above happens before these checks. So the timer runs and
                ' the form stays in call mode even when no row or phone number is available, and
                ' ending the call is then the way out. If only a cell is selected, its row is
                ' selected so SelectedRows(0) can be used below.
                If DataGridCampaign.SelectedCells.Count <= 0 Then
                    Exit Sub
                Else
                    DataGridCampaign.SelectedCells(0).OwningRow.Selected = True
                End If
            End If

            ' Start the call with the first available selection
            If DataGridCampaign.SelectedRows(0).Cells("Phone").Value Is Nothing Then
                Exit Sub
            Else
                If Len(DataGridCampaign.SelectedRows(0).Cells("Phone").Value.ToString) <= 0 Then
                    Exit Sub
                End If
            End If

            ' The "Phone" cell text is dialled only when it is present and not empty.
            LibraryGlobal.AppMgnt.CallThisNumber(DataGridCampaign.SelectedRows(0).Cells("Phone").Value.ToString, Nothing, True, Nothing)
        Catch ex As Exception
            ' Store the error and quit.
            LibraryGlobal.ErrorListMgnt.AddError("CampaignContactDlg- launching call operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonCallEnd_Click(sender As Object, e As EventArgs) Handles ButtonCallEnd.Click
        Try
            ' Both Start and End end up disabled: this is the ended-call phase that the checkbox,
            ' text and OK handlers test for. Valid and Cancel become the only enabled call
            ' buttons.
            endCall = Now
            TimerCall.Enabled = False
            ButtonCallStart.Enabled = False
            ButtonCallEnd.Enabled = False
            ButtonCallValid.Enabled = True
            ButtonCallCancel.Enabled = True

            ' TimeSpan Hours, Minutes and Seconds are parts, not totals, and they are joined
            ' without padding. A call from 10:00:00 to 11:05:07 gives "1:5:7" before
            ' FormatDurationLong. Days are dropped, so a 25-hour span gives "1:0:0".
            LabelCallTimer.Text = StringMgnt.FormatDurationLong(endCall.Subtract(startCall).Hours & ":" & endCall.Subtract(startCall).Minutes & ":" & endCall.Subtract(startCall).Seconds)
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- ending call operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonValid_Click(sender As Object, e As EventArgs) Handles ButtonCallValid.Click
        Try
            ' Saving happens only for a numeric currentID; otherwise the handler just shows the
            ' selected row. EndEdit commits a cell still being edited in the custom grid, so
            ' SetListFromTwoCols reads its new value.
            If IsNumeric(currentID) Then
                ' Commit last new values in DataGridViews => Updating list
                DataGridCustom.EndEdit()

                Select Case myDomainDB
                    Case "Contacts"
                        If myAddressBook.theContacts Is Nothing Then
                            AddError("CampaignContactDlg- Unable to access to Contact database.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                            ' Exit Select leaves only the Select block. After this or any later
                            ' Exit Select the form is still reset, the row is still painted as
                            ' handled and the next row is selected.
                            Exit Select
                        End If

                        ' Get the distant record
                        Dim theContact As ClassContactView = myAddressBook.theContacts.GetContact(CLng(currentID))
                        ' The record is fetched again from the store instead of being kept from
                        ' DisplayValues, and the form's values are copied onto it.
                        If theContact IsNot Nothing Then
                            ' Extract Contact object content
                            theContact.Contact.Notes = TextNotes.Text
                            theContact.Contact.Reminder = CheckReminder.Checked

                            ' Rank becomes the highest star still on image 1. For example, Star1
                            ' and Star2 on 1 with Star3 and Star4 on 0 give Rank 2.
                            theContact.Contact.Rank = 0
                            If ButtonStar1.ImageIndex = 1 Then theContact.Contact.Rank = 1
                            If ButtonStar2.ImageIndex = 1 Then theContact.Contact.Rank = 2
                            If ButtonStar3.ImageIndex = 1 Then theContact.Contact.Rank = 3
                            If ButtonStar4.ImageIndex = 1 Then theContact.Contact.Rank = 4

                            ' Update Custom table.
                            If Not GridViewMgnt.SetListFromTwoCols(DataGridCustom, theContact.Contact.customDetail) Then
                                ' customDetail is rebuilt from the two custom grid columns; a
                                ' False result is only logged.
                                logIt("Contact customs list is empty.")
                            End If

                            ' Create the history object in case of none exists
                            If theContact.Histories Is Nothing Then
                                ' A record with no history list gets a new one so the call entry
                                ' can be added.
                                theContact.Histories = New LibraryGlobal.HistoryView.ClassHistoryList(logActivity, False)
                            End If

                            ' Check the History object
                            If theContact.Histories Is Nothing Then
                                AddError("CampaignContactDlg- Unable to allocate Contact History object.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                Exit Select
                            End If

                            ' Allocate a new History object
                            Dim theInfoHistory As New LibraryGlobal.HistoryView.ClassHistoryView(logActivity, False)
                            If theInfoHistory Is Nothing Then
                                Exit Select
                            End If

                            ' The call entry takes its label from ListType item 6 and its status
                            ' from InfoPhone, so the list needs at least seven items in
                            ' HistoryStatus order. The information is the dialog caption and the
                            ' duration: caption "Campaign" with "00:05:07" gives "Campaign :
                            ' 00:05:07".
                            theInfoHistory.StatusLabel = ListType.Items(6).ToString
                            theInfoHistory.Status = LibraryGlobal.HistoryView.HistoryStatus.InfoPhone
                            theInfoHistory.Information = Text & " : " & LabelCallTimer.Text

                            ' Each history entry added is followed by its own Import and Save. So
                            ' a call with extra information saves the store twice. Import hands
                            ' the edited view to the store before Save writes it.
                            If theContact.Histories.Add(theInfoHistory) Then
                                ' Sync with Contact database
                                If myAddressBook.theContacts.Import(theContact, False) Then
                                    If Not myAddressBook.theContacts.Save(Nothing) Then
                                        AddError("CampaignContactDlg- saving Contact database operation failed." & "|" & theInfoHistory.Information, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                    End If
                                Else
                                    AddError("CampaignContactDlg- putting Contact history object in database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                End If
                            Else
                                AddError("CampaignContactDlg- adding Contact call history values from telephone campaign operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                            End If
                            theInfoHistory = Nothing

                            ' The history addition is checked, so add information.
                            If CheckAddHistoryCampaign.Checked And Len(TextInfo.Text) > 0 Then
                                ' Allocate a new History object
                                Dim theHistory As New LibraryGlobal.HistoryView.ClassHistoryView(logActivity, False)
                                ' The extra entry takes the label and index of the chosen ListType
                                ' item. The index is cast straight to HistoryStatus, so index 3
                                ' becomes the enum value 3.
                                If theHistory IsNot Nothing Then
                                    theHistory.StatusLabel = ListType.Text
                                    theHistory.Status = CType(ListType.SelectedIndex, LibraryGlobal.HistoryView.HistoryStatus)
                                    theHistory.Information = TextInfo.Text

                                    If theContact.Histories.Add(theHistory) Then
                                        ' Sync with Contact database
                                        If myAddressBook.theContacts.Import(theContact, False) Then
                                            If Not myAddressBook.theContacts.Save(Nothing) Then
                                                AddError("CampaignContactDlg- saving Contact database operation failed." & "|" & theHistory.Information, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                            End If
                                        Else
                                            AddError("CampaignContactDlg- putting user history object in Contact database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                        End If
                                    Else
                                        AddError("CampaignContactDlg- adding Contact history values from telephone campaign operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                    End If
                                End If
                                theHistory = Nothing
                            End If

                        Else
                            AddError("CampaignContactDlg- Unable to get the Contact record content. Saving call data is aborted.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                        End If

                    ' Mirrors the contact branch, except that the fields sit directly on the
                    ' company view and the call entry also carries the campaign name.
                    Case "Companies"
                        If myAddressBook.theCompanies Is Nothing Then
                            AddError("CampaignContactDlg- Unable to access to Company database.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                            Exit Select
                        End If

                        ' Get the distant record
                        Dim theCompany As ClassCompanyView = myAddressBook.theCompanies.GetCompany(CLng(currentID))
                        If theCompany IsNot Nothing Then
                            ' Extract Company object content
                            theCompany.Notes = TextNotes.Text
                            theCompany.Reminder = CheckReminder.Checked

                            ' The same highest-star rule as for contacts: Star1 to Star3 on image
                            ' 1 with Star4 on 0 give Rank 3.
                            theCompany.Rank = 0
                            If ButtonStar1.ImageIndex = 1 Then theCompany.Rank = 1
                            If ButtonStar2.ImageIndex = 1 Then theCompany.Rank = 2
                            If ButtonStar3.ImageIndex = 1 Then theCompany.Rank = 3
                            If ButtonStar4.ImageIndex = 1 Then theCompany.Rank = 4

                            ' Update Custom table.
                            If Not GridViewMgnt.SetListFromTwoCols(DataGridCustom, theCompany.customDetail) Then
                                logIt("Company customs list is empty.")
                            End If

                            ' Create the history object in case of none exists
                            If theCompany.Histories Is Nothing Then
                                theCompany.Histories = New LibraryGlobal.HistoryView.ClassHistoryList(logActivity, False)
                            End If

                            ' Check the History object
                            If theCompany.Histories Is Nothing Then
                                AddError("CampaignContactDlg- Unable to allocate Company History object.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                Exit Select
                            End If

                            ' Allocate a new History object
                            Dim theInfoHistory As New LibraryGlobal.HistoryView.ClassHistoryView(logActivity, False)
                            If theInfoHistory IsNot Nothing Then
                                theInfoHistory.StatusLabel = ListType.Items(6).ToString
                                theInfoHistory.Status = LibraryGlobal.HistoryView.HistoryStatus.InfoPhone
                                ' Caption "Campaign", timer "00:05:07" and campaign name "Spring"
                                ' give "Campaign [00:05:07] Spring".
                                theInfoHistory.Information = Text & " [" & LabelCallTimer.Text & "] " & TextCampaignName.Text

                                If theCompany.Histories.Add(theInfoHistory) Then
                                    ' Sync with Company database
                                    If myAddressBook.theCompanies.Import(theCompany, False) Then
                                        If Not myAddressBook.theCompanies.Save(Nothing) Then
                                            AddError("CampaignContactDlg- saving Company database operation failed." & "|" & theInfoHistory.Information, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                        End If
                                    Else
                                        AddError("CampaignContactDlg- putting history object in Company database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                    End If
                                Else
                                    AddError("CampaignContactDlg- adding Company call history values from telephone campaign operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                End If

                                theInfoHistory = Nothing

                                ' History is activated and value is initiated
                                If CheckAddHistoryCampaign.Checked And Len(TextInfo.Text) > 0 Then
                                    ' Allocate a new History object
                                    Dim theHistory As New LibraryGlobal.HistoryView.ClassHistoryView(logActivity, False)
                                    If theHistory IsNot Nothing Then
                                        theHistory.StatusLabel = ListType.Text
                                        theHistory.Status = CType(ListType.SelectedIndex, LibraryGlobal.HistoryView.HistoryStatus)
                                        theHistory.Information = TextInfo.Text

                                        If theCompany.Histories.Add(theHistory) Then
                                            ' Sync with Company database
                                            If myAddressBook.theCompanies.Import(theCompany, False) Then
                                                If Not myAddressBook.theCompanies.Save(Nothing) Then
                                                    AddError("CampaignContactDlg- saving Company database operation failed." & "|" & theHistory.Information, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                                End If
                                            Else
                                                AddError("CampaignContactDlg- putting Company history object in database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                            End If
                                        Else
                                            AddError("CampaignContactDlg- adding Company history values from telephone campaign operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                                        End If
                                    End If
                                    theHistory = Nothing
                                End If
                            End If
                        Else
                            AddError("CampaignContactDlg- Unable to get the Company record content. Saving call data is aborted.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                        End If
                End Select

                ' Move the next selected once done
                DisplayValues(currentID)
                ' DisplayValues(currentID) has just reloaded the saved record and returned the
                ' form to idle. The handled row is then painted DeepSkyBlue and deselected. The
                ' following row, if there is one, is selected, which raises SelectionChanged and
                ' loads it. On the last row, nothing remains selected.
                If DataGridCampaign.SelectedRows.Count > 0 Then
                    Dim selectedRow = DataGridCampaign.SelectedRows(0).Index
                    DataGridCampaign.Rows(selectedRow).DefaultCellStyle.BackColor = Color.DeepSkyBlue
                    DataGridCampaign.Rows(selectedRow).Selected = False
                    If selectedRow < (DataGridCampaign.RowCount - 1) Then
                        DataGridCampaign.Rows(selectedRow + 1).Selected = True
                    End If
                End If
            End If

            ' Next available
            If DataGridCampaign.SelectedRows.Count > 0 Then
                ' Shows whichever row is selected now. This also runs when currentID was not
                ' numeric and nothing was saved.
                If DataGridCampaign.SelectedRows(0).Cells("id").Value IsNot Nothing Then
                    DisplayValues(DataGridCampaign.SelectedRows(0).Cells("id").Value.ToString)
                Else
                    AddError("CampaignContactDlg- Unable to get the Id record content. Displaying next is aborted.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                End If
            End If
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- adding information operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Display error's list if at least one is detected
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        End Try
    End Sub

    Private Sub ButtonCallCancel_Click(sender As Object, e As EventArgs) Handles ButtonCallCancel.Click
        ' Reloading currentID drops the notes, rank and custom edits and the measured duration
        ' without saving. The form returns to idle on the same row.
        Try
            ' Come back to the first values
            DisplayValues(currentID)
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- cancelling information operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Custom Table Management"

    ''' <summary>
    ''' A cell's content has been clicked.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DataGridCustom_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellContentClick

    End Sub

    ''' <summary>
    ''' Custom-grid data errors go to the same library routine as the campaign grid's.
    ''' </summary>
    Private Sub DataGridCustom_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridCustom.DataError
        Try
            GridViewMgnt.DataErrorDGV(CType(sender, DataGridView), e)
        Catch ex As Exception
            ' Store error & quit
            AddError("CampaignContactDlg- custom table operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Star's Management"
    ''' <summary>
    ''' User want to rank with one star.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonStar1_Click(sender As Object, e As EventArgs) Handles ButtonStar1.Click
        Try
            ' Star1 toggles itself and clears the others, so the rank becomes 1 or 0. With three
            ' stars set, a click turns Star1 off as well, giving 0.
            ButtonStar1.ImageIndex = If(ButtonStar1.ImageIndex = 0, 1, 0)
            ButtonStar2.ImageIndex = 0
            ButtonStar3.ImageIndex = 0
            ButtonStar4.ImageIndex = 0
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- ranking button 1 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' User want to rank with two stars.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonStar2_Click(sender As Object, e As EventArgs) Handles ButtonStar2.Click
        Try
            ' Star2 toggles. Turning it on also sets Star1; turning it off leaves Star1 as it was,
            ' so stars 1 and 2 become Star1 alone, rank 1. Star3 and Star4 are always cleared.
            ButtonStar2.ImageIndex = If(ButtonStar2.ImageIndex = 0, 1, 0)
            ButtonStar1.ImageIndex = If(ButtonStar2.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar3.ImageIndex = 0
            ButtonStar4.ImageIndex = 0
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- ranking button 2 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' User want to rank with three stars.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonStar3_Click(sender As Object, e As EventArgs) Handles ButtonStar3.Click
        Try
            ' Same pattern for three stars. Turning Star3 on also sets Star1 and Star2; turning it
            ' off keeps them, so three set stars become two. Star4 is cleared.
            ButtonStar3.ImageIndex = If(ButtonStar3.ImageIndex = 0, 1, 0)
            ButtonStar1.ImageIndex = If(ButtonStar3.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar2.ImageIndex = If(ButtonStar3.ImageIndex = 1, 1, ButtonStar2.ImageIndex)
            ButtonStar4.ImageIndex = 0
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- ranking button 3 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' User want to rank with four stars.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonStar4_Click(sender As Object, e As EventArgs) Handles ButtonStar4.Click
        Try
            ' Turning Star4 on sets all four stars. Turning it off keeps Star1 to Star3 as they
            ' were, so four stars become three.
            ButtonStar4.ImageIndex = If(ButtonStar4.ImageIndex = 0, 1, 0)
            ButtonStar1.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar1.ImageIndex)
            ButtonStar2.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar2.ImageIndex)
            ButtonStar3.ImageIndex = If(ButtonStar4.ImageIndex = 1, 1, ButtonStar3.ImageIndex)
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- ranking button 4 operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub
#End Region

#Region "Splitter Call Management"

    ''' <summary>
    ''' Since the paint event is raised, the content of the splitter is drawn.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SplitCall_Paint(sender As Object, e As PaintEventArgs) Handles SplitCall.Paint
        ' The splitter width is forced to 9 pixels on every paint. The image is drawn only when
        ' the global "Splitter" preference is on; it defaults to True when the preference is
        ' missing.
        Try
            'Check we got a SplitContainer
            Dim theSplitControl = CType(sender, SplitContainer)

            ' Check Width & Height of the splitter if need to be updated
            If theSplitControl.SplitterWidth <> 9 Then theSplitControl.SplitterWidth = 9

            ' Image vertical splitter
            If PreferencesMgnt.GetPreferences("Splitter", True, "Global") Then
                ' Using disposes the image once it is drawn, so each paint loads it again from the
                ' resources.
                Using theM16Image As Image = My.Resources.SplitVertical
                ' Get size of the Splitter
                ' Compute the X and Y coordinate of the point to draw the splitter's image
                Dim thePoint As Point = theSplitControl.SplitterRectangle.Location
                ' The image is centred vertically on the splitter bar, at the bar's left edge. The
                ' division gives a Double that is turned back into an Integer. For example, a
                ' 400-pixel bar and a 16-pixel image move Y down by 192.
                thePoint.Y += (theSplitControl.SplitterRectangle.Height - theM16Image.Height) / 2
                ' Create a valid Rectangle ...
                Dim theRectangle As New Rectangle With {
                    .Location = thePoint,
                    .Size = theM16Image.Size
                }
                ' The whole source image is copied, in pixel units, into a rectangle of its own
                ' size, so it is drawn unscaled.
                e.Graphics.DrawImage(theM16Image, theRectangle, 0, 0, theM16Image.Width, theM16Image.Height, GraphicsUnit.Pixel)
                End Using
            End If
        Catch ex As Exception
            AddError("CampaignContactDlg- painting vertical splitter content operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub SplitCall_Resize(sender As Object, e As EventArgs) Handles SplitCall.Resize

    End Sub

    Private Sub SplitCall_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitCall.SplitterMoved

    End Sub
#End Region
    ''' <summary>
    ''' Each tick recomputes the time elapsed since startCall rather than counting ticks, so a late
    ''' tick still shows the right value. It uses the same unpadded parts as ButtonCallEnd_Click: 5
    ''' minutes 7 seconds into a call gives "0:5:7" before formatting.
    ''' </summary>
    Private Sub TimerCall_Tick(sender As Object, e As EventArgs) Handles TimerCall.Tick
        Try
            Dim theCurrentTime As Date = Now
            LabelCallTimer.Text =
                StringMgnt.FormatDurationLong(theCurrentTime.Subtract(startCall).Hours & ":" & theCurrentTime.Subtract(startCall).Minutes & ":" & theCurrentTime.Subtract(startCall).Seconds)
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- setting call timer operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#Region "Status Management"

    ''' <summary>
    ''' Errors occured and the Button was activated: error messages are displayed in an independant window.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click
        Try
            ' The button is enabled only while stateErrorList reports entries. It is read again
            ' once Display returns, so the button reflects whatever the error window left in the
            ' list.
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ' Activate the ErrorList feature
                ErrorListMgnt.theErrorList.Display()
                ' Check if, after the window is closed, that there are still some items left
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            End If
        Catch ex As Exception
            ' Store the error and quit.
            AddError("CampaignContactDlg- displaying status Error operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#End Region
End Class
