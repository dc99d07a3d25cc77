' Runs the main window's lifecycle around the open address book and builds the numbered header
' labels used for import and export. Load restores saved layout and options, starts with no
' database open, then may reopen the last database; Finally clears PreferencesMgnt.FormIsLoading,
' which ResizeEnd checks before saving the window size. Activation and deactivation share
' TimerInstant (Enabled and Tag) and the StopTimer flag: activation stops the auto-close timer,
' deactivation restarts it unless a key handler has set StopTimer. Activation also redraws the
' selected tab's table when its collection is flagged as changed. Closing is cancelled whenever
' CloseAddressBookDialog returns False.
Imports System.IO
Imports LibraryGlobal

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

    Private Sub SetTitleMainForm()
        'handle dialog title
        Try
            ' Only the text before the first hyphen is kept, so calling this again does not pile
            ' up suffixes: "Book - App v1.0, Shareware" becomes "Book" before the new suffix is
            ' built. A base title that itself contains a hyphen is cut at that hyphen.
            Dim TempString() As String = Split(Me.Text, "-")
            ' The beta marker is added only when BetaEdition is above zero; the licence part is
            ' added after it.
            Me.Text = Trim(TempString(0)) & " - " & Application.ProductName & " v" & Application.ProductVersion & If(LicenceKeyManagement.BetaEdition > 0, " " & LicenceKeyManagement.cBETA, "")
            ' A missing licence object is shown as Shareware; otherwise the licence supplies its
            ' own edition label.
            If LicenceKeyManagement.currentLicence Is Nothing Then
                Me.Text = Me.Text & ", Shareware"
            Else
                Me.Text = Me.Text & ", " & LicenceKeyManagement.currentLicence.GetLabelEdition()
            End If

        Catch ex As Exception
            ' The failure is only recorded, not rethrown, so the title stays as far as it was
            ' built.
            ErrorListMgnt.AddError("AddressBookDlg- setting title main window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the four colours once and gives the same palette to all five data grids, so every tab
    ''' looks alike.
    ''' </summary>
    Private Sub SetGridDataStyle()
        Try
            Dim BackColor As Color = AddressBookGeneric.GetBackgroundColor()
            Dim AlternateColor As Color = AddressBookGeneric.GetTableColor1()
            Dim SelectionBackColor As Color = AddressBookGeneric.GetTableColor2()
            Dim SelectionForeColor As Color = AddressBookGeneric.GetTableTextColor()

            ' The arguments go in the order alternate, selection back, background, selection fore,
            ' which is not the order the locals are declared in; keep it when adding a grid.
            GridViewMgnt.SetGridViewStyle(DataGridContact, AlternateColor, SelectionBackColor, BackColor, SelectionForeColor)
            GridViewMgnt.SetGridViewStyle(DataGridCompany, AlternateColor, SelectionBackColor, BackColor, SelectionForeColor)
            GridViewMgnt.SetGridViewStyle(DataGridInvoice, AlternateColor, SelectionBackColor, BackColor, SelectionForeColor)
            GridViewMgnt.SetGridViewStyle(DataGridProduct, AlternateColor, SelectionBackColor, BackColor, SelectionForeColor)
            GridViewMgnt.SetGridViewStyle(DataGridProspect, AlternateColor, SelectionBackColor, BackColor, SelectionForeColor)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting data grid operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the window gains focus, including right after Load and after another window
    ''' or dialog closes.
    ''' </summary>
    Private Sub AddressBookForm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            'se lance ssi l'utilisateur a déclenché une action
            If TimerInstant.Enabled Then
                ' Tag is set to 1 both here and when deactivating.
                LogIt("Form is activated: autoclose timer stopping...", False)
                TimerInstant.Enabled = False
                TimerInstant.Tag = 1
            End If

            'gestion de l'affichage (mise à jour si changement par ailleurs ou rappel de la session)

            If Not TheAddressBook Is Nothing Then
                ' Only the tab on screen is redrawn; the isChanged flags of the other collections
                ' are left as they are.
                Select Case TabDatabase.SelectedTab.Name

                    Case TabPageContact.Name
                        If Not TheAddressBook.theContacts Is Nothing Then
                            If TheAddressBook.theContacts.isChanged Then
                                ' The flag is cleared before the redraw so that the table-building
                                ' call does not handle the same change again.
                                TheAddressBook.theContacts.isChanged = False 'on evite de reprendre dans setContactTable
                                BusyMgnt.Busy(LanguageMgnt.GetMessage(43, Nothing) & "...", False, False)
                                SetContactTable(False, Nothing, Nothing, True, False)
                            End If
                        End If

                    Case TabPageCompany.Name
                        If Not TheAddressBook.theCompanies Is Nothing Then
                            If TheAddressBook.theCompanies.isChanged Then
                                TheAddressBook.theCompanies.isChanged = False 'on evite de reprendre dans setContactTable
                                BusyMgnt.Busy(LanguageMgnt.GetMessage(44, Nothing) & "...", False, False)
                                SetCompanyTable(False, Nothing, Nothing, True, False)
                            End If
                        End If

                    Case TabPageInvoice.Name
                        If Not TheAddressBook.theBills Is Nothing Then
                            If TheAddressBook.theBills.isChanged Then
                                TheAddressBook.theBills.isChanged = False 'on evite de reprendre dans setContactTable
                                BusyMgnt.Busy(LanguageMgnt.GetMessage(78, Nothing) & "...", False, False)
                                SetInvoiceTable(False, Nothing, Nothing, True)
                            End If
                        End If

                    Case TabPageProspect.Name
                        If Not TheAddressBook.theProspects Is Nothing Then
                            If TheAddressBook.theProspects.isChanged Then
                                TheAddressBook.theProspects.isChanged = False 'on evite de reprendre dans setContactTable
                                BusyMgnt.Busy(LanguageMgnt.GetMessage(79, Nothing) & "...", False, False)
                                SetProspectTable(False, Nothing, Nothing, True)
                            End If
                        End If

                    Case TabPageProduct.Name
                        If Not TheAddressBook.theProducts Is Nothing Then
                            If TheAddressBook.theProducts.isChanged Then
                                TheAddressBook.theProducts.isChanged = False 'on evite de reprendre dans setContactTable
                                BusyMgnt.Busy(LanguageMgnt.GetMessage(96, Nothing) & "...", False, False)
                                SetProductTable(False, Nothing, Nothing, True, False)
                            End If
                        End If

                End Select


            End If

            'refresh status bar from log mode
            LogActivity = PreferencesMgnt.GetPreferences("Log", LogActivity, "Global")
            ' The Log preference is read again on every activation, so a change made in another
            ' window shows here without a restart.
            ButtonStatusTraceDisplay.Enabled = LogActivity

            If Not TheAddressBook Is Nothing Then
                ' Called on every activation while an address book is open.
                TheAddressBook.PushBackupValue(True)
            End If

            'about error
            If Not ErrorListMgnt.theErrorList Is Nothing Then
                ' The error button is enabled only when the error list reports something to show;
                ' with no list the button keeps its state.
                ButtonStatusError.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If

        Catch ex As Exception
            ' Unlike the grid and title helpers, this handler passes True as the first flag to
            ' AddError.
            ErrorListMgnt.AddError("AddressBookDlg- activating main form operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.System_Error)
        End Try


    End Sub

    ''' <summary>
    ''' Starts the auto-close countdown when the window loses focus, unless it is already running or
    ''' a key press is being handled.
    ''' </summary>
    Private Sub AddressBookForm_Deactivate(sender As Object, e As System.EventArgs) Handles Me.Deactivate
        Try
            'if the user inactivity timer is not running, it can start
            If (Not TimerInstant.Enabled) And (Not StopTimer) Then
                ' StopTimer is True only while the KeyUp handler is running, so a focus change
                ' caused by that handling does not start the countdown.
                LogIt("Form is desactivated: autoclose timer starting...", False)
                TimerInstant.Enabled = True
                TimerInstant.Tag = 1 'on lance le timer
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- desactivating window operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.System_Error)
        End Try

    End Sub

    ''' <summary>
    ''' Any close request, whether from the menu, the title bar or the system, goes through
    ''' CloseAddressBookDialog.
    ''' </summary>
    Private Sub AddressBookManagerDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            LogIt("Asking to close main window...", False)

            'if user leaves the programm : display a confirmation message is it is not saved

            If Not CloseAddressBookDialog() Then
                ' Cancelling keeps the window open. If CloseAddressBookDialog throws, Cancel is
                ' left untouched and the close goes ahead.
                e.Cancel = True
            End If


        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- closing Form operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.System_Error)
        End Try

    End Sub

    ''' <summary>
    ''' Holds off the auto-close timer while a key press may reload the window's display language.
    ''' </summary>
    Private Sub AddressBookManagerrDialog_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            'empeche le runntime busy
            StopTimer = True

            ' A False result is only logged; the window keeps its current labels.
            If Not LibraryGlobal.LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) Then
                LogIt("Unable to reload Windows' Labels: " & Me.Name, False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- dialog key up operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        Finally
            ' Reset in Finally so that an exception cannot leave the timer blocked for good;
            ' NotBusy also always ends any busy state started during the key handling.
            StopTimer = False

            BusyMgnt.NotBusy(False, False)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: layout and options are restored first, then any open database is closed,
    ''' then the last database may be reopened; Finally lifts the loading guard and sets the title.
    ''' </summary>
    Private Sub AddressBookManagerDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' The busy state started here is ended in Finally, whatever happens during loading.
            BusyMgnt.Busy(LabelStatusInfo, Nothing, False, Nothing)
            LogIt("Loading address book window...", False)

            'rend visible le bouton erreur
            'erreur-event management
            ErrorListMgnt.errorButtonDisplay = ButtonStatusError


            'display user prefered recent file for default database
            PreferencesMgnt.LoadRecentFiles(Me, "FileMenuRecentFile", "FileMenuSepRecentFile") 'loads user's recent items

            'loads user's prefered main windows size
            PreferencesMgnt.LoadFormSizePrefs(Me)


            'set data grid style
            SetGridDataStyle()


            'list view 

            Dim itemListView As ListView
            ' Both groups of category lists restore their column widths from the same Category
            ' preference section.
            Dim ListView1 As ListView() = New ListView() {ListCategoryContact, ListCategoryCompany}

            For Each itemListView In ListView1
                If Not itemListView.Columns Is Nothing Then
                    PreferencesMgnt.GetPreferencesSize(itemListView, "Category")

                End If

            Next

            Dim ListView2 As ListView() = New ListView() {ListCategoryInvoice, ListCategoryProspect, ListCategoryProduct}

            For Each itemListView In ListView2
                If Not itemListView.Columns Is Nothing Then
                    PreferencesMgnt.GetPreferencesSize(itemListView, "Category")

                End If

            Next

            'load stored relevant option values

            'default value---------------------------------------------------------
            DisplayMenuIconBar.Checked = PreferencesMgnt.GetPreferences(DisplayMenuIconBar.Name, DisplayMenuIconBar.Checked, "Global")
            ' Each check state is read using the control's name as its key and its designer value
            ' as the fallback.
            DisplayMenuStatusBar.Checked = PreferencesMgnt.GetPreferences(DisplayMenuStatusBar.Name, DisplayMenuStatusBar.Checked, "Global")

            ToolContactOptionHidePrivate.Checked = PreferencesMgnt.GetPreferences(ToolContactOptionHidePrivate.Name, ToolContactOptionHidePrivate.Checked, "Global")
            ToolCompanyOptionHidePrivate.Checked = PreferencesMgnt.GetPreferences(ToolCompanyOptionHidePrivate.Name, ToolCompanyOptionHidePrivate.Checked, "Global")
            ToolInvoiceOptionHidePrivate.Checked = PreferencesMgnt.GetPreferences(ToolInvoiceOptionHidePrivate.Name, ToolInvoiceOptionHidePrivate.Checked, "Global")
            ToolProspectOptionHidePrivate.Checked = PreferencesMgnt.GetPreferences(ToolProspectOptionHidePrivate.Name, ToolProspectOptionHidePrivate.Checked, "Global")
            ToolProductOptionHidePrivate.Checked = PreferencesMgnt.GetPreferences(ToolProductOptionHidePrivate.Name, ToolProductOptionHidePrivate.Checked, "Global")

            ' With no licence the network-search menu keeps its designer visibility; with one it
            ' is shown only for the enterprise edition.
            If Not LicenceKeyManagement.currentLicence Is Nothing Then
                BaseMenuItemSearchNetwork.Visible = LicenceKeyManagement.currentLicence.IsEnterprise
            End If

            'hide browser
            BrowserAdv.Visible = False

            ' The licence entry is always shown and the advert entries always hidden at start-up.
            HelpMenuLicense.Visible = True
            HelpMenuLicenceAdvert.Visible = False
            ToolApplicationAdvert.Visible = False

            'set af self close timer
            TimerInstant.Enabled = PreferencesMgnt.GetPreferences("AutomaticClose", True, "Global")


            ' Checks the edition after the auto-close setting is loaded and before the database is
            ' reset.
            CheckCurrentEdition()


            'with no database no contacts
            CloseDataBase()

            ' Handles pending window messages before the splitter distances are restored.
            Application.DoEvents()

            'splitter distance
            SplitContainerContact.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerContact.Name, SplitContainerContact.SplitterDistance, "Splitter")
            ' Each distance is stored under the container's name in the Splitter section, with the
            ' current distance as fallback; the prospect group restores three containers, the
            ' other groups four.
            SplitContainerContactTable.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerContactTable.Name, SplitContainerContactTable.SplitterDistance, "Splitter")
            SplitContainerContactMetric.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerContactMetric.Name, SplitContainerContactMetric.SplitterDistance, "Splitter")
            SplitContainerContactData.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerContactData.Name, SplitContainerContactData.SplitterDistance, "Splitter")

            SplitContainerCompany.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerCompany.Name, SplitContainerCompany.SplitterDistance, "Splitter")
            SplitContainerCompanyTable.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerCompanyTable.Name, SplitContainerCompanyTable.SplitterDistance, "Splitter")
            SplitContainerCompanyMetric.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerCompanyMetric.Name, SplitContainerCompanyMetric.SplitterDistance, "Splitter")
            SplitContainerCompanyData.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerCompanyData.Name, SplitContainerCompanyData.SplitterDistance, "Splitter")

            SplitContainerInvoice.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerInvoice.Name, SplitContainerInvoice.SplitterDistance, "Splitter")
            SplitContainerInvoiceTable.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerInvoiceTable.Name, SplitContainerInvoiceTable.SplitterDistance, "Splitter")
            SplitContainerInvoiceMetric.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerInvoiceMetric.Name, SplitContainerInvoiceMetric.SplitterDistance, "Splitter")
            SplitContainerInvoiceData.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerInvoiceData.Name, SplitContainerInvoiceData.SplitterDistance, "Splitter")

            SplitContainerProspect.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerProspect.Name, SplitContainerProspect.SplitterDistance, "Splitter")
            SplitContainerProspectTable.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerProspectTable.Name, SplitContainerProspectTable.SplitterDistance, "Splitter")
            SplitContainerProspectMetric.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerProspectMetric.Name, SplitContainerProspectMetric.SplitterDistance, "Splitter")

            SplitContainerProduct.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerProduct.Name, SplitContainerProduct.SplitterDistance, "Splitter")
            SplitContainerProductTable.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerProductTable.Name, SplitContainerProductTable.SplitterDistance, "Splitter")
            SplitContainerProductMetric.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerProductMetric.Name, SplitContainerProductMetric.SplitterDistance, "Splitter")
            SplitContainerProductData.SplitterDistance = PreferencesMgnt.GetPreferences(SplitContainerProductData.Name, SplitContainerProductData.SplitterDistance, "Splitter")

            ' The split icons are set after the distances so they match the restored layout.
            SetIconContactSplit()
            SetIconCompanySplit()
            SetIconInvoiceSplit()
            SetIconProspectSplit()
            SetIconProductSplit()

            'connect to last current default database
            If Len(DefaultDataBase) <= 0 Then DefaultDataBase = PreferencesMgnt.GetPreferences("LastDatabase", Nothing, "Global")
            ' The last database is reopened only when a path is known and the open-last-file
            ' option is checked.
            If (Len(DefaultDataBase) > 0) And (ButtonStatusOpenLastFile.Checked) Then
                BusyMgnt.Busy(Nothing, False, False)

                ' If the saved folder no longer exists but the documents folder does, the code
                ' looks for a folder with the same final name under DocumentsMainDir. For example,
                ' a saved path ending in Clients is replaced by DocumentsMainDir followed by
                ' Clients when that folder exists. The two are joined with no separator, so
                ' DocumentsMainDir must already end with one.
                If Not Directory.Exists(DefaultDataBase) And Directory.Exists(DocumentsMainDir) Then
                    Dim Temp() As String = Split(FileSystemLib.UnCheckPath(DefaultDataBase, False, Nothing), System.IO.Path.DirectorySeparatorChar)
                    If Directory.Exists(DocumentsMainDir & Temp(Temp.Count - 1)) Then
                        DefaultDataBase = DocumentsMainDir & Temp(Temp.Count - 1)
                    End If
                End If

                ' Called with the saved path even when the replacement folder was not found.
                OpenDataBase(DefaultDataBase, False)

            End If


            Dim displayImportExport As Boolean = False
            ' The import and export menu entries are hidden by a fixed False value, not by a
            ' preference.
            BaseMenuItemOutlookSync.Visible = displayImportExport
            BaseMenuItemImportOutlook.Visible = displayImportExport
            BaseMenuImportSeparator2.Visible = displayImportExport


        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- loading program window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        Finally
            ' Cleared in Finally so that a failed load still lets ResizeEnd and change events save
            ' preferences.
            PreferencesMgnt.FormIsLoading = False 'on ferme la porte contre les events de change


            'handle dialog title
            SetTitleMainForm()

            BusyMgnt.NotBusy(False, False)

        End Try

    End Sub

    Private Sub AddressBookForm_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd

        Try
            'allow session saving
            If Not PreferencesMgnt.FormIsLoading Then
                ' The size is saved only after Load has finished, so the restore step in Load does
                ' not write values back.
                PreferencesMgnt.SaveFormSizePrefs(Me)

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- resizing Form operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try
    End Sub
    ''' <summary>
    ''' The menu handlers below each wrap one database operation and only record failures, leaving
    ''' the window open.
    ''' </summary>
    Private Sub BaseMenuItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaseMenuItemNew.Click
        Try
            NewDataBase()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- newing database operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try

    End Sub

    Private Sub BaseMenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaseMenuItemOpen.Click
        Try
            OpenDataBase()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening database operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try
    End Sub

    Private Sub BaseMenuItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaseMenuItemClose.Click
        Try
            CloseDataBase()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- closing database operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try
    End Sub

    Private Sub BaseMenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaseMenuItemDelete.Click
        Try
            ' GetDirectoryName removes everything after the last separator: C:\Docs\Clients\ gives
            ' C:\Docs\Clients, while C:\Docs\Clients gives C:\Docs. The result is passed through
            ' CheckPath before deletion.
            DeleteDataBase(FileSystemLib.CheckPath(System.IO.Path.GetDirectoryName(DefaultDataBase), False, Nothing))

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- deleting database operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try
    End Sub
    Private Sub BaseMenuItemOutlookSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaseMenuItemOutlookSync.Click
        Try
            SyncDataBase()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- launching outlook sync operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try
    End Sub

    ''' <summary>
    ''' Returns header labels keyed 1, 2, 3 and so on, without gaps, in column order for the
    ''' selected tab. Counting each loop, the contact tab gives 63 entries, the company tab 64 and
    ''' the product tab 16; other tabs, or a missing language, give Nothing.
    ''' </summary>
    Private Function GetImportExportHeaders() As Dictionary(Of Integer, String)
        Dim theFields As Dictionary(Of Integer, String) = Nothing
        Dim itemIndex As Integer

        Try
            If LanguageMgnt.currentLanguage Is Nothing Then
                ' With no language loaded a message is shown and Nothing is returned, because
                ' theFields has not been created yet.
                DialogMgnt.DialogMessage(LanguageMgnt.GetFormMessage(TheFormName, 8, Nothing, False), Nothing)
                Exit Function
            End If

            Dim itemPhone As String = Nothing
            itemIndex = 0

            theFields = New Dictionary(Of Integer, String)

            ' These four labels start every list: Contact label 30, then Contact labels 27 to 29.
            itemIndex = itemIndex + 1
            theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Contact", 30, Nothing, False))
            'french trick
            For contact As Integer = 27 To 29
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Contact", contact, Nothing, False))
            Next

            ' Each case adds its own labels starting at key 5: contact 5 to 21, company 5 to 22,
            ' product 5 to 16.
            Select Case TabDatabase.SelectedTab.Name

                Case TabPageContact.Name

                    'contact-company name
                    For contact As Integer = 1 To 12
                        itemIndex = itemIndex + 1
                        theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Contact", contact, Nothing, False))
                    Next
                    'merge contact-company
                    itemIndex = itemIndex + 1
                    ' Contact label 12 is added a second time with the suffix " 2", giving a
                    ' separate column for the merged contact-company value.
                    theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Contact", 12, Nothing, False) & " 2")

                    'merge contact-company address
                    For contact As Integer = 13 To 15
                        itemIndex = itemIndex + 1
                        theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Contact", contact, Nothing, False))
                    Next

                    itemIndex = itemIndex + 1
                    theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Company", 30, Nothing, False))


                Case TabPageCompany.Name

                    For company As Integer = 1 To 3
                        itemIndex = itemIndex + 1
                        theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Company", company, Nothing, False))
                    Next

                    'duplicate name 
                    itemIndex = itemIndex + 1
                    ' Company label 3 is added a second time with the suffix " 2", giving a second
                    ' name column.
                    theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Company", 3, Nothing, False) & " 2")

                    For company As Integer = 4 To 5
                        itemIndex = itemIndex + 1
                        theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Company", company, Nothing, False))
                    Next

                    'skip email

                    'skip phone

                    'skip address
                    For company As Integer = 30 To 41
                        itemIndex = itemIndex + 1
                        theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Company", company, Nothing, False))
                    Next

                Case TabPageProduct.Name


                    'find product
                    itemIndex = itemIndex + 1
                    ' Product columns mix AddressBook labels 66, 75 to 78 and 70 with company
                    ' labels 3 to 5.
                    theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("AddressBook", 66, Nothing, False))

                    'product details
                    For product As Integer = 75 To 78
                        itemIndex = itemIndex + 1
                        theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("AddressBook", product, Nothing, False))
                    Next

                    itemIndex = itemIndex + 1
                    theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("AddressBook", 70, Nothing, False))

                    itemIndex = itemIndex + 1
                    theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Company", 3, Nothing, False))

                    For company As Integer = 4 To 5
                        itemIndex = itemIndex + 1
                        theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Company", company, Nothing, False))
                    Next

                    itemPhone = LanguageMgnt.GetClassLabel("Contact", 26, Nothing, False)
                    'french trick
                    For phone As Integer = 1 To 3
                        itemIndex = itemIndex + 1
                        ' One label repeated with the suffixes 1, 2 and 3, for example "Label 1",
                        ' "Label 2", "Label 3".
                        theFields.Add(itemIndex, itemPhone & " " & phone)
                    Next

                    ' The product case returns here, so it skips the shared street, phone, email
                    ' and second-part labels that follow.
                    Return theFields

                Case Else
                    ' The invoice, prospect and any other tab have no header list, so Nothing is
                    ' returned.
                    theFields = Nothing
                    Exit Function
            End Select


            ' The Street, Phone and Email labels are registered by the first object of each.
            Dim theViews As Object() = {New ClassPersonMgnt.ClassStreetView, New ClassPersonMgnt.ClassPhoneView, New ClassPersonMgnt.ClassEmailView}

            'contact-company address
            For street As Integer = 1 To 5
                ' From here on both contact and company lists receive the same 42 labels, starting
                ' at key 22 for contacts and key 23 for companies.
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Street", street, Nothing, False))
            Next


            ' Each of the seven phone labels is added twice, plain and with " 2", which makes 14
            ' keys.
            For phone As Integer = 1 To 7
                itemPhone = LanguageMgnt.GetClassLabel("Phone", phone, Nothing, False)
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, itemPhone)
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, itemPhone & " 2")
            Next

            ' Email label 3 is reused as the base text for three numbered columns.
            itemPhone = LanguageMgnt.GetClassLabel("Email", 3, Nothing, False)
            For email As Integer = 1 To 3
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, itemPhone & " " & email)
            Next

            'second part of contact info
            For contact As Integer = 20 To 24
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Contact", contact, Nothing, False))
            Next

            ' Contact label 25 is the base for four numbered columns.
            itemPhone = LanguageMgnt.GetClassLabel("Contact", 25, Nothing, False)

            'french trick
            For phone As Integer = 1 To 4
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, itemPhone & " " & phone)
            Next

            'second part of company info
            For company As Integer = 42 To 49
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, LanguageMgnt.GetClassLabel("Company", company, Nothing, False))
            Next

            ' Contact label 26 is the base for three numbered columns, just as in the product
            ' case.
            itemPhone = LanguageMgnt.GetClassLabel("Contact", 26, Nothing, False)
            'french trick
            For email As Integer = 1 To 3
                itemIndex = itemIndex + 1
                theFields.Add(itemIndex, itemPhone & " " & email)
            Next

        Catch ex As Exception
            ' On an exception the labels added before the failure stay in the dictionary and are
            ' returned.
            ErrorListMgnt.AddError("AddressBookDlg- building import-export headers operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.System_Error)

        End Try

        ' Reached by the contact and company cases and after an exception; other exits leave
        ' earlier.
        Return theFields

    End Function

End Class
