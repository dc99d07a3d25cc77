' Shows a Windows Forms dialog for importing Outlook contacts, where the user either takes all
' contacts or picks some from a list that is filled from Outlook. The constructor sets the trace
' flag, registers default French and English messages for this form, and then reads the window
' labels. The Shown handler reads multiSelection, so it must be set before the dialog is
' displayed. In single mode the list loses its checkboxes and the "all" option is disabled. The
' radio buttons, group checkbox and list events work together to refill the list, enable OK and
' update the count label. Every handler records exceptions in ErrorListMgnt instead of rethrowing
' them, and several reset the busy cursor in Finally.
Imports LanguageMgnt = LibraryGlobal.LanguageMgnt
Imports PreferencesMgnt = LibraryGlobal.PreferencesMgnt
Imports ErrorListMgnt = LibraryGlobal.ErrorListMgnt
Imports LogEventManagement = LibraryGlobal.LogEventManagement
Imports System.Windows.Forms
Imports BusyMgnt = LibraryGlobal.BusyMgnt
Imports ListViewMgnt = LibraryGlobal.ListViewMgnt

Public Class AddressBookOutlookImport

    ' Information for LogEventManagement
    Const InfoLabel As String = "OutlookImportDlg"

#Region "Attributes"
    ' Enable/disable trace...
    Private _logActivity As Boolean = False

    ' Choose to activate a multiple selection or not
    Private _multiSelection As Boolean = True

#End Region

#Region "Properties"

    Private Property logActivity As Boolean
        Get
            Return _logActivity
        End Get
        Set(ByVal value As Boolean)
            _logActivity = value
        End Set
    End Property

    ''' <summary>
    ''' Changing this after the Shown event does not rebuild the list layout, but
    ''' SelectedIndexChanged still reads the new value.
    ''' </summary>
    Public Property multiSelection As Boolean
        Get
            Return _multiSelection
        End Get
        Set(ByVal value As Boolean)
            _multiSelection = value
        End Set
    End Property

#End Region

#Region "Creation"

    ''' <summary>
    ''' The order of steps matters here. Controls must exist before labels are loaded. logActivity
    ''' must be set before the first logIt so the forced-load messages are traced. SetLabelsGUI must
    ''' register its default messages before ReadLabelWindow reads them. A failure is only recorded,
    ''' so the form is still built with whatever labels loaded.
    ''' </summary>
    Sub New(Optional ByVal traceActivity As Boolean = False, Optional ByVal forceLabels As Boolean = False)

        Try
            ' This call is required by the designer.
            InitializeComponent()

            ' Activate the trace
            logActivity = traceActivity

            ' Load forcing labels
            If forceLabels = True Then
                logIt("Force loading Labels from Form: " & Me.Name)
                ' Only runs when the caller asks to force labels; a False result is traced, not
                ' raised.
                If LanguageMgnt.GetObjectForm(Me, components, Nothing, True, False) = False Then logIt("Unable to force current Form's labels loading: " & Me.Name)
            End If

            ' Set default labels
            SetLabelsGUI(Me.Name, forceLabels)

            ' Set GUI language labels
            If LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True, False) = False Then logIt("Unable to read labels' List dialog")

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- allocating window dialog operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores two messages for each locale, keyed by form name: 1 is the caption and 2 is the
    ''' single-selection label. The Shown handler later fetches them by those same numbers.
    ''' updateMsg is passed straight through to every SetFormMessage call.
    ''' </summary>
    Private Sub SetLabelsGUI(ByVal theFormName As String, Optional ByVal updateMsg As Boolean = False)
        Dim locale As String = Nothing

        Try
            logIt("Begin of setting default labels of Outlook Import GUI: " & theFormName)

            ' Without a current language nothing can be stored; Exit Sub still runs the Finally
            ' trace.
            If LanguageMgnt.currentLanguage Is Nothing Then
                ErrorListMgnt.AddError("OutlookImportDlg- unable to set default labels of Outlook Import GUI." & "|" & theFormName, False, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If

            ' The locale name is the key under which the next two messages are stored.
            locale = "France"

            ' Form's caption
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 1, "Importer un Contact à partir de Microsoft Office Outlook", _
                                    locale, True, updateMsg)

            ' Single selection label
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 2, "Sélectionnez un seul Contact", _
                                    locale, True, updateMsg)

            locale = "English"
            ' Form's caption
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 1, "Import a Contact from Microsoft Office Outlook", _
                                    locale, True, updateMsg)

            ' Single selection label
            LanguageMgnt.currentLanguage.SetFormMessage(theFormName, 2, "Select only one Contact", _
                                    locale, True, updateMsg)

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- init form labels." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            logIt("End of setting default labels of Outlook Import GUI")
        End Try
    End Sub

    ''' <summary>
    ''' Logging problems become error-list entries rather than exceptions, so callers never have to
    ''' guard their logIt calls.
    ''' </summary>
    Private Sub logIt(ByVal theInformation As String)
        Try
            If logActivity = True Then LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


#End Region

#Region "Activation"

    ''' <summary>
    ''' The Try block is empty; only the Finally matters. It clears the busy cursor every time the
    ''' form is activated.
    ''' </summary>
    Private Sub AddressBookOutlookImport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try

        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

#End Region

#Region "Closing"

    ''' <summary>
    ''' Runs for every way of closing the form, so the size preference is saved whether OK, Cancel
    ''' or the close box was used.
    ''' </summary>
    Private Sub DialogOutlookContactImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Update the window's size
            PreferencesMgnt.SaveFormSizePrefs(Me)

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- closing window operation failed: |" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Keyboard"

    ''' <summary>
    ''' Every key release is passed to LanguageMgnt, which decides whether it is the language-switch
    ''' key and reloads labels if so. The busy cursor is cleared either way.
    ''' </summary>
    Private Sub DialogOutlookContactImport_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Check if a new language must be reloaded
            If LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) = False Then logIt("Unable to reload Windows' Labels: " & Me.Name)

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- opening language window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

#End Region

#Region "Load & Display"

    Private Sub DialogOutlookContactImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' In single mode the title gets message 1 and the select option gets message 2. Unchecking
    ''' "all" and then checking "select" can fire their CheckedChanged handlers, which reload the
    ''' contact list.
    ''' </summary>
    Private Sub AddressBookOutlookImport_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            ' Only allow one contact selection
            If multiSelection = False Then
                LabelTitle.Text = LanguageMgnt.GetFormMessage(Me.Name, 1, Nothing, False)

                ' Without checkboxes, ItemChecked no longer drives OK; SelectedIndexChanged takes
                ' over because multiSelection is False.
                ListOutlookContact.CheckBoxes = False
                ListOutlookContact.MultiSelect = False
                RadioButtonAll.Checked = False
                RadioButtonAll.Enabled = False

                RadioButtonSelect.Text = LanguageMgnt.GetFormMessage(Me.Name, 2, Nothing, False)
                RadioButtonSelect.Checked = True
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- showing window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Button"

    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Try
            ' No link set then exit
            If ButtonHelp.Tag Is Nothing Then ButtonHelp.Enabled = False : Exit Sub

            ' Display the link in your Web browser
            LibraryGlobal.AppMgnt.OpenWithDefaultHandler(ButtonHelp.Tag.ToString())

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- accessing to help window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the busy cursor while the Office version object gathers its information. Finally drops
    ''' the reference and restores the cursor, even after an early Exit Sub.
    ''' </summary>
    Private Sub ButtonInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInfo.Click
        Dim MyOfficeAppIdentity As OutlookLib.ClassOfficeVersion = Nothing

        Try
            ' Change the mouse's cursor
            BusyMgnt.Busy(Nothing, False, False)

            ' Allocate Outlook object
            MyOfficeAppIdentity = New OutlookLib.ClassOfficeVersion(logActivity)
            If MyOfficeAppIdentity Is Nothing Then
                ErrorListMgnt.AddError("OutlookImportDlg- unable to allocate MS Office object to collect information.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If

            ' Display the MS Office informations
            If MyOfficeAppIdentity.Display() = False Then
                ' A False result from Display is reported through message 86 of the language
                ' library.
                ErrorListMgnt.AddError("OutlookImportDlg- " & LanguageMgnt.GetMessage(86, Nothing), True, False, True, True, LogEventManagement.TypeOfLog.Error)
                Exit Sub
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- displaying MS Office window info operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            MyOfficeAppIdentity = Nothing

            ' Restaure the mouse's cursor
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

    End Sub

    ''' <summary>
    ''' Fires both when this option becomes checked and when it becomes unchecked. Importing all
    ''' needs no selection, so the list is emptied and disabled and OK is enabled at once.
    ''' </summary>
    Private Sub RadioButtonAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAll.CheckedChanged
        Try
            ' Init
            ListOutlookContact.Items.Clear()
            ListOutlookContact.Enabled = False
            OK_Button.Enabled = True

            ' The group option only affects how the list is filled, so it is usable only in select
            ' mode.
            CheckDisplayGroup.Enabled = RadioButtonSelect.Checked

            LabelCount.Visible = False

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- selecting all contact to import operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly by the group checkbox handler to reload the list. The count label is
    ''' computed before the contacts are loaded. Later check or selection changes refresh it.
    ''' </summary>
    Private Sub RadioButtonSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSelect.CheckedChanged
        Try
            BusyMgnt.Busy("MS Office Outlook...", False, False)

            ' Init
            ListOutlookContact.Enabled = True
            ' OK stays disabled until an item is checked (multi mode) or selected (single mode).
            OK_Button.Enabled = False

            CheckDisplayGroup.Enabled = RadioButtonSelect.Checked

            LabelCount.Visible = True
            LabelCount.Text = ListOutlookContact.CheckedItems.Count().ToString & " / " & ListOutlookContact.Items.Count()

            ' Load the Outlook contacts
            If OutlookLib.SetListViewFromOutlookContactList(ListOutlookContact, CheckDisplayGroup.Checked) = False Then logIt("Error on Oulook contact loading.")

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- displaying outlook contact operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

#End Region

#Region "Check Box"

    Private Sub CheckDisplayGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDisplayGroup.CheckedChanged

    End Sub

    Private Sub CheckDisplayGroup_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDisplayGroup.CheckStateChanged
        Try
            ' Pumps pending messages so the checkbox can repaint before the possibly slow Outlook
            ' reload starts.
            System.Windows.Forms.Application.DoEvents()

            ' Reload list
            RadioButtonSelect_CheckedChanged(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- selecting group option operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "ListView"

    Private Sub ListOutlookContact_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListOutlookContact.ColumnClick
        Try
            ' Specify the sorting of the ListView according to the clicked column
            ListOutlookContact.ListViewItemSorter = New AboutSoftwareDialog.ListViewItemComparer(e.Column + 1)

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- clicking list column operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' OK is enabled exactly when at least one item is checked. For example, with 3 of 40 contacts
    ''' checked, OK is enabled and the label reads "3 / 40".
    ''' </summary>
    Private Sub ListOutlookContact_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListOutlookContact.ItemChecked
        Try
            If ListOutlookContact.CheckedItems.Count > 0 Then
                OK_Button.Enabled = True
            Else
                OK_Button.Enabled = False
            End If

            ' Display count
            LabelCount.Text = ListOutlookContact.CheckedItems.Count().ToString & " / " & ListOutlookContact.Items.Count()

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- chosing Outlook Contact item operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    ''' <summary>
    ''' In multi mode, checkboxes and ItemChecked govern OK, so selection changes are ignored there.
    ''' </summary>
    Private Sub ListOutlookContact_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListOutlookContact.SelectedIndexChanged
        Try
            If multiSelection = True Then
                ' Only handled in single selection mode
                Exit Sub
            End If

            ' With MultiSelect off, the count is 0 or 1. Selecting one of 40 contacts enables OK
            ' and shows "1 / 40".
            If ListOutlookContact.SelectedItems.Count > 0 Then
                OK_Button.Enabled = True
            Else
                OK_Button.Enabled = False
            End If

            LabelCount.Text = ListOutlookContact.SelectedItems.Count().ToString & " / " & ListOutlookContact.Items.Count()

        Catch ex As Exception
            ErrorListMgnt.AddError("OutlookImportDlg- selecting Outlook Contact item operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

#End Region

End Class
