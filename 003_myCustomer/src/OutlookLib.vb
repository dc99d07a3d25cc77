' Moves contact data between the application's address book and the default Outlook Contacts
' folder through Office interop, and reports installed Office programs from the registry. Each
' public routine starts its own Outlook.Application, opens the default contacts folder and records
' failures in ErrorListMgnt instead of throwing, returning False or Nothing. Imports go through
' SetContactFromOutlook or SetCompanyFromOutlook, exports through SetOutlookFromContact, and
' OutlookSyncContact chooses the direction by modification date. Both directions match phones,
' addresses, e-mails and custom details by the same LanguageMgnt labels, so a label changed on one
' side must be changed on the other.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Imports vb = Microsoft.VisualBasic
Imports LibraryTool
Imports LibraryGlobal

Public Module OutlookLib


    ''' <summary>
    ''' Prefix for every log line and error entry written by the module-level routines, so an entry
    ''' can be traced back here; the nested ClassOfficeVersion uses its own Me.InfoLabel instead.
    ''' </summary>
    Private Const InfoLabel As String = "OutlookContact"

    ''' <summary>
    ''' Writes an Information entry through LogEventManagement and skips empty text; Len of Nothing
    ''' is 0, so Nothing is skipped too. If the logging itself throws, the failure becomes an
    ''' ErrorListMgnt entry rather than an exception, so callers can log from inside their own Catch
    ''' blocks without raising a new error. displayIt is passed straight through to WriteTheLog.
    ''' </summary>
    Private Sub logIt(ByVal theInformation As String, Optional displayIt As Boolean = False)
        Try
            If Len(theInformation) > 0 Then
                LogEventManagement.WriteTheLog(theInformation, InfoLabel, displayIt, , System.Diagnostics.EventLogEntryType.Information)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding log information operation failed: " & theInformation & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether an Outlook.Application can be created on this machine. The constructor is
    ''' the real test: when Outlook is missing or its COM registration fails it throws, the Catch
    ''' logs the message and the result stays False. The Else branch only covers a constructor that
    ''' returns Nothing.
    ''' </summary>
    Public Function IsMsOutlookAccess(Optional addWaitTime As Boolean = False) As Boolean
        IsMsOutlookAccess = False
        Try
            ' With addWaitTime, pending window messages are handled first and the thread then
            ' pauses 300 ms before the probe, which blocks the calling UI thread for that time.
            If addWaitTime Then
                Application.DoEvents()
                Threading.Thread.Sleep(300)
            End If
            Dim ol As Outlook._Application = New Outlook.Application()
            If Not ol Is Nothing Then
                IsMsOutlookAccess = True
            Else
                logIt("Check - allocating new Outlook object operation failed.")
            End If
        Catch ex As Exception
            logIt("Check - checking outlook access operation failed." & "|" & ex.Message)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Collects the companies' stored Outlook entry IDs into contactList, then walks the default
    ''' contacts folder and tests each item with the company-only rule that DisplayOutlookImport
    ''' uses. The category lists and logActivity have the same shape as in that routine. Any failure
    ''' to read the address book, start Outlook or open the folder is recorded in ErrorListMgnt.
    ''' </summary>
    Public Function OutlookSync(ByRef theAddressBook As AddressBookManager _
                                , ByRef v2ContactCategories As List(Of String), ByRef v2CompanyCategories As List(Of String), Optional logActivity As Boolean = False) As Boolean
        OutlookSync = False
        Dim off As Outlook._Application = Nothing
        Dim oFolder As Outlook.MAPIFolder = Nothing
        Try
            ' Name-case preferences, each True when unset; DisplayOutlookImport reads the same two
            ' keys and passes them to the converters.
            Dim blnNameLastName As Boolean = PreferencesMgnt.GetPreferences("Lastname", True)
            Dim blnNameFirstName As Boolean = PreferencesMgnt.GetPreferences("Firstname", True)
            Dim contactList As New Dictionary(Of String, String)
            ' Column names id, created and changed handed to GetAttributeAndValueList together
            ' with the /Root/Company path and the Outlook EntryID attribute; contactList is filled
            ' by that call.
            Dim listColumnsThere As New Collection
            listColumnsThere.Add("id")
            listColumnsThere.Add("created")
            listColumnsThere.Add("changed")
            If Not theAddressBook.GetAttributeAndValueList(XmlDataMgnt.CheckXmlPath("/Root/Company"), XmlDataMgnt.CheckXmlPath("Outlook") & "EntryID", contactList, listColumnsThere) Then
                ' A failed lookup is recorded and contactList dropped, but the routine still goes
                ' on to open Outlook instead of stopping here.
                ErrorListMgnt.AddError(InfoLabel & "- building contact list with Outlook id operation failed." & ErrorListMgnt.cTagLimit & "Unable to sync Outlook data with database.")
                contactList = Nothing
            End If

            off = New Outlook.Application()
            If off Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to sync Outlook data.")
                Exit Function
            End If

            ' GetDefaultFolder returns only the profile's default Contacts folder; every folder
            ' scan in this module works on that folder alone, while GetItemFromID with a store ID
            ' can reach an item elsewhere.
            oFolder = off.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            If oFolder Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- opening Outlook session operation failed." & ErrorListMgnt.cTagLimit & "Unable to sync Outlook data.")
                Exit Function
            End If

            ' The loop variable is typed ContactItem, so a folder entry of another kind, such as a
            ' distribution list, fails the conversion and throws; the outer Catch records one
            ' error and the walk stops there. The same holds for each typed For Each over
            ' oFolder.Items in this module.
            For Each oContact As Outlook.ContactItem In oFolder.Items
                ' VB And evaluates every operand. Company-only means a non-empty CompanyName with
                ' an empty LastNameAndFirstName and a company store present: an item with company
                ' "Shop" and no names passes, while the same item with a first name does not.
                If Len(oContact.CompanyName) > 0 And Len(oContact.LastNameAndFirstName) <= 0 And Not theAddressBook.theCompanies Is Nothing Then

                End If
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- synchronizing outlook data operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
        Finally
            ' Setting the locals to Nothing only drops the managed references; the COM objects are
            ' released when the runtime collects their wrappers.
            off = Nothing
            oFolder = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows the import dialog and, on OK, imports either every item of the default contacts folder
    ''' or only the rows checked in the dialog. Each item becomes a company or a contact, is tagged
    ''' with its store ID and handed to the matching store's Import; each store that accepted at
    ''' least one record is saved once after the walk. The result is True when at least one record
    ''' was accepted and its store's Save was called. Category names met on the items are added to
    ''' the ByRef category lists.
    ''' </summary>
    Public Function DisplayOutlookImport(ByRef theAddressBook As AddressBookManager _
                                         , ByRef v2ContactCategories As List(Of String), ByRef v2CompanyCategories As List(Of String), Optional logActivity As Boolean = False) As Boolean
        DisplayOutlookImport = False
        Dim outlookList As AddressBookOutlookImport = Nothing
        Dim off As Outlook._Application = Nothing
        Dim oFolder As Outlook.MAPIFolder = Nothing
        Dim blnContact As Boolean = False
        Dim blnCompany As Boolean = False
        ' blnContact and blnCompany decide which stores get saved; blnSavedOne is the result and
        ' ends True exactly when one of them is True, because the save block below sets it as
        ' well.
        Dim blnSavedOne As Boolean = False
        Dim theBusy As DialogBusy = Nothing

        ' Used only when logActivity is set: theImportedList remembers each EntryID seen in this
        ' pass and indexEntry counts repeats, so the log shows "(2)" for the second duplicate
        ' found. Duplicates are still imported; the list only feeds the log.
        Dim theImportedList As List(Of String) = Nothing
        Dim indexEntry As Integer = 0

        Try
            ' The database object and its contact store must both exist; the company store may be
            ' absent, in which case company-only items are imported as contacts.
            If theAddressBook Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- displaying Outlook import dialog operation failed." & ErrorListMgnt.cTagLimit & "Unable to import data without allocated database.")
                Exit Function
            End If

            If theAddressBook.theContacts Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- displaying Outlook import dialog operation failed." & ErrorListMgnt.cTagLimit & "Unable to import data to empty Contact database.")
                Exit Function
            End If

            outlookList = New AddressBookOutlookImport(logActivity)
            If outlookList Is Nothing Then Exit Function

            Dim lnk As String = Nothing
            ' Set Help link
            If LanguageMgnt.isFrenchLanguage() Then lnk = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL) & "/ContactManager/importOutlook.html"
            If Len(lnk) > 0 Then
                outlookList.ButtonHelp.Tag = lnk
                outlookList.ButtonHelp.Visible = True
            End If

            ' Nothing is imported unless the dialog closes with OK; a cancelled dialog returns
            ' False after the Finally cleanup.
            If outlookList.ShowDialog = DialogResult.OK Then
                BusyMgnt.Busy(LanguageMgnt.GetMessage(37) & "...")
                ' Passed to the converters as majName and majLetter: the first upper-cases the
                ' last name, the second title-cases the first, middle and nick names.
                Dim blnNameLastName As Boolean = PreferencesMgnt.GetPreferences("Lastname", True)
                Dim blnNameFirstName As Boolean = PreferencesMgnt.GetPreferences("Firstname", True)
                ' Two modes: the radio button imports the whole default folder, otherwise only
                ' checked rows are imported; with neither, nothing is imported and the result is
                ' False.
                If outlookList.RadioButtonAll.Checked Then
                    ' The busy window is shown modeless so the loop keeps running; it is disposed
                    ' in Finally whatever path the routine takes.
                    theBusy = New DialogBusy(logActivity)
                    If Not theBusy Is Nothing Then theBusy.Show()
                    off = New Outlook.Application()
                    If off Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- allocating new MS Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to import the Outlook data.")
                        Exit Function
                    End If

                    oFolder = off.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
                    If oFolder Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- opening MS Outlook session operation failed." & ErrorListMgnt.cTagLimit & "Unable to import all Outlook data.")
                        Exit Function
                    End If
                    If Not theBusy Is Nothing Then
                        ' Blocks style with Maximum equal to the folder's item count, so the bar
                        ' advances one step per item; with 250 items the label for the third reads
                        ' "3/250" followed by that item's trimmed last name, first name and
                        ' company.
                        theBusy.theProgressBar.Style = ProgressBarStyle.Blocks
                        theBusy.theProgressBar.Minimum = 0
                        theBusy.theProgressBar.Maximum = oFolder.Items.Count
                    End If
                    For Each oContact As Outlook.ContactItem In oFolder.Items
                        If logActivity Then
                            If theImportedList Is Nothing Then theImportedList = New List(Of String)
                            If theImportedList.Contains(oContact.EntryID) Then
                                indexEntry += 1
                                logIt("MS Outlook Contact ID already exist in list (" & indexEntry & ") = [" & oContact.EntryID & "]")

                            Else
                                theImportedList.Add(oContact.EntryID)
                            End If
                        End If
                        If Not theBusy Is Nothing Then
                            theBusy.theProgressBar.Value += 1

                            theBusy.LabelInfoMsg.Text = theBusy.theProgressBar.Value & "/" & theBusy.theProgressBar.Maximum & vbCrLf & Trim(oContact.LastName & " " & oContact.FirstName & " " & oContact.CompanyName) & "..."
                        End If

                        ' Same company-only test as in OutlookSync. When theCompanies is Nothing,
                        ' even a company-only item falls to the contact branch, where
                        ' SetContactFromOutlook fills the last name from the company name.
                        If Len(oContact.CompanyName) > 0 And Len(oContact.LastNameAndFirstName) <= 0 And Not theAddressBook.theCompanies Is Nothing Then
                            Dim newCompany As ClassCompanyView = SetCompanyFromOutlook(oContact, v2CompanyCategories, blnNameLastName, blnNameFirstName, logActivity)
                            If newCompany Is Nothing Then
                                ErrorListMgnt.AddError(InfoLabel & "- converting selected Outlook item operation failed: " & oContact.CompanyName & ErrorListMgnt.cTagLimit & "Unable to build new company from selected Outlook data.")
                                ' A conversion failure skips only this item; the error entry names
                                ' the company and the walk continues with the next item.
                                Continue For
                            End If
                            ' The folder's StoreID is kept with the new record so later lookups
                            ' can call GetItemFromID with both IDs instead of scanning the folder.
                            newCompany.OutlookStoreID = oFolder.StoreID
                            ' An Import refusal is only logged, not added to ErrorListMgnt, and
                            ' leaves the flags untouched; if every Import is refused nothing is
                            ' saved and the result is False.
                            If Not theAddressBook.theCompanies.Import(newCompany) Then
                                logIt("Unsuccessful of Company values adding from Oulook item.")
                            Else

                                blnCompany = True
                                blnSavedOne = True
                            End If
                        Else
                            Dim newContact As ClassContactView = SetContactFromOutlook(oContact, v2ContactCategories, blnNameLastName, blnNameFirstName, logActivity)
                            If newContact Is Nothing Then
                                ErrorListMgnt.AddError(InfoLabel & "- converting selected Outlook item operation failed." & ErrorListMgnt.cTagLimit & "Unable to build new contact from selected Outlook data.")
                                Continue For
                            End If
                            newContact.OutlookStoreID = oFolder.StoreID
                            If Not theAddressBook.theContacts.Import(newContact) Then
                                logIt("Unsuccessful of Contact values adding from Oulook item.")
                            Else

                                blnContact = True
                                blnSavedOne = True
                            End If
                        End If

                    Next
                ElseIf outlookList.ListOutlookContact.CheckedItems.Count > 0 Then
                    ' Checked-rows mode uses its own busy window, shown the same way as in the
                    ' full-folder mode.
                    theBusy = New DialogBusy(logActivity)
                    If Not theBusy Is Nothing Then theBusy.Show()
                    off = New Outlook.Application()
                    If off Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to import the selected Outlook data.")
                        Exit Function
                    End If
                    If Not theBusy Is Nothing Then
                        theBusy.theProgressBar.Style = ProgressBarStyle.Blocks
                        theBusy.theProgressBar.Minimum = 0
                        ' Here Maximum is the number of checked rows, not the folder size.
                        theBusy.theProgressBar.Maximum = outlookList.ListOutlookContact.CheckedItems.Count
                    End If
                    ' Each row must carry the item's EntryID in Tag and its StoreID in
                    ' SubItems(1).Tag, the layout SetListViewFromOutlookContactList writes; rows
                    ' missing either ID are reported by their display text and skipped.
                    For Each it As ListViewItem In outlookList.ListOutlookContact.CheckedItems
                        If Not theBusy Is Nothing Then
                            theBusy.theProgressBar.Value += 1
                            theBusy.LabelInfoMsg.Text = theBusy.theProgressBar.Value & "/" & theBusy.theProgressBar.Maximum & vbCrLf & Trim(it.Text & " " & it.SubItems(1).Text & " " & it.SubItems(2).Text) & "..."
                        End If

                        If it.Tag Is Nothing Or it.SubItems(1).Tag Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- Outlook item ID is empty: " & it.Text & ErrorListMgnt.cTagLimit & "Unable to import this data from Outlook.")
                        Else
                            ' GetItemFromID opens the item directly in the given store. DirectCast
                            ' throws when the item is not a ContactItem; that exception leaves the
                            ' loop through the outer Catch, so the Save calls below are not
                            ' reached in this run.
                            Dim olc As Outlook.ContactItem = DirectCast(off.Session.GetItemFromID(it.Tag.ToString(), it.SubItems(1).Tag.ToString()), Outlook.ContactItem)
                            If olc Is Nothing Then
                                ErrorListMgnt.AddError(InfoLabel & "- opening selected Outlook contact operation failed." & "Unable to import this data from Outlook.")
                                Continue For
                            Else
                                ' In this mode the company decision uses the row's ImageKey
                                ' "Company", set by the list builder from the same field test,
                                ' rather than reading the item's fields again.
                                If it.ImageKey = "Company" And Not theAddressBook.theCompanies Is Nothing Then
                                    Dim newCompany As ClassCompanyView = SetCompanyFromOutlook(olc, v2CompanyCategories, blnNameLastName, blnNameFirstName, logActivity)
                                    If newCompany Is Nothing Then
                                        ErrorListMgnt.AddError(InfoLabel & "- converting selected Outlook data operation failed: " & it.Text & ErrorListMgnt.cTagLimit & "Unable to build new company from selected Outlook data: " & it.Tag.ToString())
                                        Continue For
                                    End If
                                    ' The store ID comes from the row tag here, which is the store
                                    ' the item was opened from.
                                    newCompany.OutlookStoreID = it.SubItems(1).Tag.ToString()

                                    If Not theAddressBook.theCompanies.Import(newCompany) Then
                                        logIt("Unsuccessful of Company values adding from Oulook item.")
                                    Else

                                        blnCompany = True

                                    End If
                                Else
                                    Dim newContact As ClassContactView = SetContactFromOutlook(olc, v2ContactCategories, blnNameLastName, blnNameFirstName, logActivity)
                                    If newContact Is Nothing Then
                                        ErrorListMgnt.AddError(InfoLabel & "- converting selected Outlook data operation failed: " & it.Text & ErrorListMgnt.cTagLimit & "Unable to build new contact from selected Outlook data: " & it.Tag.ToString())
                                        Continue For
                                    End If
                                    newContact.OutlookStoreID = it.SubItems(1).Tag.ToString()

                                    If Not theAddressBook.theContacts.Import(newContact) Then
                                        logIt("Unsuccessful of Contact values adding from Oulook item.")
                                    Else

                                        blnContact = True

                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
                ' Each store is saved once after the walk, not per item, and only if it accepted
                ' at least one record; the busy label shows a localized message meanwhile.
                If blnContact Then
                    If Not theBusy Is Nothing Then theBusy.LabelInfoMsg.Text = LanguageMgnt.GetMessage(58)
                    theAddressBook.theContacts.Save()
                    blnSavedOne = True
                End If
                If blnCompany Then
                    If Not theBusy Is Nothing Then theBusy.LabelInfoMsg.Text = LanguageMgnt.GetMessage(58)
                    theAddressBook.theCompanies.Save()
                    blnSavedOne = True
                End If
            End If

            DisplayOutlookImport = blnSavedOne

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying import outlook dialog operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
        Finally
            ' Finally also runs on each Exit Function inside Try, so the busy window and the
            ' dialog are disposed on early failures as well as on success.
            If Not theBusy Is Nothing Then theBusy.Dispose()
            theBusy = Nothing
            If Not outlookList Is Nothing Then outlookList.Dispose()
            outlookList = Nothing
            off = Nothing
            oFolder = Nothing
            theImportedList = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens the Outlook form of one contact. With a store ID the item is fetched directly; without
    ''' one the default contacts folder is scanned for a matching EntryID, a walk that grows with
    ''' the folder. Display(True) is modal, so the call returns only once the user closes the form.
    ''' The result is True only when a form was shown; an ID not found in the scan returns False
    ''' with no error entry.
    ''' </summary>
    Public Function DispayOutlookContact(ByVal contactId As String _
                                     , Optional storeId As String = Nothing) As Boolean
        DispayOutlookContact = False
        Dim outlookList As AddressBookOutlookImport = Nothing
        Dim off As Outlook._Application = Nothing
        Dim oFolder As Outlook.MAPIFolder = Nothing
        Try

            ' vb.Len treats Nothing as empty, so a missing ID is rejected here before Outlook is
            ' started.
            If vb.Len(contactId) <= 0 Then
                ErrorListMgnt.AddError(InfoLabel & "- unable to display MS Outlook contact with empty Id.")
                Exit Function
            End If

            off = New Outlook.Application()
            If off Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new MS Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to display the contact.")
                Exit Function
            End If

            ' The folder is opened even when a store ID is given; failing to open it stops the
            ' call in both cases.
            oFolder = off.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            If oFolder Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- opening MS Outlook session operation failed." & ErrorListMgnt.cTagLimit & "Unable to display the contact.")
                Exit Function
            End If

            If Len(storeId) > 0 Then
                Dim olc As Outlook.ContactItem = DirectCast(off.Session.GetItemFromID(contactId, storeId), Outlook.ContactItem)
                If olc Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- opening selected Outlook contact operation failed." & "Unable to display it from MS Outlook.")
                    Exit Function
                End If
                olc.Display(True)
                DispayOutlookContact = True
            Else
                For Each it As Outlook.ContactItem In oFolder.Items
                    If it.EntryID = contactId Then
                        it.Display(True)
                        DispayOutlookContact = True
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying MS Outlook contact dialog operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
        Finally

            If Not outlookList Is Nothing Then outlookList.Dispose()
            outlookList = Nothing
            off = Nothing
            oFolder = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lets the user pick one Outlook entry and turns it into a new contact view returned through
    ''' theContact. The dialog is switched to single selection and only the first selected row is
    ''' used. The item always goes through the contact converter, so a company-only entry yields a
    ''' contact whose last name is the company name. On success theContact is replaced by a fresh
    ''' object, not merged into the one passed in.
    ''' </summary>
    Public Function DisplayOutlookImportOne(ByRef theContact As ClassContactView _
                                              , Optional logActivity As Boolean = False) As Boolean
        DisplayOutlookImportOne = False
        Dim outlookList As AddressBookOutlookImport = Nothing
        Dim off As Outlook._Application = Nothing
        Dim oFolder As Outlook.MAPIFolder = Nothing
        Try
            ' A caller passing Nothing gets back an empty view even when the dialog is cancelled
            ' or nothing is selected.
            If theContact Is Nothing Then theContact = New ClassContactView(logActivity)
            If theContact Is Nothing Then Exit Function

            outlookList = New AddressBookOutlookImport(logActivity)
            If outlookList Is Nothing Then Exit Function

            outlookList.multiSelection = False

            If outlookList.ShowDialog = DialogResult.OK Then
                ' OK with no row selected ends quietly with False and no error entry.
                If outlookList.ListOutlookContact.SelectedItems.Count > 0 Then
                    Dim it As ListViewItem = outlookList.ListOutlookContact.SelectedItems.Item(0)
                    If it.Tag Is Nothing Or it.SubItems(1).Tag Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- Outlook item ID is empty: " & it.Text & ErrorListMgnt.cTagLimit & "Unable to import the selectied data from MS Outlook.")
                        Exit Function
                    End If
                    off = New Outlook.Application()
                    If off Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- allocating new MS Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to import the selected MS Outlook data.")
                        Exit Function
                    End If

                    oFolder = off.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
                    If oFolder Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- opening MS Outlook session operation failed." & ErrorListMgnt.cTagLimit & "Unable to import the selected MS Outlook data.")
                        Exit Function
                    End If

                    Dim olc As Outlook.ContactItem = DirectCast(off.Session.GetItemFromID(it.Tag.ToString(), it.SubItems(1).Tag.ToString()), Outlook.ContactItem)
                    If olc Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- opening selected Outlook contact operation failed." & "Unable to import this selected data from MS Outlook.")
                        Exit Function
                    Else
                        Dim blnNameLastName As Boolean = PreferencesMgnt.GetPreferences("Lastname", True)
                        Dim blnNameFirstName As Boolean = PreferencesMgnt.GetPreferences("Firstname", True)

                        ' Nothing is passed for the category list, so category names gathered from
                        ' the item go to a temporary list and are dropped. When conversion fails,
                        ' theContact itself becomes Nothing for the caller.
                        theContact = SetContactFromOutlook(olc, Nothing, blnNameLastName, blnNameFirstName, logActivity)
                        If theContact Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- importing selected Outlook item operation failed." & ErrorListMgnt.cTagLimit & "Unable to build new contact from selected Outlook data.")
                            Exit Function
                        End If
                        ' The store ID recorded is the default folder's, not the one held in the
                        ' row tag.
                        theContact.OutlookStoreID = oFolder.StoreID

                        DisplayOutlookImportOne = True

                    End If
                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- displaying import MS Outlook Contact dialog operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
        Finally

            If Not outlookList Is Nothing Then outlookList.Dispose()
            outlookList = Nothing
            off = Nothing
            oFolder = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Synchronizes one stored contact with its Outlook item. The contact must hold an Outlook
    ''' entry ID; without one the call returns False with no error entry. The item is found and the
    ''' work handed to the overload that takes the item itself.
    ''' </summary>
    Public Function OutlookSyncContact(ByRef theContact As ClassContactView _
                                  , Optional logActivity As Boolean = False) As Boolean
        OutlookSyncContact = False
        Dim off As Outlook._Application = Nothing
        Dim oFolder As Outlook.MAPIFolder = Nothing
        Try
            If theContact Is Nothing Then Exit Function

            If Len(theContact.OutlookEntryID) <= 0 Then Exit Function

            off = New Outlook.Application()
            If off Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to sync Outlook contact.")
                Exit Function
            End If

            oFolder = off.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            If oFolder Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- opening Outlook session operation failed." & ErrorListMgnt.cTagLimit & "Unable to sync Outlook contact.")
                Exit Function
            End If
            Dim olitem As Outlook.ContactItem = Nothing
            ' A stored store ID lets GetItemFromID open the item directly; without it the default
            ' folder is scanned item by item for the entry ID, so an item kept in another folder
            ' is not found that way.
            If Len(theContact.OutlookStoreID) > 0 Then
                olitem = DirectCast(off.Session.GetItemFromID(theContact.OutlookEntryID, theContact.OutlookStoreID), Outlook.ContactItem)
            Else
                For Each it As Outlook.ContactItem In oFolder.Items
                    If it.EntryID = theContact.OutlookEntryID Then
                        olitem = it
                        Exit For
                    End If
                Next
            End If
            If olitem Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- accessing to Outlook data operation failed." & ErrorListMgnt.cTagLimit & "Outlook contact does not exist, unable to synchronize data with current stored Outlook Id.")
                Exit Function
            Else
                ' Overload resolution picks the form taking a ContactItem as second argument, so
                ' this is not a recursive call.
                OutlookSyncContact = OutlookSyncContact(theContact, olitem, logActivity)
            End If


        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- synchronizing outlook contact operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
        Finally


            off = Nothing
            oFolder = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Chooses the direction by modification time: when the local Changed is later than Outlook's
    ''' LastModificationTime the local data is pushed, otherwise Outlook's is pulled, so equal times
    ''' favour Outlook. For example local 10:05 against Outlook 10:00 compares above zero and
    ''' pushes. A pull copies LastModificationTime into Changed, so two unchanged sides keep pulling
    ''' on each sync.
    ''' </summary>
    Public Function OutlookSyncContact(ByRef contactView As ClassContactView, outlookItem As Outlook.ContactItem _
                                  , Optional logActivity As Boolean = False) As Boolean
        OutlookSyncContact = False
        Try
            If contactView Is Nothing Or outlookItem Is Nothing Then Exit Function
            ' Category names met during a pull go into this local list and are discarded when the
            ' call ends.
            Dim v2Categories As New List(Of String)
            Dim olChanged As Date = outlookItem.LastModificationTime
            If Date.Compare(contactView.Changed, olChanged) > 0 Then
                OutlookSyncContact = SetOutlookFromContact(outlookItem, contactView, logActivity)
            Else
                ' The pull adds Outlook's phones, e-mails and dates to the lists, so the old ones go
                ' first (a birthday already there would make the pull fail).
                If contactView.Contact IsNot Nothing Then contactView.Contact.Phones = Nothing : contactView.Contact.Emails = Nothing : contactView.Contact.Celebration = Nothing
                OutlookSyncContact = SetContactFromOutlook(contactView, outlookItem, v2Categories, PreferencesMgnt.GetPreferences("Lastname", True), PreferencesMgnt.GetPreferences("Firstname", True), logActivity)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- synchronizing local contact and outlook item operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fills a ListView with one row per item of the default contacts folder: last name as text,
    ''' first name and company as subitems, EntryID in Tag and StoreID in the first subitem's Tag,
    ''' the layout the import routines read back. Company-only rows get the "Company" image; contact
    ''' rows get "Female" or "Male" from gender and title. With addGroups rows are placed in five
    ''' named groups; without it company rows are only tinted. The list is hidden while it fills and
    ''' shown again in Finally.
    ''' </summary>
    Public Function SetListViewFromOutlookContactList(ByRef theList As ListView, Optional addGroups As Boolean = False) As Boolean
        SetListViewFromOutlookContactList = False
        Dim off As Outlook._Application = Nothing
        Dim oFolder As Outlook.MAPIFolder = Nothing

        Try
            If theList Is Nothing Then Exit Function
            ' Hidden during the fill so the control is not redrawn for each added row.
            theList.Visible = False
            off = New Outlook.Application()
            If off Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to continue to collect all contacts.")
                Exit Function
            End If

            oFolder = off.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            If oFolder Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook session operation failed." & ErrorListMgnt.cTagLimit & "Unable to continue to collect all contacts.")
                Exit Function
            End If
            ' Items and groups are cleared first, so each call rebuilds the whole list from the
            ' folder.
            theList.Items.Clear()
            theList.Groups.Clear()
            ' The group names Company, Contact, ContactFemale, ContactMale and Contactnot are the
            ' keys looked up with Groups.Item below, so renaming one here means renaming it there
            ' too. Groups.Add returns the new group's index, used to set its header and name.
            If addGroups AndAlso theList.Groups.Count <= 0 Then
                Dim idxGroup As Integer = 0

                idxGroup = theList.Groups.Add(New ListViewGroup)
                theList.Groups.Item(idxGroup).Header = LanguageMgnt.GetClassLabel("AddressBook", 27)
                theList.Groups.Item(idxGroup).Name = "Company"

                idxGroup = theList.Groups.Add(New ListViewGroup)
                theList.Groups.Item(idxGroup).Header = LanguageMgnt.GetClassLabel("AddressBook", 19)
                theList.Groups.Item(idxGroup).Name = "Contact"

                idxGroup = theList.Groups.Add(New ListViewGroup)
                theList.Groups.Item(idxGroup).Header = LanguageMgnt.GetClassLabel("AddressBook", 19) & " : " & LanguageMgnt.GetClassLabel("AddressBook", 11)

                theList.Groups.Item(idxGroup).Name = "ContactFemale"
                idxGroup = theList.Groups.Add(New ListViewGroup)
                theList.Groups.Item(idxGroup).Header = LanguageMgnt.GetClassLabel("AddressBook", 19) & " : " & LanguageMgnt.GetClassLabel("AddressBook", 12)

                theList.Groups.Item(idxGroup).Name = "ContactMale"

                idxGroup = theList.Groups.Add(New ListViewGroup)
                theList.Groups.Item(idxGroup).Header = LanguageMgnt.GetClassLabel("AddressBook", 19) & " : " & LanguageMgnt.GetClassLabel("AddressBook", 10)

                theList.Groups.Item(idxGroup).Name = "Contactnot"

            End If
            ' ShowGroups follows addGroups on each call.
            theList.ShowGroups = addGroups
            For Each oContact As Outlook.ContactItem In oFolder.Items
                Dim lvi As ListViewItem = theList.Items.Add(oContact.LastName)

                If lvi Is Nothing Then Continue For
                lvi.SubItems.Add(oContact.FirstName)
                lvi.SubItems.Add(oContact.CompanyName)
                lvi.Tag = oContact.EntryID
                lvi.SubItems.Item(1).Tag = oFolder.StoreID
                ' Same company-only field test as the import, without the company-store check;
                ' without groups, company rows are told apart only by the AliceBlue background.
                If Len(oContact.CompanyName) > 0 And Len(oContact.LastNameAndFirstName) <= 0 Then
                    lvi.ImageKey = "Company"

                    If addGroups Then
                        lvi.Group = theList.Groups.Item("Company")
                    Else
                        lvi.BackColor = Color.AliceBlue
                    End If
                Else
                    ' Contact rows start in the Contact group, gender then moves them, and a
                    ' listed title applies last and wins: female gender with title "Mr" ends with
                    ' image "Male" in ContactMale, while unspecified gender with an unlisted title
                    ' keeps no image and lands in Contactnot.
                    If addGroups Then
                        lvi.Group = theList.Groups.Item("Contact")
                    End If
                    Select Case oContact.Gender
                        Case Outlook.OlGender.olFemale
                            lvi.ImageKey = "Female"
                            If addGroups Then
                                lvi.Group = theList.Groups.Item("ContactFemale")
                            End If
                        Case Outlook.OlGender.olMale
                            lvi.ImageKey = "Male"
                            If addGroups Then
                                lvi.Group = theList.Groups.Item("ContactMale")
                            End If
                        Case Outlook.OlGender.olUnspecified
                            If addGroups Then
                                lvi.Group = theList.Groups.Item("Contactnot")
                            End If
                    End Select
                    Select Case oContact.Title
                        Case "M.", "Mr"
                            lvi.ImageKey = "Male"
                            If addGroups Then
                                lvi.Group = theList.Groups.Item("ContactMale")
                            End If
                        Case "Mlle", "Mme", "Mrs", "Miss"
                            lvi.ImageKey = "Female"
                            If addGroups Then
                                lvi.Group = theList.Groups.Item("ContactFemale")
                            End If
                        Case Else

                    End Select
                End If

            Next
            SetListViewFromOutlookContactList = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting list view from all outlook contact operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
        Finally
            off = Nothing
            oFolder = Nothing
            theList.Visible = True
        End Try
    End Function

    ''' <summary>
    ''' Builds a new contact view from an Outlook item. Items with no last, first, middle or nick
    ''' name and no company are rejected first. A view is returned only when the filling overload
    ''' completes; on any failure the partly filled view is dropped and Nothing is returned.
    ''' </summary>
    Public Function SetContactFromOutlook(outlookItem As Outlook.ContactItem, ByRef v2Categories As List(Of String) _
                                          , Optional majName As Boolean = True, Optional majLetter As Boolean = True, Optional logActivity As Boolean = False) As ClassContactView
        SetContactFromOutlook = Nothing
        Try
            ' The name parts are joined and then trimmed, so an item whose only name text is
            ' blanks counts as empty.
            If Len(Trim(outlookItem.LastNameAndFirstName & outlookItem.MiddleName & outlookItem.NickName)) <= 0 AndAlso Len(outlookItem.CompanyName) <= 0 Then
                ErrorListMgnt.AddError(InfoLabel & "- Unable to add Outlook contact with empty firstname, lastname and company name content.")
                Exit Function
            End If
            Dim newContact As New ClassContactView(logActivity)
            If newContact Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating Contact operation failed." & ErrorListMgnt.cTagLimit & "Unable to import the contact data from Outlook.")
                Exit Function
            End If
            If SetContactFromOutlook(newContact, outlookItem, v2Categories, majName, majLetter, logActivity) Then
                SetContactFromOutlook = newContact
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting contact from outlook data operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Copies an Outlook item into an existing view, creating the Contact and Professional parts
    ''' when absent. Scalar fields are overwritten, while selected categories are appended to rather
    ''' than replaced. idxError tracks the stage reached and appears as ERR-#n in the error entry,
    ''' pointing to the block that threw.
    ''' </summary>
    Public Function SetContactFromOutlook(ByRef contactView As ClassContactView, outlookItem As Outlook.ContactItem, ByRef v2Categories As List(Of String) _
                                          , Optional majName As Boolean = True, Optional majLetter As Boolean = True, Optional logActivity As Boolean = False) As Boolean
        SetContactFromOutlook = False
        Dim idxError As Integer = 0
        Try

            If contactView Is Nothing Or outlookItem Is Nothing Then Exit Function

            idxError = 10
            If contactView.Contact Is Nothing Then
                contactView.Contact = New ClassPersonMgnt.ClassPersonView(logActivity)
            End If
            If contactView.Contact Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating Contact view operation failed." & ErrorListMgnt.cTagLimit & "Unable to import the contact data from Outlook.")
                Exit Function
            End If

            idxError = 11
            If contactView.Professional Is Nothing Then contactView.Professional = New ClassPersonMgnt.ClassProfessionalView(logActivity)
            If contactView.Professional Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating Contact professional view operation failed." & ErrorListMgnt.cTagLimit & "Unable to import the contact data from Outlook.")
                Exit Function
            End If
            ' Entry ID and modification time are stored so the contact can be found and synced
            ' later; OutlookDateSync keeps the time as text in the current culture's format.
            contactView.OutlookEntryID = outlookItem.EntryID

            contactView.OutlookDateSync = outlookItem.LastModificationTime.ToString
            idxError = 12
            ' Created and Changed come from Outlook, so after this call the local Changed equals
            ' Outlook's time, the pair OutlookSyncContact compares.
            contactView.Created = outlookItem.CreationTime
            contactView.Changed = outlookItem.LastModificationTime

            ' Name fallback: an empty last name takes the first name, then the middle name, then
            ' the nickname, each after its optional title-casing, and the result is upper-cased
            ' when majName is set. For example an empty last name and first name "abc" with both
            ' flags give first name "Abc" and last name "ABC".
            contactView.Contact.Title = outlookItem.Title
            contactView.Contact.firstName = outlookItem.FirstName
            If majLetter Then contactView.Contact.firstName = StringMgnt.TitleCase(contactView.Contact.firstName)
            contactView.Contact.lastName = outlookItem.LastName
            If majName And Len(contactView.Contact.lastName) > 0 Then contactView.Contact.lastName = contactView.Contact.lastName
            If Len(contactView.Contact.lastName) <= 0 Then
                contactView.Contact.lastName = contactView.Contact.firstName
            End If
            contactView.Contact.suffixeName = outlookItem.MiddleName
            If majLetter Then contactView.Contact.suffixeName = StringMgnt.TitleCase(contactView.Contact.suffixeName)
            If Len(contactView.Contact.lastName) <= 0 Then
                contactView.Contact.lastName = contactView.Contact.suffixeName
            End If
            contactView.Contact.surName = outlookItem.NickName
            If majLetter Then contactView.Contact.surName = StringMgnt.TitleCase(contactView.Contact.surName)
            If Len(contactView.Contact.lastName) <= 0 Then
                contactView.Contact.lastName = contactView.Contact.surName
            End If
            If majName And Len(contactView.Contact.lastName) > 0 Then contactView.Contact.lastName = contactView.Contact.lastName.ToUpperInvariant

            idxError = 20
            ' When Outlook has no last or first name, the last name is replaced by the middle
            ' name, the nickname or, failing both, the company name; this runs after the
            ' upper-casing step, so the value keeps its case, and a company-only item "Shop" ends
            ' with last name "Shop".
            If Len(outlookItem.LastNameAndFirstName) <= 0 Then
                If Len(contactView.Contact.suffixeName) > 0 Then
                    contactView.Contact.lastName = contactView.Contact.suffixeName
                ElseIf Len(contactView.Contact.surName) > 0 Then
                    contactView.Contact.lastName = contactView.Contact.surName
                Else
                    contactView.Contact.lastName = outlookItem.CompanyName
                End If
                logIt("Convert Company item to Contact item from Outlokk data: " & contactView.Contact.lastName)
            End If

            idxError = 21
            ' Set confidentiality
            Select Case outlookItem.Sensitivity
                ' Confidential, personal and private all set Personal; normal and other values
                ' leave the flag as it was, so a view already marked personal stays so on a pull.
                Case Outlook.OlSensitivity.olConfidential
                    contactView.Contact.Personal = True
                Case Outlook.OlSensitivity.olPersonal
                    contactView.Contact.Personal = True
                Case Outlook.OlSensitivity.olPrivate
                    contactView.Contact.Personal = True
                Case Outlook.OlSensitivity.olNormal

                Case Else

            End Select

            idxError = 25
            ' Nationality
            If Len(outlookItem.Language) > 0 Then contactView.Contact.Nationality = outlookItem.Language.ToUpperInvariant

            ' set reminder
            contactView.Contact.Reminder = outlookItem.ReminderSet

            idxError = 30
            ' Gender codes mirror SetOutlookFromContact: 1 female, 2 male, 0 unspecified. With
            ' unspecified gender a listed title decides instead, so "Mme" gives 1 and "Mr" gives
            ' 2.
            Select Case outlookItem.Gender
                Case Outlook.OlGender.olFemale
                    contactView.Contact.Gender = 1
                Case Outlook.OlGender.olMale
                    contactView.Contact.Gender = 2
                Case Outlook.OlGender.olUnspecified
                    contactView.Contact.Gender = 0
                    idxError = 35
                    Select Case outlookItem.Title
                        Case "M.", "Mr"
                            contactView.Contact.Gender = 2
                        Case "Mlle", "Mme", "Mrs", "Miss"
                            contactView.Contact.Gender = 1
                        Case Else

                    End Select
                Case Else

            End Select

            idxError = 40
            ' Notes
            contactView.Contact.Notes = outlookItem.Body

            ' Birthday
            idxError = 50
            ' IsDate is applied to the item's Birthday and Anniversary values; when it holds, the
            ' date is stored under its celebration type, creating the dictionary on first use.
            If IsDate(outlookItem.Birthday) Then
                If contactView.Contact.Celebration Is Nothing Then contactView.Contact.Celebration = New Dictionary(Of ClassPersonMgnt.CelebrationType, DateTime)
                idxError = 51
                ' Assigning through the key replaces a date already present, so a contact that
                ' already holds a birthday is updated; the anniversary behaves the same way.
                contactView.Contact.Celebration.Item(ClassPersonMgnt.CelebrationType.Birthday) = outlookItem.Birthday
            End If
            ' Anniversary date
            If IsDate(outlookItem.Anniversary) Then
                If contactView.Contact.Celebration Is Nothing Then contactView.Contact.Celebration = New Dictionary(Of ClassPersonMgnt.CelebrationType, DateTime)
                idxError = 52
                contactView.Contact.Celebration.Item(ClassPersonMgnt.CelebrationType.Celebration) = outlookItem.Anniversary
            End If

            ' Category
            idxError = 60
            ' Outlook keeps categories as one string; it is split on ";" and each trimmed piece is
            ' added to v2Categories when not already there, appended to CategorySelected, and the
            ' first one also becomes the primary Category. For example "Clients; VIP" gives
            ' Category "Clients" and selections "Clients" and "VIP". A pull into a view that
            ' already holds selections adds to them.
            If Len(outlookItem.Categories) > 0 Then
                If contactView.theCategory Is Nothing Then contactView.theCategory = New ClassCategoryMgnt.ClassCategory(logActivity, "Service")
                If Not contactView.theCategory Is Nothing Then
                    Dim blnFirst As Boolean = False
                    idxError = 65
                    If Split(outlookItem.Categories, ";").Count > 0 Then
                        idxError = 66
                        For Each it In Split(outlookItem.Categories, ";")
                            If v2Categories Is Nothing Then v2Categories = New List(Of String)
                            If Not v2Categories Is Nothing Then If Not v2Categories.Contains(Trim(it)) Then v2Categories.Add(Trim(it))
                            If Not blnFirst Then
                                contactView.theCategory.Category = Trim(it)
                                blnFirst = True
                            End If
                            If contactView.theCategory.CategorySelected Is Nothing Then contactView.theCategory.CategorySelected = New List(Of String)
                            contactView.theCategory.CategorySelected.Add(Trim(it))
                        Next
                    ElseIf Split(outlookItem.Categories, " ").Count > 0 Then
                        idxError = 67
                        For Each it In Split(outlookItem.Categories, " ")
                            If v2Categories Is Nothing Then v2Categories = New List(Of String)
                            If Not v2Categories Is Nothing Then If Not v2Categories.Contains(Trim(it)) Then v2Categories.Add(Trim(it))
                            If Not blnFirst Then
                                contactView.theCategory.Category = Trim(it)
                                blnFirst = True
                            End If
                            If contactView.theCategory.CategorySelected Is Nothing Then contactView.theCategory.CategorySelected = New List(Of String)
                            contactView.theCategory.CategorySelected.Add(Trim(it))
                        Next
                    End If
                End If

            End If

            idxError = 70
            ' Web and custom details
            contactView.Contact.Web = outlookItem.WebPage
            ' Home pages go into custom details under localized labels; SetOutlookFromContact maps
            ' the same labels back to the same Outlook fields.
            If Len(outlookItem.PersonalHomePage) > 0 Then contactView.SetCustom(outlookItem.PersonalHomePage, LanguageMgnt.GetClassLabel("Contact", 12), True, False)
            If Len(outlookItem.BusinessHomePage) > 0 Then contactView.SetCustom(outlookItem.BusinessHomePage, LanguageMgnt.GetClassLabel("Contact", 32), True, False)

            idxError = 80
            ' Professional information
            contactView.Contact.PartnerName = outlookItem.AssistantName
            ' Profession fills the job title; Outlook's JobTitle is used only when Profession is
            ' empty.
            contactView.Professional.CompanyName = outlookItem.CompanyName
            contactView.Professional.jobTitle = outlookItem.Profession
            If Len(contactView.Professional.jobTitle) <= 0 And Len(outlookItem.JobTitle) > 0 Then contactView.Professional.jobTitle = outlookItem.JobTitle

            idxError = 85
            If Len(outlookItem.ManagerName) > 0 Then contactView.SetCustom(outlookItem.ManagerName, "Manager", True, False)
            If Len(outlookItem.Department) > 0 Then contactView.SetCustom(outlookItem.Department, LanguageMgnt.GetClassLabel("Contact", 46), True, False)

            ' Each non-empty Outlook number is added under a localized label or a fixed word;
            ' these labels are the keys SetOutlookFromContact switches on when writing phones
            ' back, so a label changed here must change there too.
            idxError = 90
            ' Phones
            If Len(outlookItem.AssistantTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.AssistantTelephoneNumber, LanguageMgnt.GetClassLabel("Contact", 21))
            If Len(outlookItem.CompanyMainTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.CompanyMainTelephoneNumber, LanguageMgnt.GetClassLabel("Company", 2))
            If Len(outlookItem.CarTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.CarTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 14))

            idxError = 91
            If Len(outlookItem.BusinessTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.BusinessTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 3))
            If Len(outlookItem.Business2TelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.Business2TelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 3) & " #2")
            If Len(outlookItem.BusinessFaxNumber) > 0 Then contactView.AddPhone(outlookItem.BusinessFaxNumber, LanguageMgnt.GetClassLabel("Phone", 6))

            idxError = 92
            If Len(outlookItem.HomeTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.HomeTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 1))
            If Len(outlookItem.Home2TelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.Home2TelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 1) & " #2")
            If Len(outlookItem.HomeFaxNumber) > 0 Then contactView.AddPhone(outlookItem.HomeFaxNumber, LanguageMgnt.GetClassLabel("Phone", 1) & " " & LanguageMgnt.GetClassLabel("Phone", 6))

            idxError = 93
            If Len(outlookItem.PrimaryTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.PrimaryTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 18))

            If Len(outlookItem.MobileTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.MobileTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 2))
            If Len(outlookItem.OtherFaxNumber) > 0 Then contactView.AddPhone(outlookItem.OtherFaxNumber, LanguageMgnt.GetClassLabel("Phone", 7) & " " & LanguageMgnt.GetClassLabel("Phone", 6))
            If Len(outlookItem.OtherTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.OtherTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 7))
            If Len(outlookItem.PagerNumber) > 0 Then contactView.AddPhone(outlookItem.PagerNumber, LanguageMgnt.GetClassLabel("Phone", 9))

            idxError = 94
            If Len(outlookItem.RadioTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.RadioTelephoneNumber, "Radio")
            If Len(outlookItem.TelexNumber) > 0 Then contactView.AddPhone(outlookItem.TelexNumber, "Telex")
            If Len(outlookItem.TTYTDDTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.TTYTDDTelephoneNumber, "TTY/TDD")

            If Len(outlookItem.ISDNNumber) > 0 Then contactView.AddPhone(outlookItem.ISDNNumber, LanguageMgnt.GetClassLabel("Phone", 15))

            idxError = 95
            ' The callback number gets the same label as the other number, so on a push a phone
            ' with that label is written into OtherTelephoneNumber, the first matching case.
            If Len(outlookItem.CallbackTelephoneNumber) > 0 Then contactView.AddPhone(outlookItem.CallbackTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 7))

            ' An address is taken when Outlook's composed address text is non-empty; its parts are
            ' passed one by one, with the post office box last, which the push reads back from
            ' otherDetails.
            idxError = 100
            ' Addresses
            If Len(outlookItem.BusinessAddress) > 0 Then contactView.SetAddress(LanguageMgnt.GetClassLabel("Street", 8), outlookItem.BusinessAddressStreet, outlookItem.BusinessAddressPostalCode, outlookItem.BusinessAddressCity, outlookItem.BusinessAddressState, outlookItem.BusinessAddressCountry, outlookItem.BusinessAddressPostOfficeBox)
            idxError = 101
            If Len(outlookItem.HomeAddress) > 0 Then contactView.SetAddress(LanguageMgnt.GetClassLabel("Street", 7), outlookItem.HomeAddressStreet, outlookItem.HomeAddressPostalCode, outlookItem.HomeAddressCity, outlookItem.HomeAddressState, outlookItem.HomeAddressCountry, outlookItem.HomeAddressPostOfficeBox)
            idxError = 102
            If Len(outlookItem.MailingAddress) > 0 Then contactView.SetAddress(LanguageMgnt.GetClassLabel("Street", 6), outlookItem.MailingAddressStreet, outlookItem.MailingAddressPostalCode, outlookItem.MailingAddressCity, outlookItem.MailingAddressState, outlookItem.MailingAddressCountry, outlookItem.MailingAddressPostOfficeBox)
            ' Any mailing address marks the contact as accepting mailings; the flag is not cleared
            ' by this routine.
            If Len(outlookItem.MailingAddress) > 0 Then contactView.Contact.acceptEmailing = True
            idxError = 103
            If Len(outlookItem.OtherAddress) > 0 Then contactView.SetAddress(LanguageMgnt.GetClassLabel("Street", 11), outlookItem.OtherAddressStreet, outlookItem.OtherAddressPostalCode, outlookItem.OtherAddressCity, outlookItem.OtherAddressState, outlookItem.OtherAddressCountry, outlookItem.OtherAddressPostOfficeBox)

            ' E-mails 1 to 3 are kept only when EmailMgnt.IsEmail accepts them, while the IM
            ' address is passed to AddEmail without a check, even when empty. The third label
            ' carries a " #3" suffix that the push matches exactly.
            idxError = 110
            ' email
            If EmailMgnt.IsEmail(outlookItem.Email1Address) Then contactView.AddEmail(outlookItem.Email1Address, LanguageMgnt.GetClassLabel("Email", 1))
            If EmailMgnt.IsEmail(outlookItem.Email2Address) Then contactView.AddEmail(outlookItem.Email2Address, LanguageMgnt.GetClassLabel("Email", 2))
            If EmailMgnt.IsEmail(outlookItem.Email3Address) Then contactView.AddEmail(outlookItem.Email3Address, LanguageMgnt.GetClassLabel("Email", 3) & " #3")
            contactView.AddEmail(outlookItem.IMAddress, LanguageMgnt.GetClassLabel("Email", 32))

            ' Billing information, account and customer ID go to custom details, read back by the
            ' same labels on a push.
            idxError = 120
            ' Invoice 1
            If Len(outlookItem.BillingInformation) > 0 Then contactView.SetCustom(outlookItem.BillingInformation, LanguageMgnt.GetClassLabel("InvoiceDB", 19), True, False)
            If Len(outlookItem.Account) > 0 Then contactView.SetCustom(outlookItem.Account, LanguageMgnt.GetClassLabel("InvoiceDB", 18), True, False)
            If Len(outlookItem.CustomerID) > 0 Then contactView.SetCustom(outlookItem.CustomerID, LanguageMgnt.GetClassLabel("InvoiceDB", 17), True, False)

            idxError = 130
            ' Personal
            If Len(outlookItem.Spouse) > 0 Then contactView.SetCustom(outlookItem.Spouse, LanguageMgnt.GetClassLabel("Contact", 41), True, False)
            If Len(outlookItem.Children) > 0 Then contactView.SetCustom(outlookItem.Children, LanguageMgnt.GetClassLabel("Contact", 42), True, False)

            idxError = 140
            If Len(outlookItem.Hobby) > 0 Then contactView.SetCustom(outlookItem.Hobby, LanguageMgnt.GetClassLabel("Contact", 43), True, False)
            If Len(outlookItem.ReferredBy) > 0 Then contactView.SetCustom(outlookItem.ReferredBy, LanguageMgnt.GetClassLabel("Contact", 44), True, False)

            ' True only when every step ran; an exception anywhere leaves the view partly filled
            ' and returns False, with idxError naming the last stage reached.
            SetContactFromOutlook = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting contact from outlook operation failed: ERR-#" & idxError & "|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes a contact view into an Outlook item and saves it. Names, sensitivity, notes, web page
    ''' and professional fields are always written; dates, categories, phones, addresses, e-mails
    ''' and custom details only for entries the view holds, so Outlook fields with no local
    ''' counterpart keep their values. Contact and Professional must both be allocated: a missing
    ''' Contact returns False quietly, and a missing Professional throws at the professional block
    ''' and is reported as ERR-#80.
    ''' </summary>
    Public Function SetOutlookFromContact(ByRef outlookItem As Outlook.ContactItem, contactView As ClassContactView _
                                          , Optional logActivity As Boolean = False) As Boolean
        SetOutlookFromContact = False
        Dim idxError As Integer = 0
        Try
            If outlookItem Is Nothing Then Exit Function
            If contactView Is Nothing Then Exit Function
            If contactView.Contact Is Nothing Then Exit Function

            idxError = 10
            ' Names are written as stored, without the case changes a pull applies.
            outlookItem.Title = contactView.Contact.Title
            outlookItem.FirstName = contactView.Contact.firstName
            outlookItem.LastName = contactView.Contact.lastName
            outlookItem.MiddleName = contactView.Contact.suffixeName
            outlookItem.NickName = contactView.Contact.surName

            idxError = 20
            ' Set confidentiality
            outlookItem.Sensitivity = Outlook.OlSensitivity.olNormal
            ' Personal maps to Private and anything else to Normal, so items pulled earlier as
            ' confidential or personal come back as private.
            If contactView.Contact.Personal Then outlookItem.Sensitivity = Outlook.OlSensitivity.olPrivate

            idxError = 25
            ' Nationality
            If Len(contactView.Contact.Nationality) > 0 Then outlookItem.Language = contactView.Contact.Nationality.ToUpperInvariant

            ' set reminder
            outlookItem.ReminderSet = contactView.Contact.Reminder

            idxError = 30
            ' Codes 1, 2 and 0 as in the pull; any other value leaves Outlook's gender unchanged.
            ' With 0 a listed title overrides, so "Mrs" gives female.
            Select Case contactView.Contact.Gender
                Case 1
                    outlookItem.Gender = Outlook.OlGender.olFemale
                Case 2
                    outlookItem.Gender = Outlook.OlGender.olMale
                Case 0
                    outlookItem.Gender = Outlook.OlGender.olUnspecified
                    idxError = 35
                    Select Case contactView.Contact.Title
                        Case "M.", "Mr"
                            outlookItem.Gender = Outlook.OlGender.olMale
                        Case "Mlle", "Mme", "Mrs", "Miss"
                            outlookItem.Gender = Outlook.OlGender.olFemale
                        Case Else

                    End Select
                Case Else

            End Select

            idxError = 40
            ' Notes
            outlookItem.Body = contactView.Contact.Notes

            ' Birthday
            idxError = 50
            ' Each date is written only when its key is present; a missing key leaves the Outlook
            ' date as it was.
            If Not contactView.Contact.Celebration Is Nothing Then
                If contactView.Contact.Celebration.Keys.Contains(ClassPersonMgnt.CelebrationType.Birthday) Then outlookItem.Birthday = contactView.Contact.Celebration.Item(ClassPersonMgnt.CelebrationType.Birthday)
                If contactView.Contact.Celebration.Keys.Contains(ClassPersonMgnt.CelebrationType.Celebration) Then outlookItem.Anniversary = contactView.Contact.Celebration.Item(ClassPersonMgnt.CelebrationType.Celebration)
            End If

            idxError = 60
            ' Category
            If Not contactView.theCategory Is Nothing Then
                ' CategorySelected must be allocated whenever theCategory is, since the loop walks
                ' it directly. Outlook categories are only added here, never removed.
                For Each it In contactView.theCategory.CategorySelected
                    ' Local categories missing from the item are appended after those it already
                    ' holds, joined by ";". For example, an item holding "A" with local "A", "B"
                    ' ends with "A;B".
                    If Len(outlookItem.Categories) > 0 Then
                        ' The membership test trims both sides, but the appended text is the local
                        ' value as stored.
                        If Not Split(outlookItem.Categories, ";").Select(Function(c) Trim(c)).Contains(Trim(it)) Then outlookItem.Categories += ";" & it
                    Else
                        outlookItem.Categories = it
                    End If
                Next

            End If

            idxError = 70
            ' Web and custom details
            outlookItem.WebPage = contactView.Contact.Web

            idxError = 80
            ' Professional information
            outlookItem.AssistantName = contactView.Contact.PartnerName
            outlookItem.CompanyName = contactView.Professional.CompanyName
            outlookItem.Profession = contactView.Professional.jobTitle

            ' Phones
            If Not contactView.Contact.Phones Is Nothing Then
                idxError = 90
                ' Each local phone is matched by its type label against the labels the pull uses;
                ' Select Case takes the first matching case and a phone with an unknown label is
                ' skipped. idxError is set after each assignment, so it names the last branch that
                ' succeeded: a failure on the mobile number after the assistant number reports
                ' ERR-#91.
                For Each phone As ClassPersonMgnt.ClassPhoneView In contactView.Contact.Phones.Values
                    Select Case phone.aType
                        Case LanguageMgnt.GetClassLabel("Contact", 21)
                            outlookItem.AssistantTelephoneNumber = phone.aPhone
                            idxError = 91
                        Case LanguageMgnt.GetClassLabel("Company", 2)
                            outlookItem.CompanyMainTelephoneNumber = phone.aPhone
                            idxError = 92
                        Case LanguageMgnt.GetClassLabel("Phone", 14)
                            outlookItem.CarTelephoneNumber = phone.aPhone
                            idxError = 93
                        Case LanguageMgnt.GetClassLabel("Phone", 3)
                            outlookItem.BusinessTelephoneNumber = phone.aPhone
                            idxError = 94
                        Case LanguageMgnt.GetClassLabel("Phone", 3) & " #2"
                            outlookItem.Business2TelephoneNumber = phone.aPhone
                            idxError = 95
                        Case LanguageMgnt.GetClassLabel("Phone", 6)
                            outlookItem.BusinessFaxNumber = phone.aPhone
                            idxError = 96
                        Case LanguageMgnt.GetClassLabel("Phone", 1)
                            outlookItem.HomeTelephoneNumber = phone.aPhone
                            idxError = 97
                        Case LanguageMgnt.GetClassLabel("Phone", 1) & " #2"
                            outlookItem.Home2TelephoneNumber = phone.aPhone
                            idxError = 98
                        Case LanguageMgnt.GetClassLabel("Phone", 1) & " " & LanguageMgnt.GetClassLabel("Phone", 6)
                            outlookItem.HomeFaxNumber = phone.aPhone
                            idxError = 99
                        Case LanguageMgnt.GetClassLabel("Phone", 18)
                            outlookItem.PrimaryTelephoneNumber = phone.aPhone
                            idxError = 911
                        Case LanguageMgnt.GetClassLabel("Phone", 2)
                            outlookItem.MobileTelephoneNumber = phone.aPhone
                            idxError = 912
                        Case LanguageMgnt.GetClassLabel("Phone", 7) & " " & LanguageMgnt.GetClassLabel("Phone", 6)
                            outlookItem.OtherFaxNumber = phone.aPhone
                            idxError = 913
                        Case LanguageMgnt.GetClassLabel("Phone", 7)
                            outlookItem.OtherTelephoneNumber = phone.aPhone
                            idxError = 914
                        Case LanguageMgnt.GetClassLabel("Phone", 9)
                            outlookItem.PagerNumber = phone.aPhone
                            idxError = 915
                        Case "Radio"
                            outlookItem.RadioTelephoneNumber = phone.aPhone
                            idxError = 916
                        Case "Telex"
                            outlookItem.TelexNumber = phone.aPhone
                            idxError = 917
                        Case "TTY/TDD"
                            outlookItem.TTYTDDTelephoneNumber = phone.aPhone
                            idxError = 918
                        Case LanguageMgnt.GetClassLabel("Phone", 15)
                            outlookItem.ISDNNumber = phone.aPhone
                            idxError = 919
                        Case LanguageMgnt.GetClassLabel("Phone", 7)
                            outlookItem.CallbackTelephoneNumber = phone.aPhone
                            idxError = 910
                        Case Else

                    End Select
                Next
            End If

            idxError = 100
            ' Addresses
            If Not contactView.Contact.Streets Is Nothing Then
                Dim streetView As ClassPersonMgnt.ClassStreetView = Nothing
                ' Streets are keyed by the same localized address-type labels the pull passes to
                ' SetAddress; each known key fills the matching Outlook address block, with
                ' otherDetails going to the post office box.
                For Each idxst As String In contactView.Contact.Streets.Keys
                    streetView = contactView.Contact.Streets.Item(idxst)
                    Select Case idxst
                        Case LanguageMgnt.GetClassLabel("Street", 8)
                            idxError = 101
                            outlookItem.BusinessAddressStreet = streetView.Street
                            outlookItem.BusinessAddressPostalCode = streetView.Zipcode
                            outlookItem.BusinessAddressCity = streetView.City
                            outlookItem.BusinessAddressState = streetView.State
                            outlookItem.BusinessAddressCountry = streetView.Country
                            outlookItem.BusinessAddressPostOfficeBox = streetView.otherDetails
                        Case LanguageMgnt.GetClassLabel("Street", 7)
                            idxError = 102
                            outlookItem.HomeAddressStreet = streetView.Street
                            outlookItem.HomeAddressPostalCode = streetView.Zipcode
                            outlookItem.HomeAddressCity = streetView.City
                            outlookItem.HomeAddressState = streetView.State
                            outlookItem.HomeAddressCountry = streetView.Country
                            outlookItem.HomeAddressPostOfficeBox = streetView.otherDetails
                        Case LanguageMgnt.GetClassLabel("Street", 6)
                            idxError = 103
                            outlookItem.MailingAddressStreet = streetView.Street
                            outlookItem.MailingAddressPostalCode = streetView.Zipcode
                            outlookItem.MailingAddressCity = streetView.City
                            outlookItem.MailingAddressState = streetView.State
                            outlookItem.MailingAddressCountry = streetView.Country
                            outlookItem.MailingAddressPostOfficeBox = streetView.otherDetails
                        Case LanguageMgnt.GetClassLabel("Street", 11)
                            idxError = 104
                            outlookItem.OtherAddressStreet = streetView.Street
                            outlookItem.OtherAddressPostalCode = streetView.Zipcode
                            outlookItem.OtherAddressCity = streetView.City
                            outlookItem.OtherAddressState = streetView.State
                            outlookItem.OtherAddressCountry = streetView.Country
                            outlookItem.OtherAddressPostOfficeBox = streetView.otherDetails
                        Case Else

                    End Select
                Next
            End If

            ' email
            If Not contactView.Contact.Emails Is Nothing Then
                idxError = 110
                ' E-mails are matched by type label like phones; Email3Address is filled only from
                ' the label carrying the " #3" suffix.
                For Each anemail As ClassPersonMgnt.ClassEmailView In contactView.Contact.Emails.Values
                    Select Case anemail.aType
                        Case LanguageMgnt.GetClassLabel("Email", 1)
                            outlookItem.Email1Address = anemail.anEmail
                            idxError = 111
                        Case LanguageMgnt.GetClassLabel("Email", 2)
                            outlookItem.Email2Address = anemail.anEmail
                            idxError = 112
                        Case LanguageMgnt.GetClassLabel("Email", 3) & " #3"
                            outlookItem.Email3Address = anemail.anEmail
                            idxError = 113
                        Case LanguageMgnt.GetClassLabel("Email", 32)
                            outlookItem.IMAddress = anemail.anEmail
                            idxError = 114
                        Case Else

                    End Select
                Next
            End If

            idxError = 120
            If Not contactView.Contact.customDetail Is Nothing Then
                Dim customValue As String = Nothing
                ' Custom details are keyed by label; each known key goes to its Outlook field and
                ' other keys are ignored. The Manager key is a fixed string, not a localized
                ' label, on both sides.
                For Each idxc As String In contactView.Contact.customDetail.Keys
                    customValue = contactView.Contact.customDetail.Item(idxc)
                    Select Case idxc
                        Case LanguageMgnt.GetClassLabel("Contact", 12)
                            outlookItem.PersonalHomePage = customValue
                        Case LanguageMgnt.GetClassLabel("Contact", 32)
                            outlookItem.BusinessHomePage = customValue
                        Case "Manager"
                            outlookItem.ManagerName = customValue
                        Case LanguageMgnt.GetClassLabel("Contact", 46)
                            outlookItem.Department = customValue
                        Case LanguageMgnt.GetClassLabel("InvoiceDB", 19)
                            outlookItem.BillingInformation = customValue
                        Case LanguageMgnt.GetClassLabel("InvoiceDB", 18)
                            outlookItem.Account = customValue
                        Case LanguageMgnt.GetClassLabel("InvoiceDB", 17)
                            outlookItem.CustomerID = customValue
                        Case LanguageMgnt.GetClassLabel("Contact", 41)
                            outlookItem.Spouse = customValue
                        Case LanguageMgnt.GetClassLabel("Contact", 42)
                            outlookItem.Children = customValue
                        Case LanguageMgnt.GetClassLabel("Contact", 43)
                            outlookItem.Hobby = customValue
                        Case LanguageMgnt.GetClassLabel("Contact", 44)
                            outlookItem.ReferredBy = customValue
                        Case Else

                    End Select
                Next
            End If

            ' Save persists the item; for an item just created by Items.Add this is also when
            ' Outlook assigns its EntryID, which the Add routines read right after.
            outlookItem.Save()

            SetOutlookFromContact = True

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting outlook item from contact operation failed: ERR-#" & idxError & "|" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Creates a new Outlook contact from a contact view and returns its location as EntryID,
    ''' ErrorListMgnt.cTagKey and StoreID joined in one string, which a caller can split on that tag
    ''' to call GetItemFromID later. Any failure returns Nothing after an error entry.
    ''' </summary>
    Public Function AddOutlookFromContact(contactView As ClassContactView _
                                          , Optional logActivity As Boolean = False) As String
        AddOutlookFromContact = Nothing
        Dim off As Outlook._Application = Nothing
        Dim oFolder As Outlook.MAPIFolder = Nothing
        Dim idxError As Integer = 0
        Try
            If contactView Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- exporting contact to MS Outlook operation failed." & ErrorListMgnt.cTagLimit & "Contact object is empty.")
                Exit Function
            End If

            If contactView.Contact Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- exporting contact to MS Outlook operation failed." & ErrorListMgnt.cTagLimit & "Contact object content is empty.")
                Exit Function
            End If

            idxError = 10
            off = New Outlook.Application()
            If off Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to continue to add new contact.")
                Exit Function
            End If
            idxError = 20
            oFolder = off.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            If oFolder Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook session operation failed." & ErrorListMgnt.cTagLimit & "Unable to continue to add new contact.")
                Exit Function
            End If
            idxError = 30
            ' Items.Add creates the item in memory; it is stored only when SetOutlookFromContact
            ' reaches Save, so a failure before that leaves nothing new in the folder.
            Dim newOutlookItem As Outlook.ContactItem = oFolder.Items.Add(Outlook.OlItemType.olContactItem)
            idxError = 40
            If Not SetOutlookFromContact(newOutlookItem, contactView, logActivity) Then
                ErrorListMgnt.AddError(InfoLabel & "- setting new Outlook item operation failed.")
                Exit Function
            End If

            AddOutlookFromContact = newOutlookItem.EntryID & ErrorListMgnt.cTagKey & oFolder.StoreID
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding outlook item from contact operation failed: ERR-#" & idxError & "|" & ex.Message)
        Finally


            off = Nothing
            oFolder = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Exports a company by first copying it into a temporary contact view with SetFromCompany and
    ''' then reusing SetOutlookFromContact, so companies and contacts share one field mapping. The
    ''' returned string has the same EntryID, cTagKey, StoreID form as AddOutlookFromContact.
    ''' </summary>
    Public Function AddOutlookFromCompany(companyView As ClassCompanyView _
                                          , Optional logActivity As Boolean = False) As String
        AddOutlookFromCompany = Nothing
        Dim theContact As ClassContactView = Nothing
        Dim off As Outlook._Application = Nothing
        Dim oFolder As Outlook.MAPIFolder = Nothing
        Dim idxError As Integer = 0
        Try
            If companyView Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- exporting data to MS Outlook operation failed." & ErrorListMgnt.cTagLimit & "Company object is empty.")
                Exit Function
            End If
            idxError = 10
            off = New Outlook.Application()
            If off Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook object operation failed." & ErrorListMgnt.cTagLimit & "Unable to continue to add new company.")
                Exit Function
            End If
            idxError = 20
            oFolder = off.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            If oFolder Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Outlook session operation failed." & ErrorListMgnt.cTagLimit & "Unable to continue to add new company.")
                Exit Function
            End If
            idxError = 30
            Dim newOutlookItem As Outlook.ContactItem = oFolder.Items.Add(Outlook.OlItemType.olContactItem)

            idxError = 40
            theContact = New ClassContactView(logActivity)
            If Not theContact Is Nothing Then

                If theContact.SetFromCompany(companyView, True) Then
                    If Not SetOutlookFromContact(newOutlookItem, theContact, logActivity) Then
                        ErrorListMgnt.AddError(InfoLabel & "- setting new Outlook item operation failed." & ErrorListMgnt.cTagLimit & "Unable to export Company to MS Outlook.")
                        Exit Function
                    End If
                    AddOutlookFromCompany = newOutlookItem.EntryID & ErrorListMgnt.cTagKey & oFolder.StoreID
                Else
                    ErrorListMgnt.AddError(InfoLabel & "- setting Contact object from Company operation failed." & ErrorListMgnt.cTagLimit & "Unable to export Company to MS Outlook.")
                End If
            Else
                ErrorListMgnt.AddError(InfoLabel & "- allocating new Contact object operation failed." & ErrorListMgnt.cTagLimit & "Unable to export Company values to MS Outlook.")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding outlook item from company operation failed: ERR-#" & idxError & "|" & ex.Message)
        Finally

            theContact = Nothing
            off = Nothing
            oFolder = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a new company view from an Outlook item that has a company name. Unlike the contact
    ''' converter, person fields land in custom details: assistant name, profession, language, the
    ''' second and third e-mails and the IM address, while the first valid e-mail becomes the
    ''' company's Email. Phones, addresses and categories follow the contact mapping with the same
    ''' labels. Nothing is returned on an empty company name or on any exception.
    ''' </summary>
    Public Function SetCompanyFromOutlook(outlookItem As Outlook.ContactItem, ByRef v2Categories As List(Of String) _
                                          , Optional majName As Boolean = True, Optional majLetter As Boolean = True, Optional logActivity As Boolean = False) As ClassCompanyView
        SetCompanyFromOutlook = Nothing
        Dim idxError As Integer = 0
        Try
            If Len(outlookItem.CompanyName) <= 0 Then
                ErrorListMgnt.AddError(InfoLabel & "- Unable to add Outlook item with empty company name content.")
                Exit Function
            End If
            Dim newCompany As New ClassCompanyView(logActivity)
            If newCompany Is Nothing Then
                ErrorListMgnt.AddError(InfoLabel & "- allocating Company operation failed." & ErrorListMgnt.cTagLimit & "Unable to import the company data from Outlook.")
                Exit Function
            End If
            idxError = 10
            newCompany.OutlookEntryID = outlookItem.EntryID

            newCompany.OutlookDateSync = outlookItem.LastModificationTime.ToString
            idxError = 12
            newCompany.Created = outlookItem.CreationTime
            newCompany.Changed = outlookItem.LastModificationTime

            newCompany.Reminder = outlookItem.ReminderSet


            ' Language is stored upper-cased as a custom detail; the profession further down uses
            ' the same label.
            idxError = 20
            ' Nationality
            If Len(outlookItem.Language) > 0 Then newCompany.SetCustom(outlookItem.Language.ToUpperInvariant, LanguageMgnt.GetClassLabel("Company", 10), True, True)

            idxError = 30
            ' Notes
            newCompany.Notes = outlookItem.Body

            ' Category
            idxError = 60
            ' Same category split as in SetContactFromOutlook: names are gathered into
            ' v2Categories, appended to the selections, and the first becomes the primary
            ' category.
            If Len(outlookItem.Categories) > 0 Then
                If newCompany.theCategory Is Nothing Then newCompany.theCategory = New ClassCategoryMgnt.ClassCategory(logActivity, "Service")
                If Not newCompany.theCategory Is Nothing Then
                    Dim blnFirst As Boolean = False
                    idxError = 65
                    If Split(outlookItem.Categories, ";").Count > 0 Then
                        idxError = 66
                        For Each it In Split(outlookItem.Categories, ";")
                            If v2Categories Is Nothing Then v2Categories = New List(Of String)
                            If Not v2Categories Is Nothing Then If Not v2Categories.Contains(Trim(it)) Then v2Categories.Add(Trim(it))
                            If Not blnFirst Then
                                newCompany.theCategory.Category = Trim(it)
                                blnFirst = True
                            End If
                            If newCompany.theCategory.CategorySelected Is Nothing Then newCompany.theCategory.CategorySelected = New List(Of String)
                            newCompany.theCategory.CategorySelected.Add(Trim(it))
                        Next
                    ElseIf Split(outlookItem.Categories, " ").Count > 0 Then
                        idxError = 67
                        For Each it In Split(outlookItem.Categories, " ")
                            If v2Categories Is Nothing Then v2Categories = New List(Of String)
                            If Not v2Categories Is Nothing Then If Not v2Categories.Contains(Trim(it)) Then v2Categories.Add(Trim(it))
                            If Not blnFirst Then
                                newCompany.theCategory.Category = Trim(it)
                                blnFirst = True
                            End If
                            If newCompany.theCategory.CategorySelected Is Nothing Then newCompany.theCategory.CategorySelected = New List(Of String)
                            newCompany.theCategory.CategorySelected.Add(Trim(it))
                        Next
                    End If
                End If

            End If


            idxError = 70
            ' Web and custom details
            newCompany.Web = outlookItem.WebPage
            If Len(outlookItem.PersonalHomePage) > 0 Then newCompany.SetCustom(outlookItem.PersonalHomePage, LanguageMgnt.GetClassLabel("Contact", 12), True, True)
            If Len(outlookItem.BusinessHomePage) > 0 Then newCompany.SetCustom(outlookItem.BusinessHomePage, LanguageMgnt.GetClassLabel("Contact", 32), True, True)

            ' The assistant name is stored even when empty, unlike most optional fields here,
            ' which are checked with Len first.
            idxError = 80
            ' Professional information
            newCompany.SetCustom(outlookItem.AssistantName, LanguageMgnt.GetClassLabel("Contact", 21), True, True)
            newCompany.companyName = outlookItem.CompanyName
            If Len(outlookItem.Profession) > 0 Then newCompany.SetCustom(outlookItem.Profession, LanguageMgnt.GetClassLabel("Company", 10), True, True)

            idxError = 85
            If Len(outlookItem.ManagerName) > 0 Then newCompany.SetCustom(outlookItem.ManagerName, "Manager", True, True)
            If Len(outlookItem.Department) > 0 Then newCompany.SetCustom(outlookItem.Department, LanguageMgnt.GetClassLabel("Contact", 46), True, True)

            idxError = 90
            ' Phones
            If Len(outlookItem.AssistantTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.AssistantTelephoneNumber, LanguageMgnt.GetClassLabel("Contact", 21))
            If Len(outlookItem.CompanyMainTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.CompanyMainTelephoneNumber, LanguageMgnt.GetClassLabel("Company", 2))
            If Len(outlookItem.CarTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.CarTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 14))

            idxError = 91
            If Len(outlookItem.BusinessTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.BusinessTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 3))
            If Len(outlookItem.Business2TelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.Business2TelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 3) & " #2")
            If Len(outlookItem.BusinessFaxNumber) > 0 Then newCompany.AddPhone(outlookItem.BusinessFaxNumber, LanguageMgnt.GetClassLabel("Phone", 6))

            idxError = 92
            If Len(outlookItem.HomeTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.HomeTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 1))
            If Len(outlookItem.Home2TelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.Home2TelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 1) & " #2")
            If Len(outlookItem.HomeFaxNumber) > 0 Then newCompany.AddPhone(outlookItem.HomeFaxNumber, LanguageMgnt.GetClassLabel("Phone", 1) & " " & LanguageMgnt.GetClassLabel("Phone", 6))

            idxError = 93
            If Len(outlookItem.PrimaryTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.PrimaryTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 18))

            If Len(outlookItem.MobileTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.MobileTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 2))
            If Len(outlookItem.OtherFaxNumber) > 0 Then newCompany.AddPhone(outlookItem.OtherFaxNumber, LanguageMgnt.GetClassLabel("Phone", 7) & " " & LanguageMgnt.GetClassLabel("Phone", 6))
            If Len(outlookItem.OtherTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.OtherTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 7))
            If Len(outlookItem.PagerNumber) > 0 Then newCompany.AddPhone(outlookItem.PagerNumber, LanguageMgnt.GetClassLabel("Phone", 9))

            idxError = 94
            If Len(outlookItem.RadioTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.RadioTelephoneNumber, "Radio")
            If Len(outlookItem.TelexNumber) > 0 Then newCompany.AddPhone(outlookItem.TelexNumber, "Telex")
            If Len(outlookItem.TTYTDDTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.TTYTDDTelephoneNumber, "TTY/TDD")

            If Len(outlookItem.ISDNNumber) > 0 Then newCompany.AddPhone(outlookItem.ISDNNumber, LanguageMgnt.GetClassLabel("Phone", 15))

            idxError = 95
            If Len(outlookItem.CallbackTelephoneNumber) > 0 Then newCompany.AddPhone(outlookItem.CallbackTelephoneNumber, LanguageMgnt.GetClassLabel("Phone", 7))

            idxError = 100
            ' Addresses
            If Len(outlookItem.BusinessAddress) > 0 Then newCompany.SetAddress(LanguageMgnt.GetClassLabel("Street", 8), outlookItem.BusinessAddressStreet, outlookItem.BusinessAddressPostalCode, outlookItem.BusinessAddressCity, outlookItem.BusinessAddressState, outlookItem.BusinessAddressCountry, outlookItem.BusinessAddressPostOfficeBox)
            idxError = 101
            If Len(outlookItem.HomeAddress) > 0 Then newCompany.SetAddress(LanguageMgnt.GetClassLabel("Street", 7), outlookItem.HomeAddressStreet, outlookItem.HomeAddressPostalCode, outlookItem.HomeAddressCity, outlookItem.HomeAddressState, outlookItem.HomeAddressCountry, outlookItem.HomeAddressPostOfficeBox)
            idxError = 102
            If Len(outlookItem.MailingAddress) > 0 Then newCompany.SetAddress(LanguageMgnt.GetClassLabel("Street", 6), outlookItem.MailingAddressStreet, outlookItem.MailingAddressPostalCode, outlookItem.MailingAddressCity, outlookItem.MailingAddressState, outlookItem.MailingAddressCountry, outlookItem.MailingAddressPostOfficeBox)
            ' A mailing address sets acceptEmailing on the company, as it does for contacts.
            If Len(outlookItem.MailingAddress) > 0 Then newCompany.acceptEmailing = True
            idxError = 103
            If Len(outlookItem.OtherAddress) > 0 Then newCompany.SetAddress(LanguageMgnt.GetClassLabel("Street", 11), outlookItem.OtherAddressStreet, outlookItem.OtherAddressPostalCode, outlookItem.OtherAddressCity, outlookItem.OtherAddressState, outlookItem.OtherAddressCountry, outlookItem.OtherAddressPostOfficeBox)

            idxError = 110
            ' email
            If EmailMgnt.IsEmail(outlookItem.Email1Address) Then newCompany.Email = outlookItem.Email1Address
            If EmailMgnt.IsEmail(outlookItem.Email2Address) Then newCompany.SetCustom(outlookItem.Email2Address, LanguageMgnt.GetClassLabel("Email", 2), True, True)
            If EmailMgnt.IsEmail(outlookItem.Email3Address) Then newCompany.SetCustom(outlookItem.Email3Address, LanguageMgnt.GetClassLabel("Email", 3) & " #3", True, True)
            newCompany.SetCustom(outlookItem.IMAddress, LanguageMgnt.GetClassLabel("Email", 32), True, True)

            idxError = 120
            ' Invoice 1
            If Len(outlookItem.BillingInformation) > 0 Then newCompany.SetCustom(outlookItem.BillingInformation, LanguageMgnt.GetClassLabel("InvoiceDB", 19), True, True)
            If Len(outlookItem.Account) > 0 Then newCompany.SetCustom(outlookItem.Account, LanguageMgnt.GetClassLabel("InvoiceDB", 18), True, True)
            If Len(outlookItem.CustomerID) > 0 Then newCompany.SetCustom(outlookItem.CustomerID, LanguageMgnt.GetClassLabel("InvoiceDB", 17), True, True)

            idxError = 130
            ' Personal
            If Len(outlookItem.Spouse) > 0 Then newCompany.SetCustom(outlookItem.Spouse, LanguageMgnt.GetClassLabel("Contact", 41), True, True)
            If Len(outlookItem.Children) > 0 Then newCompany.SetCustom(outlookItem.Children, LanguageMgnt.GetClassLabel("Contact", 42), True, True)

            idxError = 140
            If Len(outlookItem.Hobby) > 0 Then newCompany.SetCustom(outlookItem.Hobby, LanguageMgnt.GetClassLabel("Contact", 43), True, True)
            If Len(outlookItem.ReferredBy) > 0 Then newCompany.SetCustom(outlookItem.ReferredBy, LanguageMgnt.GetClassLabel("Contact", 44), True, True)

            ' The company is returned only after every step; an exception returns Nothing and the
            ' error entry names the stage as ERR-#n.
            SetCompanyFromOutlook = newCompany

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting outlook contact to contact operation failed: ERR-#" & idxError & "|" & ex.Message)
        End Try
    End Function

#Region "Office version section"

    ''' <summary>
    ''' Each name, with "_" turned into ".", gives the program ID whose CurVer key holds the
    ''' installed version, so Outlook_Application becomes "Outlook.Application". The declaration
    ''' order is also the order in which ListAllOfficeVersions reports the programs.
    ''' </summary>
    Public Enum MSOfficeApp
        Access_Application
        Excel_Application
        Outlook_Application
        PowerPoint_Application
        Word_Application
        FrontPage_Application
    End Enum

    ''' <summary>
    ''' Maps the number at the end of a CurVer value to a readable name through Enum.GetName; a
    ''' number not listed gives Nothing.
    ''' </summary>
    Private Enum Version
        Version2007 = 12
        Version2003 = 11
        Version2002 = 10
        Version2000 = 9
        Version97 = 8
        Version95 = 7
    End Enum

    ''' <summary>
    ''' One report entry: executable path, version text and description text, filled by
    ''' ListAllOfficeVersions.
    ''' </summary>
    Public Class ClassOfficeInformation
        Public AppPathFull As String = Nothing
        Public AppVersion As String = Nothing
        Public AppDetail As String = Nothing
    End Class

    ''' <summary>
    ''' Collects, for each program in MSOfficeApp, its executable path from App Paths and version
    ''' details from the file or the registry, and shows them in one message dialog. VersionList is
    ''' filled lazily by Display on first use and reused afterwards.
    ''' </summary>
    Public Class ClassOfficeVersion
        Inherits LogEventManagement.ClassLogIt

        Public VersionList As List(Of ClassOfficeInformation) = Nothing

        ''' <summary>
        ''' traceActivity sets logActivity, which Display passes on to the message dialog.
        ''' </summary>
        Sub New(Optional traceActivity As Boolean = False)
            MyBase.New()
            Try
                Me.logActivity = traceActivity
                Me.InfoLabel = Me.InfoLabel
            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- building Office versions object operation failed." & ErrorListMgnt.cTagLimit & ex.Message)

            End Try
        End Sub

        Public Function Display() As Boolean
            Display = False
            Try
                ' The list is built once; later calls reuse it, so programs installed after the
                ' first call do not appear.
                If VersionList Is Nothing Then
                    If Not ListAllOfficeVersions() Then logIt("Unable to get all Office versions.")
                End If
                If VersionList Is Nothing Then
                    ErrorListMgnt.AddError(Me.InfoLabel & "- allocating Office list version operation failed." & ErrorListMgnt.cTagLimit & "Unable to display it.")
                    Exit Function
                End If

                Dim strVersionMsOffice As String = Nothing
                ' Each entry becomes a block of path, version and detail lines preceded by a line
                ' break, so consecutive entries are separated by blank lines.
                For Each it As ClassOfficeInformation In VersionList
                    strVersionMsOffice &= vbCrLf & it.AppPathFull & vbCrLf & it.AppVersion & vbCrLf & it.AppDetail & vbCrLf
                Next
                Display = DialogMgnt.DialogMessageLong(strVersionMsOffice, "MS Office Information", 500, Me.logActivity)
            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- displaying MS Office information operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' List all Office version installed
        ''' </summary>
        Private Function ListAllOfficeVersions() As Boolean
            ListAllOfficeVersions = False
            Try
                ' Allocates VersionList on first use and fills it through the overload that takes
                ' the list.
                If VersionList Is Nothing Then VersionList = New List(Of ClassOfficeInformation)
                ListAllOfficeVersions = ListAllOfficeVersions(VersionList)
            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- getting all MS Office versions operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
            End Try
        End Function

        Private Function ListAllOfficeVersions(ByRef theList As List(Of ClassOfficeInformation)) As Boolean
            ListAllOfficeVersions = False
            Try
                If theList Is Nothing Then Exit Function
                For Each it As String In System.Enum.GetNames(GetType(MSOfficeApp))
                    Dim off As New ClassOfficeInformation
                    If Not off Is Nothing Then
                        ' GetComponentPath is called twice, once to test and once to read, and
                        ' each call reads the registry again.
                        If Not IsNothing(GetComponentPath(System.Enum.Parse(GetType(MSOfficeApp), it), True)) Then
                            off.AppPathFull = GetComponentPath(System.Enum.Parse(GetType(MSOfficeApp), it), True).ToString
                            If System.IO.File.Exists(off.AppPathFull.ToUpper) Then
                                Dim fldVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(off.AppPathFull.ToUpper)
                                If Not fldVersion Is Nothing Then
                                    off.AppPathFull = fldVersion.FileName
                                    off.AppVersion = fldVersion.FileVersion & vbTab & vbTab & fldVersion.LegalCopyright
                                    off.AppDetail = fldVersion.FileDescription & vbTab & vbTab & fldVersion.ProductName
                                End If
                            Else
                                off.AppVersion = it & vbTab & Me.GetVersionsString(System.Enum.Parse(GetType(MSOfficeApp), it))
                            End If

                            theList.Add(off)
                        End If
                    End If
                Next
                ListAllOfficeVersions = True
            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- getting all MS Office versions list operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' List specific Office version
        ''' </summary>
        Private Function ListSpecificOfficeVersion(MsApplication As MSOfficeApp) As Boolean
            ' Adds one program's entry to VersionList, which must already be allocated; otherwise
            ' Add throws and the Catch records the error. AppDetail here is the whole
            ' FileVersionInfo text rather than selected fields.
            ListSpecificOfficeVersion = False
            Try
                If Not IsNothing(MsApplication) Then
                    logIt(Me.GetComponentPath(MsApplication))
                End If
                Dim off As New ClassOfficeInformation
                If Not off Is Nothing Then
                    If Not IsNothing(GetComponentPath(MsApplication, True)) Then
                        off.AppPathFull = GetComponentPath(MsApplication, True).ToString
                        If System.IO.File.Exists(off.AppPathFull.ToUpper) Then
                            Dim theList As FileVersionInfo = FileVersionInfo.GetVersionInfo(off.AppPathFull.ToUpper)
                            off.AppVersion = GetVersionsString(MsApplication)
                            off.AppDetail = theList.ToString
                        Else
                            off.AppVersion = GetVersionsString(MsApplication)
                        End If

                        VersionList.Add(off)
                        ListSpecificOfficeVersion = True
                    End If
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- getting all MS Office versions list operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Reads the CurVer default value and keeps its numeric suffix: "Outlook.Application.12"
        ''' loses "Outlook.Application", then the dots, leaving 12. A missing key returns 0, and
        ''' text that does not reduce to a number makes CInt throw, so the Catch leaves 0.
        ''' </summary>
        Private Function GetVersionsID(app As MSOfficeApp) As Integer
            GetVersionsID = 0
            Try
                Dim ver As String = [Enum].GetName(GetType(MSOfficeApp), app)
                ver = Replace(ver, "_", ".")
                Dim RegistryKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Classes\" & ver & "\CurVer", False)
                If IsNothing(RegistryKey) Then
                    GetVersionsID = 0
                Else
                    Dim strversion As String = RegistryKey.GetValue("", Nothing, RegistryValueOptions.None)
                    RegistryKey.Close()
                    GetVersionsID = CInt(Replace(Replace(strversion, ver, ""), ".", ""))
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- getting Office version operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Same CurVer parsing as GetVersionsID, after which the number is named through the
        ''' Version enum, so 12 gives "Version2007". A missing key yields "No version detected." and
        ''' a number outside the enum yields Nothing.
        ''' </summary>
        Private Function GetVersionsString(app As MSOfficeApp) As String
            GetVersionsString = Nothing
            Try
                Dim ver As String = [Enum].GetName(GetType(MSOfficeApp), app)
                ver = Replace(ver, "_", ".")
                Dim RegistryKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Classes\" & ver & "\CurVer", False)
                If IsNothing(RegistryKey) Then
                    GetVersionsString = "No version detected."
                Else
                    logIt(RegistryKey.ToString)
                    Dim strversion As String = RegistryKey.GetValue("", Nothing, RegistryValueOptions.None)
                    RegistryKey.Close()
                    strversion = Replace(Replace(strversion, ver, ""), ".", "")
                    GetVersionsString = [Enum].GetName(GetType(Version), CInt(strversion))
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- getting Office version operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Finds the executable through App Paths, first under the current user (default value),
        ''' then under the local machine ("Path" value). With blnFullPath, the upper-cased file name
        ''' is appended to a value read that does not already end with it, so a Path of
        ''' "C:\Office\" yields "C:\Office\OUTLOOK.EXE".
        ''' </summary>
        Private Function GetComponentPath(_component As MSOfficeApp, Optional blnFullPath As Boolean = False) As String
            GetComponentPath = Nothing
            Try
                Dim strPath As String = Nothing
                Dim AppName As String = Nothing
                Dim regKey As RegistryKey

                ' on definit le nom de l'application
                Select Case _component
                    Case MSOfficeApp.Word_Application
                        AppName = "winword.exe"
                    Case MSOfficeApp.Excel_Application
                        AppName = "excel.exe"
                    Case MSOfficeApp.PowerPoint_Application
                        AppName = "powerpnt.exe"
                    Case MSOfficeApp.Outlook_Application
                        AppName = "outlook.exe"
                    Case MSOfficeApp.Access_Application
                        AppName = "MSACCESS.exe"
                    Case MSOfficeApp.FrontPage_Application
                        AppName = "FrontPg.exe"
                End Select

                ' Upper-casing lets the EndsWith check below compare with the upper-cased path
                ' text.
                AppName = AppName.ToUpper

                ' l'application a-t-elle un record dans la base de registre
                regKey = Registry.CurrentUser
                Try
                    regKey = regKey.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\App Paths\" & AppName, False)
                    If Not IsNothing(regKey) Then
                        ' The default value of the current user's App Paths key holds the full
                        ' executable path. If the key has no default value, ToString on Nothing
                        ' throws, the inner Catch logs it and strPath stays empty, so the machine
                        ' key is tried next.
                        strPath = regKey.GetValue(String.Empty).ToString
                        If blnFullPath = True AndAlso Not strPath.ToUpper.EndsWith(AppName) Then
                            strPath &= AppName
                        End If
                    End If
                Catch
                    logIt(Me.InfoLabel & "- searching component path in CURRENT_USER operation failed.")
                Finally
                    If Not IsNothing(regKey) Then regKey.Close()
                End Try

                regKey = Registry.LocalMachine
                ' The machine key is read only when the user key gave nothing; there its "Path"
                ' value is used and AppName is appended when blnFullPath is set.
                If String.IsNullOrEmpty(strPath) Then
                    Try
                        regKey = regKey.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\App Paths\" & AppName, False)
                        If Not IsNothing(regKey) Then
                            strPath = regKey.GetValue("Path").ToString
                            If blnFullPath = True Then
                                strPath &= AppName
                            End If
                        End If
                    Catch
                        logIt(Me.InfoLabel & "- searching component path in LOCAL_MACHINE operation failed.")
                    End Try
                End If

                If Not IsNothing(regKey) Then regKey.Close()
                ' Nothing is returned when neither key yields a path.
                GetComponentPath = strPath
            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- getting all MS Office versions list operation failed." & ErrorListMgnt.cTagLimit & ex.Message)
            End Try
        End Function


    End Class

#End Region

End Module
