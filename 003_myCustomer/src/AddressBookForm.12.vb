' Handles the main window's help, licence, file, toolbar and status-bar commands, and the
' inactivity timer that closes the open database. StopTimer is the shared pause flag: most
' handlers set it on entry and clear it in Finally, and TimerInstant_Tick skips counting while it
' is set, so time spent in a modal dialog never counts as inactivity. The licence handlers write a
' key file under DocumentsMainDir, then push the customer labels to preferences, the title and the
' open address book. DisplayProperties and the options handler rebuild the four data pages, in the
' same order each time, after a dialog has changed settings.
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.AppMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.LicenceKeyManagement
Imports myCustomer.AddressBookMgnt
Imports myCustomer.Preference
Imports System.IO
Imports System.Data.SQLite
Imports LibraryOfficeConverter
Imports LibraryGlobal.CurrencyManager
Imports LibraryGlobal.FileFormatManagement

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    'Inner processing

    'Base management

    Private Sub HelpMenuLicenseTest_Click(sender As Object, e As EventArgs) Handles HelpMenuLicenseTest.Click

        ' The flag is raised before Try so that the Finally clears it and refreshes the title on
        ' every path, including the early Return for a missing licence.
        StopTimer = True
        Try
            If currentLicence Is Nothing Then
                AddError("AddressBookDlg- Unable to launch the software test mode with empty licence.", True)
                Return
            End If

            Dim licCount As Integer

            ' Test mode is offered only while the licence is IsNone; with any real licence the
            ' handler does nothing but the Finally steps.
            If currentLicence.IsNone Then
                licCount = 1
                Select Case currentLicence.AppEditionIndex
                    Case EditionIndex.ContactAddressAdvert1

                        licCount = 1

                    Case EditionIndex.ContactAddressAdvert3,
                            EditionIndex.ContactAddress,
                            EditionIndex.ContactAddressLogoAdvert3

                        licCount = 1

                    Case EditionIndex.ContactAddressLogo

                        licCount = 2

                End Select

                ' Choice 1 switches to ContactAddress and 2 to ContactAddressLogo; any other
                ' result leaves the edition unchanged. The switch changes only the in-memory
                ' currentLicence, and no key file is written here.
                Select Case DialogChoice(GetMessage(109), currentLicence.GetLabelEditionListPremium, Nothing, Nothing, licCount)

                    Case 1

                        currentLicence.AppEditionIndex = EditionIndex.ContactAddress

                    Case 2

                        currentLicence.AppEditionIndex = EditionIndex.ContactAddressLogo

                End Select

                CheckCurrentEdition()

                'Display contacts page
                If TabDatabase.SelectedTab.Name <> TabPageContact.Name Then

                    TabDatabase.SelectedTab = TabPageContact

                End If

            End If

        Catch ex As Exception

            AddError("AddressBookDlg- testing licence edition operation failed." & "|" & ex.Message, True)

        Finally

            StopTimer = False
            SetTitleMainForm()

        End Try

    End Sub

    Private Sub HelpMenuLicense_Click(sender As Object, e As EventArgs) Handles HelpMenuLicense.Click

        ' Declared outside Try so the Finally can drop the reference on every path.
        Dim LicenceDlg As ClassLicence = Nothing

        StopTimer = True
        Try
            LicenceDlg = New ClassLicence(LogActivity)

            If LicenceDlg Is Nothing Then

                AddError(GetClassLabel("Licence", 1))

            Else

                Dim Adress As String = Nothing
                ' The purchase page path depends on the language: licence.html for French,
                ' license.html otherwise, with message 100 as the host part of the URL.
                If isFrenchLanguage() Then
                    Adress = "https://" & GetMessage(100) & "/ContactManager/licence.html"

                Else
                    Adress = "https://" & GetMessage(100) & "/ContactManager/license.html"

                End If

                'Create a new key
                If LicenceDlg.GetDialog(AddUser:=True,
                                        AddDemo:=True,
                                        CancelAdvert:=True,
                                        RemoveDurationProtection:=False,
                                        VersionMention:=Nothing,
                                        BuyAdress:=Adress) Then

                    ' Busy is paired with the NotBusy in Finally, which also runs after each early
                    ' Return below.
                    Busy()
                    'Record licence
                    If Not LicenceDlg.SaveKeys(DocumentsMainDir & "Licence.lic") Then
                        ' On a failed save the handler stops before currentLicence is touched, so
                        ' the licence in memory keeps its previous state.
                        AddError(GetClassLabel("Licence", 2) & DocumentsMainDir)
                        Return
                    End If

                    ' The key written by the dialog object is read back into currentLicence from
                    ' the same file, so the licence in memory matches the file. When
                    ' currentLicence is Nothing, the file is still saved but nothing else is
                    ' updated.
                    If currentLicence IsNot Nothing Then

                        ' opening  key
                        If Not currentLicence.OpenKeys(DocumentsMainDir & "Licence.lic") Then
                            AddError("AddressBookDlg- " & GetClassLabel("Licence", 3) & "|" & DocumentsMainDir)
                            Return
                        End If

                        ' A licence that fails CheckLicence stops the handler before preferences,
                        ' title or book labels change; the Finally still runs CheckCurrentEdition.
                        If Not currentLicence.CheckLicence(My.Application.Info.Title) Then Return

                        'Record preference
                        SetPreferences("Label" & 1, currentLicence.CustomerLabel1, "Licence")
                        ' Both labels are stored as Label1 and Label2 in the Licence section, then
                        ' copied into the open book's properties, so existing and future books
                        ' show the same customer labels.
                        SetPreferences("Label" & 2, currentLicence.CustomerLabel2, "Licence")
                        SetTitleMainForm()
                        'Update existing labels
                        If TheAddressBook IsNot Nothing Then TheAddressBook.SetLicenseToProperties(currentLicence.CustomerLabel1, currentLicence.CustomerLabel2)
                        DialogMessage(GetClassLabel("Licence", 5))

                    End If

                Else
                    ' A cancelled dialog is only logged; no file or preference is written.
                    LogIt(GetClassLabel("Licence", 4))

                End If

            End If

            ' The Finally block still runs after this Return.
            Return

        Catch ex As Exception

            AddError("AddressBookDlg- adding license operation failed." & "|" & ex.Message)

        Finally

            LicenceDlg = Nothing
            StopTimer = False
            ' The edition is re-checked on every path, whether the key was saved, rejected or
            ' cancelled.
            CheckCurrentEdition()
            NotBusy()

        End Try

    End Sub

    Private Sub HelpMenuLicenceAdvert_Click(sender As Object, e As EventArgs) Handles HelpMenuLicenceAdvert.Click

        Dim LicenceDlg As ClassLicence = Nothing

        StopTimer = True

        Try
            LicenceDlg = New ClassLicence(LogActivity)
            If LicenceDlg Is Nothing Then Return

            ' For any language other than French, BuyAdress is passed as Nothing.
            Dim Adress As String = Nothing
            If isFrenchLanguage() Then
                Adress = "https://" & GetMessage(100) & "/ContactManager/licence.html"

            End If

            'Create a new key
            If Not LicenceDlg.GetDialog(AddUser:=True,
                                       AddDemo:=True,
                                       CancelAdvert:=True,
                                       RemoveDurationProtection:=False,
                                       VersionMention:=" Freeware",
                                       BuyAdress:=Adress) Then Return

            'Record licence
            If Not LicenceDlg.SaveKeys(DocumentsMainDir & "Licence.lic") Then
                AddError("Unable to record Licence file. Please check destination authorization: " & DocumentsMainDir)
                Return
            End If

            'Record preference
            SetPreferences("Label" & 1, LicenceDlg.CustomerLabel1, "Licence")
            ' The labels are read from LicenceDlg itself, and currentLicence is not reopened from
            ' the saved file in this handler.
            SetPreferences("Label" & 2, LicenceDlg.CustomerLabel2, "Licence")

            ' Advertising is switched off only after the key file has been saved; every earlier
            ' Return leaves AdvertizingView as it was.
            AdvertizingView = False


        Catch ex As Exception

            AddError("AddressBookDlg- opening advertizing licence key file operation failed." & "|" & ex.Message, True)

        Finally

            ' DisplayAdvert runs on every path, cancel included, so the advert area is redrawn
            ' from the current AdvertizingView value.
            DisplayAdvert()
            LicenceDlg = Nothing
            StopTimer = False

        End Try

    End Sub

    Private Sub HelpMenuManual_Click(sender As Object, e As EventArgs) Handles HelpMenuManual.Click

        Try

            ' Help opens without raising StopTimer, unlike the About handlers.
            AddressBookGeneric.DisplayHelp()

        Catch ex As Exception

            AddError("AddressBookDlg- opening manual view operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub HelpMenuAbout_Click(sender As Object, e As EventArgs) Handles HelpMenuAbout.Click

        Try

            ' Raised inside Try here, but the Finally still clears it, so the effect matches
            ' handlers that raise it before Try.
            StopTimer = True

            AddressBookGeneric.DisplayAbout()

        Catch ex As Exception

            AddError("AddressBookDlg- loading about window operation failed." & "|" & ex.Message)

        Finally

            StopTimer = False

        End Try

    End Sub

    Private Sub ToolApplicationExit_Click(sender As Object, e As EventArgs) Handles ToolApplicationExit.Click

        Try

            ExitProgram()

        Catch ex As Exception

            AddError("AddressBookDlg- exit program from button operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' This handler is bound to ToolApplicationQuit and ToolButtonQuit, despite its name.
    ''' ToolApplicationClose is bound to ToolBaseClose_Click, which closes the database instead.
    ''' </summary>
    Private Sub ToolApplicationClose_Click(sender As Object, e As EventArgs) Handles ToolApplicationQuit.Click, ToolButtonQuit.Click

        Try

            CloseAddressBookDialog()

        Catch ex As Exception

            AddError("AddressBookDlg- close application operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' New, open and close each delegate fully; the wrapper only logs an exception message with the
    ''' operation name.
    ''' </summary>
    Private Sub ToolBaseNew_Click(sender As Object, e As EventArgs) Handles ToolApplicationNew.Click

        Try

            NewDataBase()

        Catch ex As Exception

            AddError("AddressBookDlg- newing database operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ToolBaseOpen_Click(sender As Object, e As EventArgs) Handles ToolApplicationOpen.Click

        Try

            OpenDataBase()

        Catch ex As Exception

            AddError("AddressBookDlg- opening database operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ToolBaseClose_Click(sender As Object, e As EventArgs) Handles ToolApplicationClose.Click

        Try

            CloseDataBase()

        Catch ex As Exception

            AddError("AddressBookDlg- closing database operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub DisplayProperties()

        Try

            StopTimer = True

            ' Nothing is reloaded unless a book is open and its Display call returns True.
            If TheAddressBook Is Nothing Then Return
            If Not TheAddressBook.Display() Then Return

            ' Held True for the whole reload and cleared in Finally on every path, including an
            ' exception part-way through the pages.
            LOADING_DATABASE = True

            'Upgrade addressbook 
            Busy()

            ' Labels are applied before the pages reload, so the refreshed pages read the current
            ' customer labels.
            If currentLicence IsNot Nothing Then TheAddressBook.SetLicenseToProperties(currentLicence.CustomerLabel1, currentLicence.CustomerLabel2)

            'Update Contact
            'Update main categories & select main category
            Busy(GetFormMessage(TheFormName, 13) & " " & TabPageContact.Text)
            ' For each page the category list is rebuilt before the main category is selected, and
            ' the saved grid sort is applied last, after the selection has refilled the grid.
            ' Pages run in the order Contact, Company, Invoice, Product, each announced by form
            ' message 13 plus the tab caption.
            SetContactCategories()
            SetContactCategory(True)

            ReadSortConfDGV(DataGridContact)

            'Update Company
            'Update main categories & select main category
            Busy(GetFormMessage(TheFormName, 13) & " " & TabPageCompany.Text)
            SetCompanyCategories()
            SetCompanyCategory(True)

            ReadSortConfDGV(DataGridCompany)

            'Update Invoice
            'Update main categories & select main category
            Busy(GetFormMessage(TheFormName, 13) & " " & TabPageInvoice.Text)
            SetInvoiceCategories()
            SetInvoiceCategory(True)

            ReadSortConfDGV(DataGridInvoice)

            'Update product
            'Update main categories & select main category
            Busy(GetFormMessage(TheFormName, 13) & " " & TabPageProduct.Text)
            SetProductCategories()
            SetProductCategory(True)

            ReadSortConfDGV(DataGridProduct)

            ' Each table reload sets the menus of its own page: the shown page's are set again.
            TabDatabaseSelected(TabDatabase.SelectedTab)

        Catch ex As Exception

            AddError("AddressBookDlg- setting properties window operation failed." & "|" & ex.Message)

        Finally

            StopTimer = False
            LOADING_DATABASE = False
            NotBusy()

        End Try

    End Sub

    Private Sub ToolApplicationProperties_Click(sender As Object, e As EventArgs) Handles ToolApplicationProperties.Click

        Try

            ' All the work and its own error handling sit in DisplayProperties; this wrapper only
            ' catches what escapes it.
            DisplayProperties()

        Catch ex As Exception

            AddError("AddressBookDlg- displaying properties window operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ToolApplicationOutlookSync_Click(sender As Object, e As EventArgs) Handles ToolApplicationOutlookSync.Click

        Try

            Return

        Catch ex As Exception

            AddError("AddressBookDlg- launching outlook sync operation failed." & "|" & ex.Message)

        Finally

            StopTimer = False

        End Try

    End Sub

    Private Sub ToolApplicationPay_Click(sender As Object, e As EventArgs) Handles ToolApplicationPay.Click

        Try

            ' Reuses the help menu's buy handler with the same sender and arguments.
            HelpMenuItemInternetBuy_Click(sender, e)

        Catch ex As Exception

            AddError("AddressBookDlg- launching paypal web site operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ToolApplicationAdvert_Click(sender As Object, e As EventArgs) Handles ToolApplicationAdvert.Click

        Try

            ' Reuses the advert licence handler, so timer pausing, key saving and advert refresh
            ' all happen there.
            HelpMenuLicenceAdvert_Click(sender, e)

        Catch ex As Exception

            AddError("AddressBookDlg- launching advertizing licence window operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ToolApplicationHelp_Click(sender As Object, e As EventArgs) Handles ToolApplicationHelp.Click

        Try

            AddressBookGeneric.DisplayHelp()

        Catch ex As Exception

            AddError("AddressBookDlg- loading help browser operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ToolApplicationAbout_Click(sender As Object, e As EventArgs) Handles ToolApplicationAbout.Click

        Try

            StopTimer = True

            AddressBookGeneric.DisplayAbout()

        Catch ex As Exception

            AddError("AddressBookDlg- loading about window operation failed." & "|" & ex.Message)

        Finally

            StopTimer = False

        End Try

    End Sub

    Private Sub ToolApplicationRelease_Click(sender As Object, e As EventArgs) Handles ToolApplicationRelease.Click

        StopTimer = True

        Try

            ' LogActivity is passed so the release check can log through the same activity log.
            AddressBookGeneric.DisplayCheckRelease(LogActivity)

        Catch ex As Exception

            AddError("AddressBookDlg- displaying new release dialog operation failed." & "|" & ex.Message)

        Finally

            StopTimer = False

        End Try

    End Sub

    Private Sub TimerInstant_Tick(sender As Object, e As EventArgs) Handles TimerInstant.Tick

        Try

            ' Ticks that arrive while a dialog holds StopTimer are not counted.
            If StopTimer Then Return

            LogIt("Timer checking: " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)

            ' Tag is the inactivity counter. An unset Tag converts to 0, so the first counted tick
            ' stores 1.
            TimerInstant.Tag = CType(TimerInstant.Tag, Integer) + 1

            ' Closing needs the AutomaticClose preference (default True, Global section) and a
            ' count of at least AutomaticCloseDuration (default 6). With the defaults and an unset
            ' Tag, the sixth counted tick closes the database.
            If GetPreferences("AutomaticClose", True, "Global") AndAlso
                    CType(TimerInstant.Tag, Integer) >= GetPreferences("AutomaticCloseDuration", 6) Then

                LogIt("Database autoclosing due over time program inactivation: " & TimerInstant.Tag.ToString)

                ' The timer is disabled before CloseDataBase, so no further tick can start a
                ' second close, and the counter is reset to 1.
                TimerInstant.Enabled = False
                TimerInstant.Tag = 1

                CloseDataBase()

            End If

        Catch ex As Exception

            AddError("AddressBookDlg- checking time status operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ButtonStatusAlert_Click(sender As Object, e As EventArgs) Handles ButtonStatusAlert.Click

        StopTimer = True

        Try

            DialogMessage(GetFormMessage(TheFormName, 42))

        Catch ex As Exception

            AddError("AddressBookDlg- status alert displaying operation failed." & "|" & ex.Message)

        Finally

            StopTimer = False

        End Try

    End Sub

    Private Sub ButtonStatusError_Click(sender As Object, e As EventArgs) Handles ButtonStatusError.Click

        StopTimer = True

        Try

            ' After the list is shown, the button stays enabled only while stateErrorList is True.
            ' With no list at all, it is disabled.
            If theErrorList IsNot Nothing Then

                theErrorList.Display()
                ButtonStatusError.Enabled = theErrorList.stateErrorList

            Else

                ButtonStatusError.Enabled = False

            End If

        Catch ex As Exception

            AddError("AddressBookDlg- displaying status Error operation failed." & "|" & ex.Message)

        Finally

            StopTimer = False

        End Try

    End Sub

    Private Sub ButtonStatusOptionsDisplay_Click(sender As Object, e As EventArgs) Handles ButtonStatusOptionsDisplay.Click

        Busy()
        StopTimer = True
        ' Holds an options dialog despite its name. It is declared outside Try so that Finally can
        ' dispose it.
        Dim LicenceDlg As AddressBookOptions = Nothing

        Try
            LicenceDlg = New AddressBookOptions(DocumentsMainDir, False, LogActivity, False)

            If LicenceDlg IsNot Nothing Then

                Dim Advert As String = Nothing
                ' The help button is shown only for French, because Advert stays Nothing otherwise
                ' and Len of Nothing is 0.
                If isFrenchLanguage() Then Advert = "https://" & GetMessage(100) & "/ContactManager/option.html"
                If Len(Advert) > 0 Then
                    LicenceDlg.ButtonHelp.Tag = Advert
                    LicenceDlg.ButtonHelp.Visible = True

                End If

                'Record current language currentCountry
                Dim storeCountry As String = currentLanguage.currentCountry

                ' The country is stored before this modal call, so a change of language in the
                ' dialog can be detected afterwards.
                LicenceDlg.ShowDialog()

                ' Colours and grid style are reapplied after every close of the dialog, whether or
                ' not anything changed.
                Dim backgroundColor As Color = AddressBookGeneric.GetBackgroundColor()
                ChartContact.BackColor = backgroundColor
                ChartCompany.BackColor = backgroundColor
                ChartInvoice.BackColor = backgroundColor
                ChartProspect.BackColor = backgroundColor
                ChartProduct.BackColor = backgroundColor

                SetGridDataStyle()

                'Reload current language
                If currentLanguage.currentCountry <> storeCountry Then

                    Busy()

                    ' A failed label reload is logged but does not stop the rest of the language
                    ' switch. The grids, metrics and selected cards are then refreshed in turn.
                    If Not ReadLabelWindow(Me, components) Then AddError("AddressBookDlg- Unable to read new labels' language." & "|" & currentLanguage.currentCountry)
                    SetTitleMainForm()

                    'Update metrics
                    'Contact
                    ContactTableSwitchLanguage(DataGridContact)

                    'Company
                    CompanyTableSwitchLanguage(DataGridCompany)

                    'Product
                    ProductTableSwitchLanguage(DataGridProduct)

                    'Invoice
                    InvoiceTableSwitchLanguage(DataGridInvoice)

                    'Display labels
                    SetProductMetrics(True)
                    SetProspectMetrics(True)
                    SetInvoiceMetrics(True)
                    SetCompanyMetrics(True)
                    SetContactMetrics(True)

                    'Selection changed (the cards of an open book)
                    If TheAddressBook IsNot Nothing Then
                        ' The cards are refreshed only when a book is open, since they show the
                        ' current rows of each grid.
                        ContactSelectionChanged()
                        CompanySelectionChanged()
                        ProductSelectionChanged()
                        InvoiceSelectionChanged()
                    End If

                End If

            End If

        Catch ex As Exception

            AddError("AddressBookDlg- loading options software operation failed." & "|" & ex.Message)

        Finally

            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' on every path.
            If LicenceDlg IsNot Nothing Then LicenceDlg.Dispose()
            LicenceDlg = Nothing
            StopTimer = False
            NotBusy()

        End Try

    End Sub

    Private Sub ButtonStatusTraceDisplay_Click(sender As Object, e As EventArgs) Handles ButtonStatusTraceDisplay.Click

        Try

            StopTimer = True
            ' A False result is only logged; the handler still clears StopTimer in Finally.
            If Not DisplayLog() Then LogIt("Unable to display correctly logs Window.")

        Catch ex As Exception

            AddError("AddressBookDlg- displaying logs Window operation failed." & "|" & ex.Message)

        Finally

            StopTimer = False

        End Try

    End Sub

    Private Sub ButtonStatusOpenLastFile_Click(sender As Object, e As EventArgs) Handles ButtonStatusOpenLastFile.Click

        Try

            ' The checked state is toggled in code and saved together with the current
            ' DefaultDataBase, so the database open at the time of the click becomes the one
            ' reopened at start-up.
            ButtonStatusOpenLastFile.Checked = Not ButtonStatusOpenLastFile.Checked
            SetPreferences("AutomaticOpenLastDatabase", ButtonStatusOpenLastFile.Checked)
            SetPreferences("LastDatabase", DefaultDataBase)

        Catch ex As Exception

            AddError("AddressBookDlg- setting open last password file operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ButtonStatusMyDocuments_Click(sender As Object, e As EventArgs) Handles ButtonStatusMyDocuments.Click

        Try

            'Select folder
            If ButtonStatusMyDocuments.Checked Then

                'Wanted user documents path 
                Dim DirTemp As String = LabelStatusDir.Text
                ' The folder picker starts in the folder of the open database, or in the status
                ' label's path when none is open.
                If Len(DefaultDataBase) > 0 Then DirTemp = Path.GetDirectoryName(DefaultDataBase)

                Dim Dir As String = DialogFolderSelect(Nothing, , DirTemp,, LogActivity)
                ' Cancelling the picker leaves the directory, the checked state and the
                ' preferences unchanged.
                If Len(Dir) <= 0 Then Return

                'record
                DocumentsMainDir = Dir

            Else
                'Set path
                DocumentsMainDir = GetDocumentsPath(False)

            End If

            ' The later concatenations, such as DocumentsMainDir & "Log", depend on the value
            ' CheckPath returns.
            DocumentsMainDir = CheckPath(DocumentsMainDir)

            'Change the path of log
            ChangeLogDirectory(DocumentsMainDir & "Log", False, GetPreferences("BackupFolder", DocumentsMainDir & "Backup", "Backup"))

            'Record preference
            ButtonStatusMyDocuments.Checked = Not ButtonStatusMyDocuments.Checked
            ' The checked state is stored under the button's own Name, after being toggled to
            ' reflect the directory just chosen.
            SetPreferences(ButtonStatusMyDocuments.Name, ButtonStatusMyDocuments.Checked)
            SetPreferences("DefaultMainDirectory", DocumentsMainDir)

            ' The status label shows the checked directory, the same value that was saved as
            ' DefaultMainDirectory.
            LabelStatusDir.Text = DocumentsMainDir

        Catch ex As Exception

            AddError("AddressBookDlg- setting MyDocuments operation failed: " & DocumentsMainDir & "|" & ex.Message)

        End Try

    End Sub

End Class
