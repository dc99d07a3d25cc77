' Drives a dialog where the user picks an address-book folder, inspects its backup files and
' chooses which backups to restore. Choosing a folder from the recent list or the folder browser
' sets FolderDbText. Its TextChanged handler opens the folder with an AddressBookManager, fills
' the info list and lists backup files found in the backup directory. Selecting a listed backup
' opens that file with the class matching its domain name, using the password taken from the
' folder analysis, and shows its ids, dates and counts. Checking items enables OK, which asks for
' confirmation and returns DialogResult.OK; the restore itself is not performed here. Exceptions
' in the handlers are caught and added to ErrorListMgnt rather than propagated.
Imports LibraryGlobal

''' <summary>
''' State flows one way: the folder analysis stores the opened manager and its password in fields,
''' and the later backup inspection reads that password to open backup files of the same book.
''' </summary>
Public Class AddressBookRestore

    ' ===============================================================================
    '   Class    : AddressBookRestore
    ' 
    '   Purpose  : Displays window to restore a saved address book base
    '               
    '
    '   Called by : Address Book main window
    '   Calls     : Object functions
    ' 
    '   Parameter: aa.lang.xml file
    ' 
    '  
    ' ===============================================================================
    Const InfoLabel As String = "DBrestoreDlg"
    '
    ' -- Add a log
    '
    Private Property logActivity As Boolean = False        ' True to follow this dialog activity
    '
    ' -- Main Directory
    '
    Private theMainDir As String = Nothing
    ''' <summary>
    ''' Name of the calling form. Its message table supplies the folder-browser title and the domain
    ''' labels 56, 43 and 57, while this form's own confirmation messages are looked up under
    ''' Me.Name.
    ''' </summary>
    Private theFormName As String = Nothing

    ''' <summary>
    ''' Manager opened on the folder currently shown in FolderDbText; a new one replaces it each
    ''' time the folder text is analyzed.
    ''' </summary>
    Private theAddressBook As AddressBookManager = Nothing
    ''' <summary>
    ''' Password read from that manager and reused to open backup files of the same book. It stays
    ''' Nothing until a folder has been opened successfully.
    ''' </summary>
    Private theAccess As String = Nothing

    ''' <summary>
    ''' Builds the dialog and its texts in a fixed order: designer controls, then optional forced
    ''' label extraction, then the local message table, then labels read from the language file. Any
    ''' exception is recorded, leaving a partly initialized form rather than failing the caller.
    ''' </summary>
    Public Sub New(ByVal DocumentsMainDir As String,
                   ByVal MainFormLabel As String,
                   Optional ByVal traceActivity As Boolean = False,
                   Optional ByVal forceLabels As Boolean = False)

        ' This call is required by the designer.
        Try

            InitializeComponent()                                                   '' Required by Designer
            '
            ' ----- Add any initialization after the InitializeComponent() call.
            '
            logActivity = traceActivity                                             ' Backup log activity status
            '
            ' Backup MainDir and Form Label
            '
            theMainDir = DocumentsMainDir
            theFormName = MainFormLabel
            '
            ' Force reading the form's labels
            '
            If forceLabels Then
                ' With forceLabels, the current control texts are pushed to the language manager
                ' before the messages are registered. The same flag is passed to SetLocalMessage
                ' as updateMsg, so existing messages are overwritten too.
                Call logIt("Force loading Labels from Form: " & Me.Name)
                If LanguageMgnt.GetObjectForm(Me, components, Nothing, True) = False Then
                    Call logIt("Unable to force current Form's labels loading: " & Me.Name)
                    '
                    ' May be continue ....
                    '
                End If
            End If

            ' Registers messages 1 to 6 under this form's name; ButtonOK_Click builds its
            ' confirmation text from messages 1 to 5.
            Call SetLocalMessage(forceLabels)

            '
            ' Next load labels from aa.lang file
            '
            If LanguageMgnt.ReadLabelWindow(Me, components, Nothing, True) = False Then
                Call logIt("Unable to read labels' List dialog")    ' log activity
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- allocating window dialog operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   Subroutine : logIt (string)
    '   Purpose    : Log information
    '   Calls      : LogEventManagement.WriteTheLog
    ' ----------------------------------------------------------------------------
    Private Sub logIt(ByVal theInformation As String)
        Try
            ' Writes only when tracing was requested in the constructor, tagged with InfoLabel as
            ' the source. A failure while logging is itself recorded in the error list instead of
            ' being raised.
            If logActivity Then                     ' Log toward event log
                Call LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information)
                '
                ' May be continue ....
                '
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- unable to log information: " & theInformation & "|" & ex.Message, False, False, True, True)
        End Try
    End Sub

    ' ----------------------------------------------------------------------------
    '   Function : SetLocalMessage (boolean)
    '   Purpose  : Set the local messages for the display window
    '   Calls    : LanguageMgnt.SetFormMessage
    ' ----------------------------------------------------------------------------
    Private Function SetLocalMessage(Optional ByVal updateMsg As Boolean = False) As Boolean

        ' Stays False unless all twelve registrations complete without an exception.
        Dim boolRetrun As Boolean = False
        Dim theLanguage As String = Nothing

        Try
            '
            ' French Local Messages
            '
            theLanguage = "France"
            ' Message numbers are shared between languages: the same number selects the same
            ' sentence in French or English. Only the first call of each language passes
            ' logActivity.
            Call SetFormMessage(Me.Name, 1, "Confirmez-vous l'opération irréversible suivante ?", theLanguage, True, updateMsg, logActivity)
            Call SetFormMessage(Me.Name, 2, "Restauration vers la Base : ", theLanguage, True, updateMsg)
            Call SetFormMessage(Me.Name, 3, "Liste des Domaines à restaurer : ", theLanguage, True, updateMsg)
            ' Messages 4 and 5 are suffixes appended after a domain name: 4 goes before the
            ' automatic backup number, 5 before a month name.
            Call SetFormMessage(Me.Name, 4, " = via la Sauvegarde Automatique #", theLanguage, True, updateMsg)
            Call SetFormMessage(Me.Name, 5, " = via la Sauvegarde Mensuelle du mois : ", theLanguage, True, updateMsg)
            Call SetFormMessage(Me.Name, 6, "La restauration complète est terminée avec succès.", theLanguage, True, updateMsg)
            '
            ' English Local Messages (default)
            '
            theLanguage = "English"
            Call SetFormMessage(Me.Name, 1, "Do you confirm the next irreversible operation?", theLanguage, True, updateMsg, logActivity)
            Call SetFormMessage(Me.Name, 2, "Restore to the Database: ", theLanguage, True, updateMsg)
            Call SetFormMessage(Me.Name, 3, "List of Domains to be restored: ", theLanguage, True, updateMsg)
            Call SetFormMessage(Me.Name, 4, " = via the Automatic Backup #", theLanguage, True, updateMsg)
            Call SetFormMessage(Me.Name, 5, " = via the Monthly Backup of the month: ", theLanguage, True, updateMsg)
            Call SetFormMessage(Me.Name, 6, "Full restoration is completed successfully.", theLanguage, True, updateMsg)
            '
            ' Update success 
            '
            boolRetrun = True

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- setting local message window operation failed.|" & ex.Message, False, False, True, True)
        End Try

        Return (boolRetrun)

    End Function

    ''' <summary>
    ''' Each time the dialog gets focus, the error button is enabled only when the shared error list
    ''' reports entries. The busy state is cleared in Finally whatever happens.
    ''' </summary>
    Private Sub AddressBookRestore_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            '
            ' -- Correct status button
            '
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- focusing program window operation failed.|" & ex.Message, False, False, True, True)
        Finally
            BusyMgnt.NotBusy(False)
        End Try

    End Sub

    Private Sub AddressBookRestore_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' Size is stored on every close, whatever the DialogResult.
            Call PreferencesMgnt.SaveFormSizePrefs(Me)           ' Save current size (in case of)

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- closing window operation failed: |" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   Subroutine : AddressBookRestore_KeyUp
    '   Purpose    : Detect key press
    ' ----------------------------------------------------------------------------
    Private Sub AddressBookRestore_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        Try
            '
            ' -- Check local language labels that may have been modified
            '
            If LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False) = False Then
                Call logIt("Unable to reload Windows' Labels: " & Me.Name)       ' Log activity
                '
                ' Update failed -- May be continue ....
                '
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- opening language window operation failed.|" & ex.Message, False, False, True, True)
        Finally
            BusyMgnt.NotBusy(False)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   Subroutine : AddressBookRestore_Load
    '   Purpose    : Load window and set user preferences
    ' ----------------------------------------------------------------------------
    Private Sub AddressBookRestore_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            '
            ' Filling history list
            ' 
            For iPos As Integer = 1 To 5
                Dim thePath As String = PreferencesMgnt.GetPreferences("File" & iPos, Nothing, "RecentFiles")

                If Len(thePath) <= 0 Then Exit For
                If IO.Directory.Exists(thePath) Then
                    ListDatabase.Items.Add(thePath)
                End If

            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- loading window operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   Subroutine : RadioButtonRestoreDBlist_CheckedChanged
    '   Purpose    : Change Directory Restore form list box
    ' ----------------------------------------------------------------------------
    Private Sub RadioButtonRestoreDBlist_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonRestoreDBlist.CheckedChanged

        Try
            ' Recent-list mode: the list drives the folder choice and the browse button is
            ' disabled.
            ListDatabase.Enabled = True
            ButtonFolderDB.Enabled = False

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- selecting database list option operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   Subroutine : ListDatabase_SelectedIndexChanged
    '   Purpose    : Detect change in the selected item of the list box
    ' ----------------------------------------------------------------------------
    Private Sub ListDatabase_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListDatabase.SelectedIndexChanged

        Try
            ' Copying the chosen path into FolderDbText raises its TextChanged handler, which
            ' performs the whole folder analysis.
            If ListDatabase.SelectedItem IsNot Nothing Then
                FolderDbText.Text = ListDatabase.SelectedItem.ToString
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- selecting database from list option operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   Subroutine : RadioButtonRestoreTheDB_CheckedChanged
    '   Purpose    : Change Directory Restore form list box
    ' ----------------------------------------------------------------------------
    Private Sub RadioButtonRestoreTheDB_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonRestoreTheDB.CheckedChanged

        Try
            ' Browse mode: the recent list is disabled and the folder button becomes the way to
            ' choose a folder.
            ListDatabase.Enabled = False
            ButtonFolderDB.Enabled = True

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- selecting the database option operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   Subroutine : FolderDbText_TextChanged
    '   Purpose    : Detect change on folder selected
    ' ----------------------------------------------------------------------------
    Private Sub FolderDbText_TextChanged(sender As Object, e As EventArgs) Handles FolderDbText.TextChanged

        ' Starts as the folder's Backup subfolder and may be replaced twice: first by the Backup
        ' element stored in the book, then by the BackupFolder preference.
        Dim theBackupPath As String
        Dim theBackupEntries() As String

        Try
            ' The busy state is set here and cleared in Finally, so every early Exit Sub below
            ' still clears it.
            Call BusyMgnt.Busy(StatusInfoLabel, FolderDbText.Text & "...")
            '
            ' Reset info
            '
            ListViewRestore.Enabled = False                                     ' Disable backup files display
            ' Each new folder text discards the previous backup list and keeps OK disabled until
            ' an item is checked again.
            ListViewRestore.Items.Clear()                                       ' -- Empty it 
            ButtonOK.Enabled = False                                            ' -- No backup checked
            ToolTipLanguage.SetToolTip(FolderDbText, FolderDbText.Text)         ' Insert tool tips
            '
            ' ---- Check if path is valid 
            '
            If Len(FolderDbText.Text) <= 0 Then
                Exit Sub                                                        ' -- No folder selected
            End If
            '
            ' ---- Set main address book directory
            '
            If FileSystemLib.CheckPath(FolderDbText.Text) <> FolderDbText.Text Then
                FolderDbText.Text = FileSystemLib.CheckPath(FolderDbText.Text)  ' Ensure path ends with Directory Separator
                Exit Sub                                                        ' -- The new text runs this analysis again
            End If
            ' Relies on the trailing separator ensured above: D:\Books\ gives D:\Books\Backup.
            theBackupPath = FolderDbText.Text & "Backup"                        ' Set backup directory
            '
            ' ---- Analyze selected directory
            '
            theAddressBook = Nothing
            ' A fresh manager is built for each analyzed folder, so values from a previously shown
            ' folder are not reused.
            theAddressBook = New AddressBookManager(Nothing, 0, False, logActivity, True)
            If theAddressBook IsNot Nothing Then

                ' If the directory cannot be opened, only a log entry is written. The info list
                ' keeps its previous values, because it is reset only after this point, and no
                ' backups are listed.
                If theAddressBook.SetDatabaseDirectory(FolderDbText.Text, Nothing, Nothing, Nothing, False, True, False, True) = False Then
                    Call logIt("Unable to open the database directory to restore it: " & FolderDbText.Text)
                    Exit Sub
                End If
                '
                ' Save password
                '
                theAccess = theAddressBook.PasswordValue

                ' Each row of ListViewInfoDB gets a second subitem if missing and is blanked, so
                ' SubItems(1) can be indexed below and nothing from a previous folder remains.
                For iPos As Integer = 0 To ListViewInfoDB.Items.Count - 1     ' -- Reset information subitem
                    If ListViewInfoDB.Items.Item(iPos).SubItems.Count < 2 Then
                        ListViewInfoDB.Items.Item(iPos).SubItems.Add(CStr(Nothing))
                    End If
                    ListViewInfoDB.Items.Item(iPos).SubItems(1).Text = Nothing

                Next

                ' The normalized path is concatenated directly with element names such as Title
                ' and Notes, and it is also passed whole as the node for attribute reads.
                Dim theDbPreference = XmlDataMgnt.CheckXmlPath("/Root/AddressBook")

                ' Rows 0 to 7 are indexed directly, so the designer list must provide at least
                ' eight rows. With fewer rows these assignments throw into the Catch.
                ListViewInfoDB.Items.Item(0).SubItems(1).Text = theAddressBook.GetElementValuePath(theDbPreference & "Title")
                ListViewInfoDB.Items.Item(1).SubItems(1).Text = theAddressBook.GetElementValuePath(theDbPreference & "Notes")
                ' Both licence labels are joined with " - " into one cell.
                ListViewInfoDB.Items.Item(2).SubItems(1).Text = theAddressBook.GetElementValuePath(theDbPreference & "LicenceLabel" & 1) & " - " & theAddressBook.GetElementValuePath(theDbPreference & "LicenceLabel" & 2)
                ListViewInfoDB.Items.Item(3).SubItems(1).Text = theAddressBook.GetElementValuePath(theDbPreference & "Backup")

                ' The stored Backup element is used only when it names an existing directory.
                ' Otherwise the row shows the default Backup subfolder path.
                If IO.Directory.Exists(ListViewInfoDB.Items.Item(3).SubItems(1).Text) Then ' Check if backup directory exist 
                    theBackupPath = ListViewInfoDB.Items.Item(3).SubItems(1).Text
                Else
                    ListViewInfoDB.Items.Item(3).SubItems(1).Text = theBackupPath
                End If

                ' The created, changed and accessed attributes of the AddressBook node are shown
                ' as stored text, without any date parsing.
                ListViewInfoDB.Items.Item(4).SubItems(1).Text = theAddressBook.GetAttributePath(theDbPreference,
                                                                                                   "created")
                ListViewInfoDB.Items.Item(5).SubItems(1).Text = theAddressBook.GetAttributePath(theDbPreference,
                                                                                                   "changed")
                ListViewInfoDB.Items.Item(6).SubItems(1).Text = theAddressBook.GetAttributePath(theDbPreference,
                                                                                                   "accessed")

                ' Counts default to 0 and are replaced from a domain manager's counters only when
                ' that manager was loaded.
                ListViewInfoDB.Items.Item(7).SubItems(1).Text = "0"                                 ' # Contact
                If theAddressBook.theContacts IsNot Nothing Then
                    ListViewInfoDB.Items.Item(7).SubItems(1).Text = theAddressBook.theContacts.theCounters("Contacts").ToString
                End If

                ' Rows 8 and 9 are added only on the first analysis, so later folder changes reuse
                ' them instead of appending duplicates. Both rows go to the third group,
                ' Groups(2).
                If ListViewInfoDB.Items.Count < 9 Then                       ' #Company
                    Dim theSubItem = ListViewInfoDB.Items.Add("#" & LanguageMgnt.GetClassTitle("CompanyDB"))
                    theSubItem.SubItems.Add("0")
                    theSubItem.Group = ListViewInfoDB.Groups(2)
                End If

                If theAddressBook.theCompanies IsNot Nothing Then
                    ListViewInfoDB.Items.Item(8).SubItems(1).Text = theAddressBook.theCompanies.theCounters("Companies").ToString
                End If

                If ListViewInfoDB.Items.Count < 10 Then             '  #Invoice
                    Dim theSubItem = ListViewInfoDB.Items.Add("#" & LanguageMgnt.GetClassTitle("InvoiceDB"))
                    theSubItem.SubItems.Add("0")
                    theSubItem.Group = ListViewInfoDB.Groups(2)
                End If

                If theAddressBook.theBills IsNot Nothing Then
                    ListViewInfoDB.Items.Item(9).SubItems(1).Text = theAddressBook.theBills.theCounters("Invoices").ToString
                End If

            End If
            '
            ' ---- Check if back directory exists
            '
            If Not IO.Directory.Exists(theBackupPath) Then                  ' Check if backup directory exists 

                ListViewInfoDB.Items.Item(3).SubItems(1).Text = PreferencesMgnt.GetPreferences("BackupFolder", "", "Backup")
                If Not IO.Directory.Exists(ListViewInfoDB.Items.Item(3).SubItems(1).Text) Then
                    DialogMgnt.DialogMessage("Unable to detect backup directory :" & vbCrLf & theBackupPath & vbCrLf &
                                             ListViewInfoDB.Items.Item(3).SubItems(1).Text) ' Alert the user - May be offer to browse for proper folder
                    Exit Sub
                End If
                theBackupPath = ListViewInfoDB.Items.Item(3).SubItems(1).Text

            End If
            '
            ' ---- Fill Backup file list
            '
            theBackupEntries = FileSystemLib.GetDirectoryFiles(theBackupPath, "*.*")        ' Get file list

            If theBackupEntries Is Nothing Then
                DialogMgnt.DialogMessage("Backup directory is empty:" & vbCrLf & theBackupPath)
                Exit Sub
            End If
            '
            ' List backup file
            '
            ListViewRestore.Enabled = True

            For Each theFileName As String In theBackupEntries
                ' Backup names are parsed as underscore-separated parts of the file name without
                ' its extension. Names with fewer than three parts are ignored.
                Dim theFileInfo As String() = Split(IO.Path.GetFileNameWithoutExtension(theFileName), "_")

                If theFileInfo.Length < 3 Then Continue For                             ' -- Not a backup file name

                ' Automatic backups have sav as the third part, in the form number_domain_sav, and
                ' the comparison ignores case. Example: 2_Contact_sav.xml gives an item Contact
                ' with number 2 in Groups(0).
                If theFileInfo(2).ToUpper = "sav".ToUpper Then                          ' -- Main backup file 

                    ' Files for which StrIn matches Logs in the domain part are not offered for
                    ' restore.
                    If Not StrIn(theFileInfo(1), "Logs") Then                     ' Not backing up current logging file
                        Dim theItem As ListViewItem = ListViewRestore.Items.Add(theFileInfo(1))

                        theItem.SubItems.Add(theFileInfo(0))
                        theItem.SubItems.Add(IO.File.GetLastWriteTime(theFileName).ToShortDateString)
                        theItem.Group = ListViewRestore.Groups(0)
                        ' Tag keeps the full file path. Both the selection details and
                        ' ButtonOK_Click read it, and both skip an item whose file no longer
                        ' exists.
                        theItem.Tag = theFileName
                    End If

                ElseIf theFileInfo(1).ToUpper = "bak".ToUpper Then                      '  -- Monthly backup files

                    ' Monthly backups have bak as the second part, with the domain first.
                    If Not StrIn(theFileInfo(0), "Logs") Then                             ' Not backing up current logging file
                        Dim theItem As ListViewItem = ListViewRestore.Items.Add(theFileInfo(0))

                        ' With four or more parts the fourth is kept, otherwise the third.
                        ' ButtonOK_Click turns this value into a month name through CInt. Example:
                        ' Contact_bak_03 yields 03 and is later shown with the name of month 3.
                        theItem.SubItems.Add(If(theFileInfo.Count > 3, theFileInfo(3), theFileInfo(2)))
                        theItem.SubItems.Add(IO.File.GetLastWriteTime(theFileName).ToShortDateString)
                        theItem.Group = ListViewRestore.Groups(1)
                        theItem.Tag = theFileName
                    End If

                End If
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- changing the database text operation failed.|" & ex.Message, False, False, True, True)

        Finally
            ' NotBusy runs on every exit path, including the early exits and the outer call that
            ' stops after re-entry.
            Call BusyMgnt.NotBusy(StatusInfoLabel)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   --Subroutine : ButtonFolderDB_Click (sender, e)
    '   Purpose : Select another database
    '   Calls   : LanguageMgnt.GetFormMessage
    '             DialogMgnt.DialogFolderSelect
    ' ----------------------------------------------------------------------------
    Private Sub ButtonFolderDB_Click(sender As Object, e As EventArgs) Handles ButtonFolderDB.Click
        Dim theFolder As String

        Try
            ' The browser title comes from the caller form's message 2, and browsing starts at
            ' theMainDir. An empty result leaves the current folder and its analysis untouched.
            theFolder = DialogMgnt.DialogFolderSelect(LanguageMgnt.GetFormMessage(theFormName, 2),
                                                            Environment.SpecialFolder.Desktop, theMainDir)
            If Len(theFolder) > 0 Then
                FolderDbText.Text = theFolder
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- opening the database directory operation failed.|" & ex.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub ListViewRestore_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListViewRestore.ItemChecked
        ' Records the last step reached, so a logged exception shows how far the handler got.
        Dim errLocation As Integer = 0

        Try
            ' OK is disabled at the start of each event and is re-enabled only by the branches
            ' below.
            ButtonOK.Enabled = False
            errLocation = 10
            If e Is Nothing Then Exit Sub
            errLocation = 20
            Dim theItem As ListViewItem = e.Item
            errLocation = 30
            If theItem Is Nothing Then Exit Sub

            ' Checking an item unchecks other checked items with the same domain text, so at most
            ' one backup per domain stays selected while different domains can be combined.
            ' Example: Contact #2 is checked, then Contact month 3 is checked: #2 is unchecked and
            ' a checked Company item stays.
            If theItem.Checked Then                                     ' Check only one item at a time
                errLocation = 40
                ButtonOK.Enabled = True
                For Each x As ListViewItem In ListViewRestore.Items
                    If x.Checked And x.Index <> theItem.Index Then
                        errLocation = 50
                        If x.Text = theItem.Text Then
                            ' This assignment raises ItemChecked again for x on its unchecked
                            ' path. That path rescans the list and leaves OK enabled, because
                            ' theItem is still checked.
                            x.Checked = False
                        End If
                    End If
                Next

            Else
                ' After an uncheck, OK is re-enabled only if some item in the list is still
                ' checked.
                errLocation = 60
                If ListViewRestore.Items IsNot Nothing Then
                    errLocation = 65
                    For Each theItem2 As ListViewItem In ListViewRestore.Items
                        errLocation = 70
                        If theItem2.Checked Then
                            errLocation = 75
                            ButtonOK.Enabled = True
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- checking the database file operation failed: ERR-#" & errLocation & "|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Shows details of the selected backup: file times for any listed file, plus id, dates and
    ''' record counts when the name matches AddressBook, Contact, Company or Invoice, each opened
    ''' with its own class. The event fires for deselection as well, so all results are cleared
    ''' first and filled only while an item is still selected.
    ''' </summary>
    Private Sub ListViewRestore_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListViewRestore.ItemSelectionChanged
        Dim theDateTime As String = Nothing
        Dim theFileName As String
        ' Local manager distinct from the field, so inspecting a backup never replaces the manager
        ' of the analyzed folder or its captured password.
        Dim theAddressBook As AddressBookManager

        Try
            Dim theDbPreference As String
            Dim theItem As ListViewItem

            theDateTime = Nothing
            ' The count list is emptied and each info row gets a blank second subitem before any
            ' early exit, so a failed lookup never shows data from the previous selection.
            ListViewCountDB.Items.Clear()                                               ' Backup file specifications
            For iPos As Integer = 0 To ListViewInfoDBrestore.Items.Count - 1     ' -- Reset information subitem
                If ListViewInfoDBrestore.Items.Item(iPos).SubItems.Count < 2 Then
                    ListViewInfoDBrestore.Items.Item(iPos).SubItems.Add(CStr(Nothing))
                End If
                ListViewInfoDBrestore.Items.Item(iPos).SubItems(1).Text = Nothing
            Next
            '
            ' ---- Load info for selected area
            '
            If ListViewRestore.SelectedItems().Count <= 0 Then Exit Sub         ' -- No item selected
            '
            ' Check object tag
            '
            If ListViewRestore.SelectedItems.Item(0).Tag Is Nothing Then
                ErrorListMgnt.AddError("DBrestoreDlg- no original backup from selection.|" & ListViewRestore.SelectedItems.Item(0).Text, False, False, True, True)
                Exit Sub
            End If
            '
            ' Get backup file specifications
            '
            ' -- Busy process
            Call BusyMgnt.Busy(StatusInfoLabel, ListViewRestore.SelectedItems.Item(0).Tag.ToString & "...")
            theFileName = ListViewRestore.SelectedItems.Item(0).Tag.ToString
            ' The file may have been removed since it was listed. In that case the error goes to
            ' the error list and the details stay blank.
            If Not IO.File.Exists(theFileName) Then                             ' Check if file exists 
                ErrorListMgnt.AddError("DBrestoreDlg- original backup file does not exist.|" & theFileName, False, False, True, True)
                Exit Sub
            End If
            ' ---- File properties
            ListViewInfoDBrestore.Items.Item(3).SubItems(1).Text = IO.File.GetCreationTime(theFileName).ToShortDateString & " " &
                                                       IO.File.GetCreationTime(theFileName).ToShortTimeString
            ListViewInfoDBrestore.Items.Item(4).SubItems(1).Text = IO.File.GetLastWriteTime(theFileName).ToShortDateString & " " &
                                                       IO.File.GetLastWriteTime(theFileName).ToShortTimeString
            ListViewInfoDBrestore.Items.Item(5).SubItems(1).Text = IO.File.GetLastAccessTime(theFileName).ToShortDateString & " " &
                                                       IO.File.GetLastAccessTime(theFileName).ToShortTimeString
            ' ---- Backup file information
            If StrIn(ListViewRestore.SelectedItems.Item(0).Text, "AddressBook") Then                    ' Portable object 
                '
                ' Get main address book backup information
                '
                theAddressBook = New AddressBookManager(Nothing, 0, False, logActivity, True)
                If theAddressBook Is Nothing Then
                    ErrorListMgnt.AddError("DBrestoreDlg- allocation addres book backup of database file operation failed.|" & ListViewRestore.SelectedItems.Item(0).Tag.ToString, False, False, True, True)
                    Exit Sub

                Else
                    '
                    ' Backing up the address book database.
                    ' Save password as standard one
                    '
                    If Len(theAddressBook.PasswordValue) <= 0 Then            ' Password must be set before opening database
                        ' The password captured from the analyzed folder is used when the new
                        ' manager has none. If no folder was opened yet, theAccess is still
                        ' Nothing.
                        theAddressBook.PasswordValue = theAccess
                    End If
                    '
                    ' Prepare to open database file
                    '
                    theDbPreference = XmlDataMgnt.CheckXmlPath("/Root/AddressBook")

                    ' If opening fails, the handler stops after the file times were shown, and id,
                    ' dates and counts stay blank.
                    If theAddressBook.SetDatabaseFile(theFileName, theDbPreference, False, True) = False Then
                        ErrorListMgnt.AddError("DBrestoreDlg- setting file Database operation failed.|" & theFileName, False, False, True, True)
                        Exit Sub
                    End If

                    ' For the main book, id and dates are attributes of the AddressBook node,
                    ' whereas the domain files below read them at /Root/.
                    ListViewInfoDBrestore.Items.Item(0).SubItems(1).Text = theAddressBook.GetAttributePath(theDbPreference, "id")

                    ListViewInfoDBrestore.Items.Item(1).SubItems(1).Text = theAddressBook.GetAttributePath(theDbPreference,
                                                                                                              "created")
                    ListViewInfoDBrestore.Items.Item(2).SubItems(1).Text = theAddressBook.GetAttributePath(theDbPreference,
                                                                                                              "changed")
                    '
                    ' ---- Main Database 
                    '
                    theItem = ListViewCountDB.Items.Add(ListViewInfoDB.Items.Item(0).Text)
                    theItem.Group = ListViewCountDB.Groups(0)
                    theItem.SubItems.Add(theAddressBook.GetElementValuePath(theDbPreference & "Title"))

                    theItem = ListViewCountDB.Items.Add(ListViewInfoDB.Items.Item(1).Text)
                    theItem.Group = ListViewCountDB.Groups(0)
                    theItem.SubItems.Add(theAddressBook.GetElementValuePath(theDbPreference & "Notes"))

                    theItem = ListViewCountDB.Items.Add(ListViewInfoDB.Items.Item(2).Text)
                    theItem.Group = ListViewCountDB.Groups(0)
                    theItem.SubItems.Add(theAddressBook.GetElementValuePath(theDbPreference & "LicenceLabel" & 1) & " " &
                                            theAddressBook.GetElementValuePath(theDbPreference & "LicenceLabel" & 2))

                    theItem = ListViewCountDB.Items.Add(ListViewInfoDB.Items.Item(3).Text)
                    theItem.Group = ListViewCountDB.Groups(1)
                    theItem.SubItems.Add(theAddressBook.GetElementValuePath(theDbPreference & "Backup"))

                    ' Labels 56, 43 and 57 come from the caller form's messages, not from this
                    ' form's own table.
                    theItem = ListViewCountDB.Items.Add(GetFormMessage(theFormName, 56))   ' Contact
                    theItem.Group = ListViewCountDB.Groups(1)
                    theDateTime = theAddressBook.GetAttributePath(theDbPreference & "Contact", "count")
                    ' Counts come from the count attribute of each domain node, and a missing or
                    ' non-numeric value shows 0. theDateTime is reused here only as a text holder.
                    If Len(theDateTime) <= 0 Or Not IsNumeric(theDateTime) Then theDateTime = "0"
                    theItem.SubItems.Add(theDateTime)

                    theItem = ListViewCountDB.Items.Add(GetFormMessage(theFormName, 43))   '  Company
                    theItem.Group = ListViewCountDB.Groups(1)
                    theDateTime = theAddressBook.GetAttributePath(theDbPreference & "Company", "count")
                    If Len(theDateTime) <= 0 Or Not IsNumeric(theDateTime) Then theDateTime = "0"
                    theItem.SubItems.Add(theDateTime)

                    theItem = ListViewCountDB.Items.Add(GetFormMessage(theFormName, 57))   ' Invoice
                    theItem.Group = ListViewCountDB.Groups(1)
                    theDateTime = theAddressBook.GetAttributePath(theDbPreference & "Invoice", "count")
                    If Len(theDateTime) <= 0 Or Not IsNumeric(theDateTime) Then theDateTime = "0"
                    theItem.SubItems.Add(theDateTime)
                    ' The local manager is released after reading; nothing from the backup is kept
                    ' in the form.
                    theAddressBook = Nothing

                End If
            ElseIf StrIn(ListViewRestore.SelectedItems.Item(0).Text, "Contact") Then                    ' Contact database object 

                ' -- Contact database information
                Dim theobj As New ClassContactMgnt.ClassContactDB(theFileName, Nothing, Nothing, theAccess,
                                                             logActivity, False, True)
                If theobj Is Nothing Then
                    ErrorListMgnt.AddError("DBrestoreDlg- opening contact backup of database file operation failed.|" & ListViewRestore.SelectedItems.Item(0).Tag.ToString, False, False, True, True)
                    Exit Sub

                Else
                    '
                    ' -- General items
                    '
                    ListViewInfoDBrestore.Items.Item(0).SubItems(1).Text = theobj.GetAttributePath("/Root/", "id")

                    ' Contact files are read at the /Root/ node, and the count comes from the
                    ' loaded Contacts counter rather than from an attribute.
                    ListViewInfoDBrestore.Items.Item(1).SubItems(1).Text = theobj.GetAttributePath("/Root/", "created")
                    ListViewInfoDBrestore.Items.Item(2).SubItems(1).Text = theobj.GetAttributePath("/Root/", "changed")
                    '
                    ' -- Database counters
                    '
                    theItem = ListViewCountDB.Items.Add(GetFormMessage(theFormName, 56))     ' Contact
                    theItem.Group = ListViewCountDB.Groups(0)

                    theDateTime = theobj.theCounters.Item("Contacts").ToString
                    theItem.SubItems.Add(theDateTime)
                    theobj = Nothing

                End If
            ElseIf StrIn(ListViewRestore.SelectedItems.Item(0).Text, "Company") Then        ' Company

                ' Company backups follow the same pattern, with the Companies counter and label
                ' 43.
                Dim theobj As New CompanyMgnt.ClassCompanyDB(theFileName, Nothing, Nothing, theAccess,
                                                      logActivity, False, True)
                If theobj Is Nothing Then
                    ErrorListMgnt.AddError("DBrestoreDlg- opening compnay backup of database file operation failed.|" & ListViewRestore.SelectedItems.Item(0).Tag.ToString, False, False, True, True)
                    Exit Sub

                Else
                    '
                    ' -- General items
                    '
                    ListViewInfoDBrestore.Items.Item(0).SubItems.Item(1).Text = theobj.GetAttributePath("/Root/", "id")

                    ListViewInfoDBrestore.Items.Item(1).SubItems.Item(1).Text = theobj.GetAttributePath("/Root/",
                                                                                                              "created")
                    ListViewInfoDBrestore.Items.Item(2).SubItems.Item(1).Text = theobj.GetAttributePath("/Root/",
                                                                                                              "changed")
                    '
                    ' -- Database counters
                    '
                    theItem = ListViewCountDB.Items.Add(GetFormMessage(theFormName, 43))      ' Company
                    theItem.Group = ListViewCountDB.Groups(0)

                    theDateTime = theobj.theCounters.Item("Companies").ToString
                    theItem.SubItems.Add(theDateTime)
                    theobj = Nothing

                End If
            ElseIf StrIn(ListViewRestore.SelectedItems.Item(0).Text, "Invoice") Then        ' Invoice

                ' Invoice backups follow the same pattern, with the Invoices counter and label 57;
                ' this constructor takes one argument fewer before the password.
                Dim theobj As New InvoiceMgnt.ClassInvoiceDB(theFileName, Nothing, theAccess,
                                               logActivity, False, True)
                If theobj Is Nothing Then
                    ErrorListMgnt.AddError("DBrestoreDlg- opening invoice backup of database file operation failed.|" & ListViewRestore.SelectedItems.Item(0).Tag.ToString, False, False, True, True)
                    Exit Sub

                Else
                    '
                    ' -- General items
                    '
                    ListViewInfoDBrestore.Items.Item(0).SubItems.Item(1).Text = theobj.GetAttributePath("/Root/", "id")

                    ListViewInfoDBrestore.Items.Item(1).SubItems.Item(1).Text = theobj.GetAttributePath("/Root/",
                                                                                                              "created")
                    ListViewInfoDBrestore.Items.Item(2).SubItems.Item(1).Text = theobj.GetAttributePath("/Root/",
                                                                                                              "changed")
                    '
                    ' -- Database counters
                    '
                    theItem = ListViewCountDB.Items.Add(GetFormMessage(theFormName, 57))      ' Invoice
                    theItem.Group = ListViewCountDB.Groups(0)

                    theDateTime = theobj.theCounters.Item("Invoices").ToString
                    theItem.SubItems.Add(theDateTime)
                    theobj = Nothing

                End If
            ElseIf StrIn(ListViewRestore.SelectedItems.Item(0).Text, "Prospect") Then   ' Prospect

            ElseIf StrIn(ListViewRestore.SelectedItems.Item(0).Text, "Product") Then   ' Product

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- selecting database restore version operation failed.|" & ex.Message, False, False, True, True)

        Finally
            ' Clears the busy state on every path, including the early exits taken before it was
            ' set.
            Call BusyMgnt.NotBusy(StatusInfoLabel) ' No more busy
        End Try

    End Sub

    Private Sub ListViewRestore_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewRestore.SelectedIndexChanged

    End Sub

    ' ----------------------------------------------------------------------
    '    Subroutine - ButtonHelp_Click (sender, e)
    '    Purpose    - Help button pressed: opens corresponding help page
    '    Calls      - ProcessStart
    ' ----------------------------------------------------------------------
    Private Sub ButtonHelp_Click(sender As Object, e As EventArgs) Handles ButtonHelp.Click

        Try
            ' A missing Tag means no help target is set, so the button is disabled and the click
            ' is not offered again.
            If ButtonHelp.Tag Is Nothing Then                                      ' Check if page available
                ButtonHelp.Enabled = False
                Exit Sub
            End If
            ' The Tag text is handed to the system default handler, so whatever it names opens in
            ' its associated application.
            AppMgnt.OpenWithDefaultHandler(ButtonHelp.Tag.ToString)

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- accessing to help window operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub

    ' ----------------------------------------------------------------------------
    '   Subroutine : ButtonOK_Click
    '   Purpose    : Database restauration
    ' ----------------------------------------------------------------------------
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Accumulates one tab-indented line per checked backup whose file still exists.
        Dim msgTheList As String = Nothing

        Try
            '
            ' Get list of backup files selected
            '
            For Each theItem As ListViewItem In ListViewRestore.Items
                If theItem.Checked AndAlso theItem.Tag IsNot Nothing Then
                    If IO.File.Exists(theItem.Tag.ToString) Then    ' Add file to list
                        msgTheList &= vbCrLf & vbTab & theItem.Text
                        ' Automatic backups (Groups(0)) add message 4 plus their number, and
                        ' monthly ones add message 5 plus the title-cased month name. Example:
                        ' Contact in Groups(0) with number 2 gives the English line Contact = via
                        ' the Automatic Backup #2.
                        If theItem.Group.Name = ListViewRestore.Groups(0).Name Then
                            msgTheList &= GetFormMessage(Me.Name, 4) & theItem.SubItems(1).Text
                        Else    ' Monthly backup
                            ' CInt fails on a non-numeric month part. The exception is caught
                            ' below, and the dialog stays open without a result.
                            msgTheList &= GetFormMessage(Me.Name, 5) & TitleCase(MonthName(CInt(theItem.SubItems(1).Text)))
                        End If
                    End If
                End If
            Next
            '
            ' Ask confirmation
            '
            If DialogMgnt.DialogYesNo(GetFormMessage(Me.Name, 1) & vbCrLf & vbCrLf &
                                     GetFormMessage(Me.Name, 2) & ListViewInfoDB.Items.Item(0).SubItems(1).Text & vbCrLf &
                                     FolderDbText.Text & vbCrLf & vbCrLf & GetFormMessage(Me.Name, 3) & msgTheList,
                                     Me.Text, MsgBoxStyle.YesNoCancel) <> vbYes Then
                Exit Sub
            End If

            ' On a form shown with ShowDialog, setting DialogResult closes it and returns OK to
            ' the caller.
            Me.DialogResult = DialogResult.OK   ' -- Operation ready to be done
            '
            '  -- Exit will be only issued after back up completition in caller
            '
        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- validating the database restoration operation failed.|" & ex.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub StatusInfoErrorButton_Click(sender As Object, e As EventArgs) Handles StatusInfoErrorButton.Click

        Try
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ' Shows the shared error list, then re-reads its state to enable or disable the
                ' button.
                ErrorListMgnt.theErrorList.Display()
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("DBrestoreDlg- displaying status Error operation failed.|" & ex.Message, False, False, True, True)
        End Try

    End Sub
End Class
