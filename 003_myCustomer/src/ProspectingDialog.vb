' Lets the user pick the contact or company being prospected, name the campaign, set its category
' and status, and choose the contact in charge, all drawn from the AddressBookManager passed to
' the constructor. The prospected record lives in the SetProspect list's Tag as
' "id]|[changed]|[type". SetProspected writes that Tag, and the export and mail tools read it
' back. EnableToolProspect enables those tools whenever the Tag is set. Category and status
' choices are written back to the address book, so later dialogs offer them too. Every handler
' routes failures to ErrorListMgnt instead of throwing.
Imports LibraryGlobal
Public Class ProspectingDialog
    Private Const InfoLabel As String = "ProspectDlg"
    ''' <summary>
    ''' When False, logIt writes only the messages it is asked to force.
    ''' </summary>
    Private _logActivity As Boolean = False
    Public Property logActivity() As Boolean
        Get
            Return _logActivity
        End Get
        Set(value As Boolean)
            _logActivity = value
        End Set
    End Property

    ''' <summary>
    ''' Address book whose contacts and companies are prospected.
    ''' </summary>
    Private myAddressBook As AddressBookManager = Nothing

    ''' <summary>
    ''' theMainDB may be Nothing: every feature that needs the address book then stays disabled or
    ''' returns early. forceLabels reloads the form's labels through GetObjectForm before they are
    ''' read.
    ''' </summary>
    Public Sub New(Optional ByRef theMainDB As AddressBookManager = Nothing, Optional activateLog As Boolean = False, Optional forceLabels As Boolean = False)
        Try
            ' Cet appel est requis par le concepteur.
            InitializeComponent()
            ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
            logActivity = activateLog
            myAddressBook = theMainDB
            ' Forced, so dialog creation is logged whatever activateLog says.
            logIt("New Dialog object with activity to: " & CStr(activateLog), True)
            If forceLabels Then
                logIt("Force loading Labels from Form: " & Me.Name)
                If Not LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) Then logIt("Unable to force current Form's labels loading: " & Me.Name)
            End If
            If Not LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) Then
                logIt("Unable to read labels' List dialog")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- unable to create new dialog." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes theInformation under the "ProspectDlg" label when logging is on for this dialog or
    ''' forceIt is True. A failed write goes to the error list, so the caller never sees it.
    ''' </summary>
    Private Sub logIt(theInformation As String, Optional forceIt As Boolean = False)
        Try
            If logActivity Or forceIt Then LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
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

    ''' <summary>
    ''' Each time the window gets focus, the error button is enabled only while the shared error
    ''' list reports a state. The Finally releases the busy state even when that check fails.
    ''' </summary>
    Private Sub ProspectingDialog_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            If ErrorListMgnt.theErrorList IsNot Nothing Then StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- focusing dialog window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    Private Sub ProspectionDialog_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            ' A language key press can reload the window's labels; a False result is only logged.
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) Then logIt("Unable to reload Windows' Labels: " & Me.Name)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- checking language display operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    Private Sub ProspectionDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Restores the saved window size before the grid colours are applied from the address
            ' book's theme colours.
            PreferencesMgnt.LoadFormSizePrefs(Me)
            GridViewMgnt.SetGridViewStyle(DataGridCustomPro, AddressBookGeneric.GetTableColor1, AddressBookGeneric.GetTableColor2, AddressBookGeneric.GetBackgroundColor, AddressBookGeneric.GetTableTextColor)
            ' The statuses kept by the address book are offered with the record's own (the category
            ' combo holds the record's categories only: the book's are offered by its button).
            If myAddressBook IsNot Nothing Then
                ' GetCategories returns one ";"-separated string. Empty pieces and statuses
                ' already in the combo are skipped, so "Open;;Won" adds two items at most.
                For Each anItem As String In Split(myAddressBook.GetCategories("ProspectStatus"), ";")
                    If Len(anItem) > 0 AndAlso Not ListProspectStatus.Items.Contains(anItem) Then ListProspectStatus.Items.Add(anItem)
                Next
            End If
            ' Each tool needs both the address book and its own record list, so a book without
            ' companies still allows contacts.
            ToolProspectCompany.Enabled = myAddressBook IsNot Nothing AndAlso myAddressBook.theCompanies IsNot Nothing
            ToolProspectContact.Enabled = myAddressBook IsNot Nothing AndAlso myAddressBook.theContacts IsNot Nothing
            ' The account manager is chosen among contacts, so its button follows the contact
            ' tool.
            ButtonAssociated.Enabled = ToolProspectContact.Enabled
            ' No record is prospected yet unless SetProspected ran earlier, so export and mail
            ' normally start disabled.
            EnableToolProspect()
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- loading Form operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolProspectCompany_Click(sender As Object, e As EventArgs) Handles ToolProspectCompany.Click
        Try
            Dim theId As String = SelectRecord(CompanyMgnt.XmlCompany)
            ' The id gets an empty middle field and the company type, for example "42]|[]|[" &
            ' XmlCompany, which is the three-part form SetProspected expects.
            If Len(theId) > 0 Then SetProspected(theId & "]|[]|[" & CompanyMgnt.XmlCompany)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- selecting Company operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolProspectCompanyNew_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolProspectCompany.DropDownItemClicked
        Try
            ' The drop-down raises this for any of its items; only the "New" entry acts, and only
            ' while the tool is enabled.
            If e.ClickedItem IsNot ToolProspectCompanyNew OrElse Not ToolProspectCompany.Enabled Then Exit Sub
            ' Opens the company form to create a record; an empty result means nothing was
            ' created, and the current prospect is kept.
            Dim theId As String = myAddressBook.theCompanies.Display(0, VbGUImgnt.displayDialogType.displayNew, myAddressBook, True, Nothing, myAddressBook.AcceptToAddDirectory)
            If Len(theId) > 0 Then SetProspected(theId & "]|[]|[" & CompanyMgnt.XmlCompany)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- adding new Company operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolProspectContact_Click(sender As Object, e As EventArgs) Handles ToolProspectContact.Click
        Try
            Dim theId As String = SelectRecord(ClassPersonMgnt.XmlContact)
            If Len(theId) > 0 Then SetProspected(theId & "]|[]|[" & ClassPersonMgnt.XmlContact)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- selecting Contact operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolProspectContactNew_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolProspectContact.DropDownItemClicked
        Try
            ' Same as the company case: only the "New" entry of an enabled tool opens the contact
            ' form.
            If e.ClickedItem IsNot ToolProspectContactNew OrElse Not ToolProspectContact.Enabled Then Exit Sub
            Dim theId As String = myAddressBook.theContacts.Display(0, VbGUImgnt.displayDialogType.displayNew, myAddressBook, True, Nothing, myAddressBook.AcceptToAddDirectory)
            If Len(theId) > 0 Then SetProspected(theId & "]|[]|[" & ClassPersonMgnt.XmlContact)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- adding new Contact operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the prospected contact or company to a vCard file.
    ''' </summary>
    Private Sub ToolProspectExport_Click(sender As Object, e As EventArgs) Handles ToolProspectExport.Click
        Try
            ' Fewer than three parts means no prospect is set. The id is passed on without a
            ' numeric check.
            Dim theValues As String() = Split(CStr(SetProspect.Tag), "]|[")
            If theValues.Length < 3 Then Exit Sub
            Dim idList As New Collection
            idList.Add(theValues(0))
            ' The file name is proposed from the campaign text; an empty return means the save
            ' dialog was cancelled.
            Dim theFile As String = DialogMgnt.DialogFileSave(LanguageMgnt.GetMessage(67, Nothing), ".vcf", TextProspectCampaign.Text & ".vcf", Nothing, Nothing, True)
            If Len(theFile) <= 0 Then Exit Sub
            ' Any type other than the contact type is exported through the company list.
            If theValues(2) = ClassPersonMgnt.XmlContact Then
                myAddressBook.theContacts.SaveVCardNodes(idList, theFile, False)
            Else
                myAddressBook.theCompanies.SaveVCardNodes(idList, theFile, False)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- exporting prospected vCard operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes an e-mail to the prospected contact or company, about the campaign.
    ''' </summary>
    Private Sub ToolProspectMail_Click(sender As Object, e As EventArgs) Handles ToolProspectMail.Click
        Try
            Dim theValues As String() = Split(CStr(SetProspect.Tag), "]|[")
            ' A non-numeric id would make CLng fail, so it stops here instead.
            If theValues.Length < 3 OrElse Not IsNumeric(theValues(0)) Then Exit Sub
            Dim theEmail As String = Nothing
            If theValues(2) = ClassPersonMgnt.XmlContact Then
                Dim theContact As ClassContactView = myAddressBook.theContacts.GetContact(CLng(theValues(0)))
                ' If the record is missing, theEmail stays Nothing and the mail window still
                ' opens, just without a recipient.
                If theContact IsNot Nothing Then theEmail = theContact.GetDefaultEmail
            Else
                Dim theCompany As ClassCompanyView = myAddressBook.theCompanies.GetCompany(CLng(theValues(0)))
                If theCompany IsNot Nothing Then theEmail = theCompany.Email
            End If
            ' The campaign text is passed as the first argument of the mail window.
            EmailMgnt.DisplaySendMail(TextProspectCampaign.Text, Nothing, Nothing, Nothing, theEmail)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- writing e-mail operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub CheckRecall_CheckedChanged(sender As Object, e As EventArgs) Handles CheckRecall.CheckedChanged
        Try
            ' The recall date can be edited only while a recall is asked for.
            DateRecall.Enabled = CheckRecall.Checked
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- recall check operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub TextProspectCampaign_TextChanged(sender As Object, e As EventArgs) Handles TextProspectCampaign.TextChanged
        Try
            ' OK (disabled in the designer) is available only while the campaign is named.
            OK_Button.Enabled = Len(TextProspectCampaign.Text) > 0
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- campaign change operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ButtonCategory_Click(sender As Object, e As EventArgs) Handles ButtonCategory.Click
        ' Categories are kept in the address book under the XmlProspect root, while statuses use
        ' the "ProspectStatus" root.
        EditList(ListProspectCategory, ClassProspectingMgnt.XmlProspect)
    End Sub

    Private Sub ButtonStatus_Click(sender As Object, e As EventArgs) Handles ButtonStatus.Click
        EditList(ListProspectStatus, "ProspectStatus")
    End Sub

    ''' <summary>
    ''' Chooses the contact in charge of the prospect.
    ''' </summary>
    Private Sub ButtonAssociated_Click(sender As Object, e As EventArgs) Handles ButtonAssociated.Click
        Try
            Dim theId As String = SelectRecord(ClassPersonMgnt.XmlContact)
            If IsNumeric(theId) Then SetAccountManager(CLng(theId))
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- selecting account manager operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose the entries of a combo (categories, statuses) among its own and those
    ''' the address book keeps under theRoot, or add new ones; the choice fills the combo and joins
    ''' the address book's list.
    ''' </summary>
    Private Sub EditList(ByVal theCombo As ComboBox, ByVal theRoot As String)
        Try
            BusyMgnt.Busy()
            Dim theList As New Collection
            For Each anItem As String In theCombo.Items
                ' Each entry is stored as "value]#[True" (already chosen), keyed by the bare
                ' value, so Contains on the value finds duplicates.
                If Len(anItem) > 0 AndAlso Not theList.Contains(anItem) Then theList.Add(anItem & "]#[" & True, anItem)
            Next
            ' Typed text not yet in the list counts as chosen too.
            If Len(theCombo.Text) > 0 AndAlso Not theList.Contains(theCombo.Text) Then theList.Add(theCombo.Text & "]#[" & True, theCombo.Text)
            If myAddressBook IsNot Nothing Then
                For Each anItem As String In Split(myAddressBook.GetCategories(theRoot), ";")
                    ' Address book values not yet chosen come in unchecked. For example, combo
                    ' {A}, text B and book "A;C" give A]#[True, B]#[True and C]#[False.
                    If Len(anItem) > 0 AndAlso Not theList.Contains(anItem) Then theList.Add(anItem & "]#[" & False, anItem)
                Next
            End If
            ' -1 means the dialog was cancelled and the combo stays untouched. The last argument
            ' allows new entries only when there is no address book or the book accepts additions.
            If DialogMgnt.DialogCheckList(theList,,,,, True, myAddressBook Is Nothing OrElse myAddressBook.AcceptToAddDirectory) = -1 Then Exit Sub
            theCombo.Items.Clear()
            ' The combo is rebuilt from the dialog's result, and its Text ends up on the last
            ' entry.
            For index As Integer = 1 To theList.Count
                theCombo.Items.Add(theList(index).ToString)
                theCombo.Text = theList(index).ToString
            Next
            ' The combo's entries are written back under theRoot. An empty result is not written,
            ' so it cannot wipe the book's list.
            If myAddressBook IsNot Nothing AndAlso theCombo.Items.Count > 0 Then myAddressBook.SetCategories(theRoot, theCombo.Items.Cast(Of String).ToList)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- choosing list values operation failed: " & theRoot & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Id of a contact or company (theType) chosen in the address book's table, or Nothing.
    ''' </summary>
    Private Function SelectRecord(ByVal theType As String) As String
        ' Returns Nothing on every early exit; the Finally still clears the busy state.
        SelectRecord = Nothing
        Try
            BusyMgnt.Busy()
            If myAddressBook Is Nothing Then Exit Function
            Dim theData As New DataSet
            ' Contacts and companies fill different tables of the DataSet, so the table name must
            ' match the list that fills it.
            Dim theTable As String = If(theType = ClassPersonMgnt.XmlContact, "Contacts", CompanyMgnt.XmlCompanies)
            If theType = ClassPersonMgnt.XmlContact Then
                If myAddressBook.theContacts Is Nothing OrElse Not myAddressBook.theContacts.GetTable(theData) Then Exit Function
            ElseIf myAddressBook.theCompanies Is Nothing OrElse Not myAddressBook.theCompanies.GetTable(theData) Then
                Exit Function
            End If
            ' The grid dialog returns the chosen row's cells joined by "]|["; an empty first cell
            ' means no row was chosen.
            Dim theRow As String() = Split(GridViewMgnt.DialogDGV(theData.Tables(theTable), , , , , "Personal"), "]|[")
            ' The id is taken by the position of the "id" column. With columns (name, id) and a
            ' return of "Doe]|[17", the result is "17".
            If Len(theRow(0)) > 0 Then SelectRecord = theRow(theData.Tables(theTable).Columns("id").Ordinal)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- selecting record operation failed: " & theType & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Function

    ''' <summary>
    ''' Shows the prospected contact or company, from its tag id]|[changed]|[Contact or Company, with
    ''' its default address. The tag is kept even when the record cannot be shown.
    ''' </summary>
    Public Sub SetProspected(ByVal theTag As String)
        Try
            ' Clearing first means a bad tag leaves an empty list and a Nothing Tag, so the
            ' Finally disables export and mail.
            SetProspect.Items.Clear()
            SetProspect.Tag = Nothing
            Dim theValues As String() = Split(theTag, "]|[")
            If theValues.Length < 3 OrElse Not IsNumeric(theValues(0)) Then Exit Sub
            ' The tag is stored before the address book check. It survives when the record cannot
            ' be shown, and the tools stay enabled.
            SetProspect.Tag = theTag
            If myAddressBook Is Nothing Then Exit Sub
            Dim theId As Long = CLng(theValues(0))
            ' The record is pushed with its default address. A type matching neither contact nor
            ' company keeps the tag but shows nothing.
            If theValues(2) = ClassPersonMgnt.XmlContact And myAddressBook.theContacts IsNot Nothing Then
                myAddressBook.theContacts.PushToListView(SetProspect, theId, myAddressBook.theContacts.GetDefaultAddress(theId), True, True)
            ElseIf theValues(2) = CompanyMgnt.XmlCompany And myAddressBook.theCompanies IsNot Nothing Then
                myAddressBook.theCompanies.PushToListView(SetProspect, theId, myAddressBook.theCompanies.GetDefaultAddress(theId), True, True)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- showing prospected record operation failed: " & theTag & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Runs after every outcome, including errors, so the tool state always follows the
            ' Tag.
            EnableToolProspect()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the contact in charge of the prospect: its name, and its id in the Tag.
    ''' </summary>
    Public Sub SetAccountManager(ByVal idContact As Long)
        Try
            ' A zero or negative id clears both name and Tag; a positive id keeps its Tag even if
            ' the contact cannot be found.
            TextAssociation.Text = Nothing
            TextAssociation.Tag = If(idContact > 0, idContact.ToString, Nothing)
            If idContact <= 0 OrElse myAddressBook Is Nothing OrElse myAddressBook.theContacts Is Nothing Then Exit Sub
            Dim theContact As ClassContactView = myAddressBook.theContacts.GetContact(idContact)
            ' Trim drops the extra space when the first or last name is empty.
            If theContact IsNot Nothing Then TextAssociation.Text = Trim(theContact.Contact.firstName & " " & theContact.Contact.lastName)
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- showing account manager operation failed: " & idContact & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub EnableToolProspect()
        ' Any non-Nothing Tag enables both tools; a valid form is checked only when a tool is
        ' used.
        ToolProspectExport.Enabled = SetProspect.Tag IsNot Nothing
        ToolProspectMail.Enabled = ToolProspectExport.Enabled
    End Sub

#Region "Information bar management"

    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click
        Try
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ErrorListMgnt.theErrorList.Display()
                ' Displaying the list may change its state, so the button is re-evaluated
                ' afterwards.
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ProspectDlg- displaying status Error operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

End Class
