Imports LibraryGlobal
Public Class ProspectingDialog
    ''' <summary>
    ''' Source tag written with every log entry from this dialog.
    ''' </summary>
    Private Const InfoLabel As String = "ProspectDlg"
    Private _logActivity As Boolean = False
    Public Property logActivity() As Boolean
        Get
            Return _logActivity
        End Get
        Set(value As Boolean)
            _logActivity = value
        End Set
    End Property

    Public Sub New(Optional ByRef theMainDB As AddressBookManager = Nothing, Optional activateLog As Boolean = False, Optional forceLabels As Boolean = False)
        Try
            ' Cet appel est requis par le concepteur.
            InitializeComponent()
            ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
            logActivity = activateLog
            ' Forced so that the creation of the dialog is always logged, even when activity
            ' logging is off.
            logIt("New Dialog object with activity to: " & CStr(activateLog), True)
            If forceLabels Then
                logIt("Force loading Labels from Form: " & Me.Name)
                ' With forceLabels, the labels are first loaded from this form. ReadLabelWindow
                ' below runs either way, and a failure of either call is only logged.
                If Not LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) Then logIt("Unable to force current Form's labels loading: " & Me.Name)
            End If
            If Not LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) Then
                logIt("Unable to read labels' List dialog")
            End If
        Catch ex As Exception
            ' The constructor never throws: any failure, including one in InitializeComponent, is
            ' only recorded in the error list, and the caller still gets the dialog object.
            ErrorListMgnt.AddError("ProspectDlg- unable to create new dialog." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub logIt(theInformation As String, Optional forceIt As Boolean = False)
        Try
            ' Writes only when activity logging is on or the caller forces it.
            If logActivity Or forceIt Then LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
        Catch ex As Exception
            ' A logging failure goes to the error list rather than back through logIt, so it
            ' cannot loop.
            ErrorListMgnt.AddError("ProspectDlg- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Setting DialogResult on a modal form closes it and returns this value to ShowDialog.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- Ok button operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- Cancel button operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ProspectingDialog_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' The error button is enabled only while the error list reports entries. It is left
            ' unchanged when no error list exists.
            If ErrorListMgnt.theErrorList IsNot Nothing Then StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- focusing dialog window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' In Finally so that NotBusy runs even when reading the error list fails.
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    Private Sub ProspectionDialog_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) Then logIt("Unable to reload Windows' Labels: " & Me.Name)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- checking language display operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    Private Sub ProspectionDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ToolProspectCompany_Click(sender As Object, e As EventArgs) Handles ToolProspectCompany.Click

    End Sub

    Private Sub ToolProspectCompanyNew_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolProspectCompanyNew.DropDownItemClicked

    End Sub

    Private Sub ToolProspectContact_Click(sender As Object, e As EventArgs) Handles ToolProspectContact.Click

    End Sub

    Private Sub ToolProspectContactNew_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolProspectContactNew.DropDownItemClicked

    End Sub

    Private Sub ToolProspectExport_Click(sender As Object, e As EventArgs) Handles ToolProspectExport.Click

    End Sub

    Private Sub ToolProspectMail_Click(sender As Object, e As EventArgs) Handles ToolProspectMail.Click

    End Sub

    Private Sub CheckRecall_CheckedChanged(sender As Object, e As EventArgs) Handles CheckRecall.CheckedChanged
        Try
            ' DateRecall starts disabled in the designer, so the recall date can be edited only
            ' while CheckRecall is ticked.
            DateRecall.Enabled = CheckRecall.Checked
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- recall check operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonCategory_Click(sender As Object, e As EventArgs) Handles ButtonCategory.Click

    End Sub

    Private Sub ButtonStatus_Click(sender As Object, e As EventArgs) Handles ButtonStatus.Click

    End Sub

    Private Sub ButtonAssociated_Click(sender As Object, e As EventArgs) Handles ButtonAssociated.Click

    End Sub

#Region "Information bar management"

    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click
        Try
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ErrorListMgnt.theErrorList.Display()
                ' Re-read after Display so the button matches the state of the list once it has
                ' been shown.
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- displaying status Error operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

End Class
