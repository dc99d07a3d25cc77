' Manages the address book database folder for the form: creating, opening, closing, deleting and
' reopening recent databases, and showing or hiding tools by licence edition. A database is a
' folder holding AddressBook.xml. NewDataBase and OpenDataBase each build a fresh
' AddressBookManager into TheAddressBook, point it at the folder with SetDatabaseDirectory, and
' then fill the interface. CloseDataBase runs before any other database is opened or created; it
' releases the manager's collections and empties every list, grid, chart and browser for the five
' record kinds. StopTimer and LOADING_DATABASE are raised while loading and lowered in Finally
' blocks, and every successful create or open is recorded through AddRecentDatabase.
Imports System.Net.Mail
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Security.Cryptography
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Xml

Imports LibraryOfficeConverter

Imports LibraryGlobal
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.LibraryGlobalCrypto
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.CurrentCulture
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.WaitCursor
Imports LibraryGlobal.ControlsMgnt
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.AppMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.DropFiles
Imports LibraryGlobal.ZipMgnt
Imports LibraryGlobal.WindowsOSInfo
Imports LibraryGlobal.CrDateMgnt
Imports LibraryGlobal.FileDescMgnt
Imports LibraryGlobal.FileFolderTemplateMgnt
Imports LibraryGlobal.ComboMgnt
Imports LibraryGlobal.LogEventManagement
Imports PaneMgnt
Imports myCustomer.AddressBookGeneric
Imports myCustomer.GeneralComponent
Imports myCustomer.GeneralGridClass
Imports myCustomer.GeneralInterface
Imports myCustomer.GeneralMainClass

Imports LibraryGlobal.ReminderMgnt
Imports myCustomer.BasicClass

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

#Region "DataBase operation management"
    ''' <summary>
    ''' Returns True only when the folder is chosen, the manager is built, the files are seeded and
    ''' the folder is recorded. The No answer, a failed SetDatabaseDirectory and an exception all
    ''' end in CloseDataBase, so TheAddressBook is left Nothing after them. A cancelled folder
    ''' dialog returns False without touching the current state.
    ''' </summary>
    Private Function NewDataBase() As Boolean
        NewDataBase = False

        Try

            ' The open book is closed first so its collections are released before TheAddressBook
            ' is replaced.
            If TheAddressBook IsNot Nothing Then
                CloseDataBase()
            End If

            ' Finally resets StopTimer to False, including after an early Exit Function or an
            ' exception.
            StopTimer = True

            Dim theDir As String = DialogMgnt.DialogFolderSelect(GetFormMessage(TheFormName, 1), Environment.SpecialFolder.Desktop)
            ' An empty string from the folder dialog (cancel) skips all creation, but the GUI
            ' refresh and contact tab selection below still run.
            If Len(theDir) > 0 Then
                ' Every path below is built by plain concatenation, as in theDir &
                ' "AddressBook.xml", so the normalised folder string must end with a separator.
                theDir = CheckPath(theDir)
                If File.Exists(theDir & "AddressBook.xml") Then
                    ' Answering No to reuse a folder that already holds a book closes everything
                    ' and returns False.
                    If DialogMgnt.DialogYesNo(GetFormMessage(TheFormName, 14, 15)) = MsgBoxResult.No Then
                        CloseDataBase()
                        Exit Function
                    End If
                End If
                BusyMgnt.Busy()
                ChangeLogDirectory(theDir & "Log")
                ' Backups go to a Backup subfolder of the new database, with rotation read from
                ' preferences (defaults 3 and True). OpenDataBase reads the BackupFolder
                ' preference instead.
                TheAddressBook = New AddressBookManager(theDir & "Backup", GetPreferences("BackupMonthRotation", 3, "Backup"), GetPreferences("BackupMonth", True, "Backup"), LogActivity)
                If TheAddressBook Is Nothing Then
                    CloseDataBase()
                    Exit Function
                End If
                ' The shared Zipcode.xml is seeded from the application's backup copy only when it
                ' is missing, so an existing file is never overwritten.
                If Not File.Exists(DocumentsMainDir & "Zipcode.xml") Then
                    CopyTheFile(CheckPath(Application.StartupPath) & "Zipcode-backup.xml", DocumentsMainDir & "Zipcode.xml")
                End If
                ' True as the fifth argument selects creation, and the zipcode file path is passed
                ' in. A False result aborts and closes.
                If Not TheAddressBook.SetDatabaseDirectory(theDir, Nothing, DocumentsMainDir & "Zipcode.xml", Nothing, True) Then
                    CloseDataBase()
                    Exit Function
                End If
                ' The licence labels are copied into the book only when a licence object exists.
                If LicenceKeyManagement.currentLicence IsNot Nothing Then
                    TheAddressBook.SetLicenseToProperties(CStr(LicenceKeyManagement.currentLicence.CustomerLabel1), CStr(LicenceKeyManagement.currentLicence.CustomerLabel2))
                End If
                ' Removes any leftover node file for each of the five record kinds, such as
                ' ContactNode.xml. File.Delete does nothing when the file is absent.
                Dim theLocalElement As String() = {"Contact", "Company", "Invoice", "Prospect", "Product"}
                Dim theElement As String
                For Each theElement In theLocalElement
                    File.Delete(theDir & theElement & "Node.xml")
                Next
                LogIt("Database is created.")

                'create by default xsl files
                Dim XslFileDir As String = GetPreferences("XslFolder", GetDocumentsPath(False) & "xsl", "xsl")
                ' The XSL source folder comes from a preference that defaults to the documents xsl
                ' folder. If that folder does not exist, the application's own xsl folder is used
                ' and saved back as the preference.
                XslFileDir = CheckPath(XslFileDir)
                Dim defaultXSLdir As String = CheckPath(CheckPath(Application.StartupPath) & "xsl")
                Dim theFile As String = Nothing

                Dim classLabel As String = GetClassLabel("AddressBook", 1)
                If Not Directory.Exists(XslFileDir) Then
                    XslFileDir = defaultXSLdir
                    SetPreferences("XslFolder", XslFileDir, "xsl")
                End If
                'style.css
                If Not File.Exists(theDir & "style.css") Then
                    ' style.css is copied only when the database lacks one. The user's XSL folder
                    ' is preferred, and the application default is the fallback.
                    If Not File.Exists(XslFileDir & "style.css") Then
                        CopyTheFile(defaultXSLdir & "style.css", theDir & "style.css")
                    Else
                        CopyTheFile(XslFileDir & "style.css", theDir & "style.css")
                    End If
                End If
                ' Template names join record kind and class label, so "Contact" with label L gives
                ' "ContactL.xsl". Each file follows the same copy-if-absent rule as style.css.
                For Each aCriteria As String In {"Contact", "Company"}
                    theFile = aCriteria & classLabel & ".xsl"
                    If Not File.Exists(theDir & theFile) Then
                        If Not File.Exists(XslFileDir & theFile) Then
                            CopyTheFile(defaultXSLdir & theFile, theDir & theFile)
                        Else
                            CopyTheFile(XslFileDir & theFile, theDir & theFile)
                        End If
                    End If
                Next
                'other base file xsl
                For Each aCriteria As String In {"Invoice", "Prospect", "Product"}
                    ' Same rule as the loop above, applied to the invoice, prospect and product
                    ' templates.
                    theFile = aCriteria & classLabel & ".xsl"
                    If Not File.Exists(theDir & theFile) Then
                        If Not File.Exists(XslFileDir & theFile) Then
                            CopyTheFile(defaultXSLdir & theFile, theDir & theFile)
                        Else
                            CopyTheFile(XslFileDir & theFile, theDir & theFile)
                        End If
                    End If
                Next
                LogIt("XSL files are copied.")

                ' Records directory name
                AddRecentDatabase(theDir)

                ' True here, while the open path calls Display(False).
                TheAddressBook.Display(True)
                ' The category lists take the book's categories, as Properties does.
                SetContactCategories()
                SetCompanyCategories()

                NewDataBase = True
            End If
            ' Reached after success or a cancelled dialog. The early exits skip it, but the
            ' CloseDataBase they call already refreshes the GUI.
            EnableDisableGUI()
            ' The contact tab is always shown after a create attempt, whether or not it succeeded.
            TabDatabaseSelected(TabPageContact)
        Catch ex As Exception
            AddError("AddressBookDlg- newing address book operation failed." & "|" & ex.Message)
            'close current database
            CloseDataBase()
        Finally
            StopTimer = False
            NotBusy()
        End Try

    End Function

    ''' <summary>
    ''' Asks for a folder, starting from DocumentsMainDir, and delegates to the overload with the
    ''' password alert on. Display(False) runs only if loading succeeds. A cancelled dialog fails
    ''' the overload's Directory.Exists check.
    ''' </summary>
    Private Sub OpenDataBase()
        Try

            Busy(LabelStatusInfo)
            LogIt("Ask to open database.")
            If OpenDataBase(DialogMgnt.DialogFolderSelect(GetFormMessage(TheFormName, 2), Environment.SpecialFolder.Desktop, DocumentsMainDir, True), True) Then
                TheAddressBook.Display(False)
            End If

        Catch ex As Exception
            AddError("AddressBookDlg- opening address book operation failed." & "|" & ex.Message)
        Finally
            NotBusy()
        End Try

    End Sub

    ''' <summary>
    ''' Returns False without changing anything when the folder is missing. Once the folder exists,
    ''' the current book is closed before AddressBook.xml is checked, so a folder without a book
    ''' leaves nothing open. Tabs are then filled in the order Product, Prospect, Invoice, Company,
    ''' Contact, so the contact tab ends up selected.
    ''' </summary>
    Public Function OpenDataBase(theDir As String, Optional displayAlertPassword As Boolean = True) As Boolean
        OpenDataBase = False

        Try
            ' Both flags stay raised for the whole load and are reset in Finally.
            LOADING_DATABASE = True
            StopTimer = True

            If Directory.Exists(theDir) Then
                'close current database
                CloseDataBase()
                theDir = CheckPath(theDir)
                ' Message 16 is shown and the function returns False, with no database open
                ' because CloseDataBase has already run.
                If Not File.Exists(theDir & "AddressBook.xml") Then
                    DialogMessage(GetFormMessage(TheFormName, 16))
                    Exit Function
                End If

                'always stop the address book manager
                'load data
                Busy(GetFormMessage(TheFormName, 12) & " " & theDir & "...")
                ChangeLogDirectory(theDir & "Log")
                ' The backup folder comes from the BackupFolder preference (default
                ' DocumentsMainDir & "Backup"), not from the database folder.
                TheAddressBook = New AddressBookManager(GetPreferences("BackupFolder", DocumentsMainDir & "Backup", "Backup"), GetPreferences("BackupMonthRotation", 3, "Backup"), GetPreferences("BackupMonth", True, "Backup"), LogActivity)
                If TheAddressBook Is Nothing Then
                    CloseDataBase()
                    Exit Function
                End If
                ' Open mode: the create flag is False and the sixth argument is True.
                ' displayAlertPassword is passed through, and OpenDataBaseRecent passes False.
                If Not TheAddressBook.SetDatabaseDirectory(theDir, Nothing, Nothing, Nothing, False, True, displayAlertPassword) Then
                    CloseDataBase()
                    Exit Function
                End If

                'display form
                EnableDisableGUI()

                'display control
                Dim TheBackColor As Color
                Busy(LabelStatusInfo, "Interface... ", False, ButtonStatusProgress)
                ' One background colour is computed once and applied to each grid and its chart.
                TheBackColor = GetBackgroundColor()
                Busy(LabelStatusInfo, ToolButtonProduct.Text & "...")
                DataGridProduct.BackgroundColor = TheBackColor
                ChartProduct.BackColor = DataGridProduct.BackgroundColor
                ' Assigning the tab that is already selected would not switch anything, so
                ' TabDatabaseSelected is called directly in that case; otherwise the tab is
                ' switched.
                If TabDatabase.SelectedTab.Name = TabPageProduct.Name Then
                    TabDatabaseSelected(TabPageProduct)
                Else
                    TabDatabase.SelectedTab = TabPageProduct
                End If
                Call SetProductCategories()
                ' DoEvents lets the status label and the newly selected tab repaint before the
                ' table loads.
                System.Windows.Forms.Application.DoEvents()
                Busy(LabelStatusInfo, ToolButtonProduct.Text & " : " & theDir & "...")
                SetProductTable()
                TabDatabase.Refresh()
                ReadSortConfDGV(DataGridProduct)
                ' The first metric entry is selected only when the list is not empty.
                If ListProductMetric.Items.Count > 0 Then ListProductMetric.Items(0).Selected = True

                ' Prospects get only their table here, with no tab switch, category load or sort
                ' configuration.
                SetProspectTable()

                Busy(LabelStatusInfo, ToolButtonInvoice.Text & "...")
                DataGridInvoice.BackgroundColor = TheBackColor
                ChartInvoice.BackColor = DataGridInvoice.BackgroundColor
                If TabDatabase.SelectedTab.Name = TabPageInvoice.Name Then
                    TabDatabaseSelected(TabPageInvoice)
                Else
                    TabDatabase.SelectedTab = TabPageInvoice
                End If
                Call SetInvoiceCategories()
                System.Windows.Forms.Application.DoEvents()
                Busy(LabelStatusInfo, ToolButtonInvoice.Text & " : " & theDir & "...")
                SetInvoiceTable()
                TabDatabase.Refresh()
                ReadSortConfDGV(DataGridInvoice)
                If ListInvoiceMetric.Items.Count > 0 Then ListInvoiceMetric.Items(0).Selected = True

                Busy(LabelStatusInfo, ToolButtonCompany.Text & "...")
                DataGridCompany.BackgroundColor = TheBackColor
                ChartCompany.BackColor = DataGridCompany.BackgroundColor
                If TabDatabase.SelectedTab.Name = TabPageCompany.Name Then
                    TabDatabaseSelected(TabPageCompany)
                Else
                    TabDatabase.SelectedTab = TabPageCompany
                End If
                SetCompanyCategories()
                System.Windows.Forms.Application.DoEvents()
                Busy(LabelStatusInfo, ToolButtonCompany.Text & " : " & theDir & "...")
                SetCompanyTable()
                TabDatabase.Refresh()
                ReadSortConfDGV(DataGridCompany)
                If ListCompanyMetric.Items.Count > 0 Then ListCompanyMetric.Items(0).Selected = True

                Busy(LabelStatusInfo, ToolButtonContact.Text & "...")
                DataGridContact.BackgroundColor = TheBackColor
                ChartContact.BackColor = DataGridContact.BackgroundColor
                If TabDatabase.SelectedTab.Name = TabPageContact.Name Then
                    TabDatabaseSelected(TabPageContact)
                Else
                    TabDatabase.SelectedTab = TabPageContact
                End If
                SetContactCategories()
                System.Windows.Forms.Application.DoEvents()
                Busy(LabelStatusInfo, ToolButtonContact.Text & " : " & theDir & "...")
                SetContactTable()
                ReadSortConfDGV(DataGridContact)

                DisplayContactTabAfterOpenDB()

                'Records directory name
                AddRecentDatabase(theDir)

                ' Reached only after every tab has loaded; any exception above goes to Catch and
                ' closes the database.
                OpenDataBase = True

            End If
        Catch ex As Exception
            AddError("AddressBookDlg- openning address book operation failed." & "|" & ex.Message)
            'close current database
            CloseDataBase()
        Finally
            StopTimer = False
            LOADING_DATABASE = False
            ' The second argument differs from the plain NotBusy() used elsewhere, as in
            ' CloseDataBase.
            NotBusy(, True)
            ' Runs in Finally, so the shareware notice appears after every call while the licence
            ' reports IsNone, whether or not the open succeeded.
            If LicenceKeyManagement.currentLicence IsNot Nothing AndAlso LicenceKeyManagement.currentLicence.IsNone Then
                DialogMessage(LicenceKeyManagement.currentLicence.GetLabelEdition + vbCrLf + GetMessage(111), "Shareware")
            End If
        End Try

    End Function

    ''' <summary>
    ''' Works with or without an open book; when TheAddressBook is Nothing only the interface reset
    ''' runs. Returns True unless an exception occurs.
    ''' </summary>
    Private Function CloseDataBase() As Boolean
        CloseDataBase = False

        Try
            'close all
            Busy()

            'close options...
            LogIt("Ask to close database.")
            ' Logging returns to the documents Log folder before the manager is released.
            ChangeLogDirectory(DocumentsMainDir & "Log", False, GetPreferences("BackupFolder", DocumentsMainDir & "Backup", "Backup", ))

            If TheAddressBook IsNot Nothing Then
                'close properly the database
                TheAddressBook.CheckRecordCount()

                'first dereference then close files
                TheAddressBook.TheProducts = Nothing
                TheAddressBook.TheProspects = Nothing
                TheAddressBook.TheBills = Nothing
                TheAddressBook.TheCompanies = Nothing
                TheAddressBook.TheContacts = Nothing
                TheAddressBook.ThePostalCode = Nothing

            End If

            'disable sort DGV
            DONT_SHOW_CONTACT = True
            DONT_SHOW_COMPANY = True
            DONT_SHOW_INVOICE = True
            DONT_SHOW_PROSPECT = True
            DONT_SHOW_PRODUCT = True

            ' The record buttons are disabled here; EnableDisableGUI at the end sets their final
            ' state.
            ToolButtonContact.Enabled = False
            ToolButtonCompany.Enabled = False
            ToolButtonInvoice.Enabled = False
            ToolButtonProspect.Enabled = False
            ToolButtonProduct.Enabled = False

            'clear control
            ListCategoryContact.Items.Clear()
            ListCategoryContact.Refresh()
            ListCategoryCompany.Items.Clear()
            ListCategoryCompany.Refresh()
            ListCategoryInvoice.Items.Clear()
            ListCategoryInvoice.Refresh()
            ListCategoryProspect.Items.Clear()
            ListCategoryProspect.Refresh()
            ListCategoryProduct.Items.Clear()
            ListCategoryProduct.Refresh()
            DataGridContact.Rows.Clear()
            DataGridContact.Refresh()
            DataGridCompany.Rows.Clear()
            DataGridCompany.Refresh()
            DataGridInvoice.Rows.Clear()
            DataGridInvoice.Refresh()
            DataGridProspect.Rows.Clear()
            DataGridProspect.Refresh()
            DataGridProduct.Rows.Clear()
            DataGridProduct.Refresh()
            ListContactMetric.Items.Clear()
            ListContactMetric.Refresh()
            ListCompanyMetric.Items.Clear()
            ListCompanyMetric.Refresh()
            ListInvoiceMetric.Items.Clear()
            ListInvoiceMetric.Refresh()
            ListProspectMetric.Items.Clear()
            ListProspectMetric.Refresh()
            ListProductMetric.Items.Clear()
            ListProductMetric.Refresh()
            ' Each chart's first series must exist, or an exception ends the reset early.
            ChartContact.Series(0).Points.Clear()
            ChartCompany.Series(0).Points.Clear()
            ChartInvoice.Series(0).Points.Clear()
            ChartProspect.Series(0).Points.Clear()
            ChartProduct.Series(0).Points.Clear()
            ' Each browser is blanked so no HTML from the closed book stays visible.
            CloseBrowserView(BrowserContact)
            CloseBrowserView(BrowserCompany)
            CloseBrowserView(BrowserInvoice)
            CloseBrowserView(BrowserProspect)
            CloseBrowserView(BrowserProduct)

            ' TheAddressBook being Nothing is the "no database" state that NewDataBase tests.
            TheAddressBook = Nothing

            'close default folder initialisation
            LabelStatusDir.Text = DocumentsMainDir

            'enable sort DGV
            DONT_SHOW_CONTACT = False
            DONT_SHOW_COMPANY = False
            DONT_SHOW_INVOICE = False
            DONT_SHOW_PROSPECT = False
            DONT_SHOW_PRODUCT = False

            ' Applies the closed state to the interface once the DONT_SHOW flags are cleared.
            EnableDisableGUI()

            CloseDataBase = True
        Catch ex As Exception
            AddError("AddressBookDlg- closing address book operation failed." & "|" & ex.Message)
        Finally
            NotBusy(, True)
            ' DoEvents lets the cleared controls repaint before the caller continues.
            Application.DoEvents()
        End Try

    End Function
    ''' <summary>
    ''' A Nothing browser is ignored, and a navigation error is logged rather than rethrown.
    ''' </summary>
    Private Sub CloseBrowserView(ByRef theBrowser As System.Windows.Forms.WebBrowser, Optional visibleState As Boolean = False)
        Try
            If theBrowser IsNot Nothing Then
                theBrowser.Navigate("about:blank")
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- closing browser view operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only Yes deletes; No and Cancel leave the folder alone, and a missing folder does nothing.
    ''' The book is closed and removed from the recent list before the recursive delete. The folder
    ''' is then tested again to choose message 10 (still present) or 11 (gone).
    ''' </summary>
    Private Sub DeleteDataBase(theDataBase As String)
        Try
            If Directory.Exists(theDataBase) Then
                If DialogMgnt.DialogYesNo(GetFormMessage(TheFormName, 15) & vbCrLf & vbCrLf & theDataBase, , MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                    Busy(LabelStatusInfo, BaseMenuItemDelete.Text)
                    LogIt("Ask to delete current database: " & theDataBase)
                    CloseDataBase()
                    RemoveRecentFile(theDataBase, Me)
                    Directory.Delete(theDataBase, True)
                    If Directory.Exists(theDataBase) Then
                        DialogMgnt.DialogMessage(GetFormMessage(TheFormName, 10) & vbCrLf & vbCrLf & theDataBase)
                    Else
                        DialogMgnt.DialogMessage(GetFormMessage(TheFormName, 11))
                    End If
                End If
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- deleting address book operation failed." & "|" & ex.Message)
        Finally
            NotBusy()
        End Try
    End Sub

    Private Sub SyncDataBase()
        Try

        Catch ex As Exception
            AddError("AddressBookDlg- synching address book operation failed." & "|" & ex.Message)
        Finally
            NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the recent entry with GetRecentFile and tests it as a folder or a file. On a miss
    ''' it logs, shows message 40 with the entry, removes the entry and reloads the recent list,
    ''' then returns False. An exception also leaves False.
    ''' </summary>
    Private Function CheckExistRecentDatabase(theRecentFile As String, Optional isDirectory As Boolean = True) As Boolean
        CheckExistRecentDatabase = False

        Try
            Dim theDir As String
            theDir = GetRecentFile(theRecentFile)
            If isDirectory Then
                If Directory.Exists(theDir) Then
                    CheckExistRecentDatabase = True
                    Exit Function
                End If
            Else
                If File.Exists(theDir) Then
                    CheckExistRecentDatabase = True
                    Exit Function
                End If
            End If
            LogIt("Unable to open non existing " & If(isDirectory, "dir: ", "file/dir: ") & theRecentFile)
            DialogMessage(GetMessage(40) & vbCrLf & vbCrLf & theRecentFile)
            RemoveRecentFile(theRecentFile)
            LoadRecentFiles(Me)
        Catch ex As Exception
            AddError("AddressBookDlg- checking exist recent database operation failed." & "|" & ex.Message)
        End Try
    End Function

    'open a recent database
    Private Function OpenDataBaseRecent(recentDB As String) As Boolean
        ' Every lookup uses recentDB.Substring(3), which drops the first three characters. A
        ' string shorter than three characters throws, and Catch logs it.
        OpenDataBaseRecent = False

        Try
            Busy()
            ' The current book must close cleanly before the recent one is opened with the
            ' password alert off. Exit Try jumps straight to Finally.
            If CheckExistRecentDatabase(recentDB.Substring(3)) Then
                'close database
                If CloseDataBase() Then
                    Busy()

                    'Open the recent database
                    Dim theDir As String = GetRecentFile(recentDB.Substring(3))

                    'open database
                    If Not OpenDataBase(theDir, False) Then
                        LogIt("Unable to get and open the recent database path and file information: " & recentDB.Substring(3))
                        ' Removal uses the resolved folder path, while the existence check used
                        ' the entry text.
                        RemoveRecentFile(theDir, Me)
                        Exit Try
                    End If

                    LogIt("Successful opening recent database: " & recentDB.Substring(3))
                    OpenDataBaseRecent = True
                    Exit Try
                Else
                    LogIt("Unable to close correctly the current database")
                End If
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- opening recent database operation failed." & "|" & ex.Message)
        Finally
            NotBusy()
        End Try
    End Function
    'add a recent database
    Private Sub AddRecentDatabase(recentDB As String)
        Try
            ' For a CheckPath-normalised folder such as C:\Books\Mine\, GetDirectoryName gives
            ' C:\Books\Mine, which CheckPath normalises again. A path without a trailing separator
            ' would yield its parent folder instead.
            Dim theDir As String = CheckPath(Path.GetDirectoryName(recentDB))

            LabelStatusDir.Text = theDir
            ' DefaultDataBase keeps the argument as given, while the status label, recent list and
            ' LastDatabase preference get the normalised folder.
            DefaultDataBase = recentDB

            AddRecentFile(theDir, Me)

            'record last folder database used
            SetPreferences("LastDatabase", theDir, "Global")

        Catch ex As Exception
            AddError("AddressBookDlg- adding recent database operation failed: " & recentDB & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False and changes no control when there is no licence object. With one, the phone
    ''' campaign, invoice, product and emailing tools are shown, network search depends on the
    ''' enterprise edition, and the shareware items follow IsNone.
    ''' </summary>
    Private Function CheckCurrentEdition() As Boolean
        CheckCurrentEdition = False
        Try
            If LicenceKeyManagement.currentLicence IsNot Nothing Then
                Dim isNone As Boolean = LicenceKeyManagement.currentLicence.IsNone
                Dim isProfessional As Boolean = LicenceKeyManagement.currentLicence.IsProfessional
                Dim isPersonal As Boolean = LicenceKeyManagement.currentLicence.IsPersonal
                Dim isAdvanced As Boolean = LicenceKeyManagement.currentLicence.IsAdvanced

                ToolContactPhoneCampaign.Visible = True
                ToolContactPhoneSeparator1.Visible = True
                ToolCompanyPhoneCampaign.Visible = True
                ToolCompanyPhoneSeparator1.Visible = True

                ToolButtonInvoice.Visible = True
                ToolButtonProduct.Visible = True
                ToolContactInvoice.Visible = True
                ToolCompanyInvoice.Visible = True

                ToolContactEmailEmailing.Visible = True
                ToolCompanyEmailEmailing.Visible = True

                Dim isEnterprise As Boolean = LicenceKeyManagement.currentLicence.IsEnterprise

                ' Both conditions are needed: an IsNone licence on the shareware edition hides
                ' network search even when IsEnterprise reports True.
                If isNone And LicenceKeyManagement.currentLicence.AppEditionIndex = LicenceKeyManagement.EditionIndex.ApplicationShareware Then
                    isEnterprise = False
                End If

                BaseMenuItemSearchNetwork.Visible = isEnterprise

                'Shareware
                HelpMenuLicenseTest.Visible = isNone
                ' The payment button and its separator share the IsNone state with the licence
                ' test menu.
                ToolApplicationPay.Visible = isNone
                ToolApplicationSeparator4.Visible = isNone

                CheckCurrentEdition = True
            End If

        Catch ex As Exception
            AddError("AddressBookDlg- checking program licence operation failed." & "|" & ex.Message)
        End Try

    End Function

#End Region

End Class
