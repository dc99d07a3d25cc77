' Event handlers for the address book form's status bar, view toolbar and contact toolbar. The two
' status buttons toggle a custom browser path and automatic release checking and store both
' through PreferencesMgnt. The view buttons only change TabDatabase.SelectedTab, and the resulting
' Selected event runs TabDatabaseSelected, which reads per-view display preferences, collapses
' split panels, disables the active view's button and refreshes that view's widgets. The contact
' add, duplicate, delete, clear and statistics handlers set StopTimer for their whole run and
' clear it in Finally; add and duplicate must first pass CheckContactCount. Each handler catches
' its own exceptions and reports them to ErrorListMgnt.
Imports ControlTabLess
Imports LibraryGlobal
Imports LibraryHTTP

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

#Region "Private Property"

    ''' <summary>
    ''' default browser menu selected
    ''' </summary>
    Private Sub ButtonStatusBrowser_Click(sender As System.Object, e As System.EventArgs) Handles ButtonStatusBrowser.Click

        ' The button is toggled before anything else, so the new Checked state decides the case:
        ' checked means the system default browser with an empty stored path, and unchecked means
        ' the user picks a program file.
        Try
            ' Starts empty so that when the button ends checked, an empty path is stored as the
            ' default browser preference.
            Dim myPath As String = ""

            ' toggle default browser button
            ButtonStatusBrowser.Checked = Not ButtonStatusBrowser.Checked

            ' Only the switch to unchecked opens the file dialog, and the previously stored path
            ' from Tag seeds it.
            If Not ButtonStatusBrowser.Checked _
            Then
                ' Message 25 supplies the dialog filter; when it comes back empty, the fallback
                ' filter matching every file is used instead.
                Dim myFilter As String = LanguageMgnt.GetMessage(25)
                If ButtonStatusBrowser.Tag IsNot Nothing _
                Then myPath = ButtonStatusBrowser.Tag.ToString
                myPath = DialogMgnt.DialogFileOpen(If(Len(myFilter) > 0, myFilter, "Internet Application (*.*)|*.*"), ".*",
                                                   myPath, LanguageMgnt.GetMessage(10))
                ' A cancelled dialog or a path that does not exist puts the button back to checked
                ' and empties the path, so no path to a missing file is stored.
                If Not IO.File.Exists(myPath) _
                Then
                    ' no file selected
                    ButtonStatusBrowser.Checked = True
                    myPath = ""
                End If
            End If

            ' Tag holds the chosen path between clicks; it is always set to a string here, so the
            ' ToString on the next line cannot hit Nothing.
            ButtonStatusBrowser.Tag = myPath
            ' An empty value under "DefaultBrowser" stands for the default browser, and a file
            ' path stands for the chosen program.
            PreferencesMgnt.SetPreferences("DefaultBrowser", ButtonStatusBrowser.Tag.ToString)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting default browser operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' set automatic version check for application update
    ''' </summary>
    Private Sub ButtonStatusCheckRelease_Click(sender As System.Object, e As System.EventArgs) Handles ButtonStatusCheckRelease.Click

        ' The flag is saved after the toggle, and LastCheckRelease is stamped with today's date
        ' whether checking was switched on or off.
        Try
            ' toggle automatic version release check
            ButtonStatusCheckRelease.Checked = Not ButtonStatusCheckRelease.Checked

            ' set prefs for last version release check submit
            PreferencesMgnt.SetPreferences("AutomaticLastCheckRelease", ButtonStatusCheckRelease.Checked)
            ' Format with "yyyy/MM/dd" gives a zero-padded year, month and day.
            PreferencesMgnt.SetPreferences("LastCheckRelease", Format(Date.Now, "yyyy/MM/dd"))

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting automatic release check operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' display user message
    ''' </summary>
    Private Sub LabelStatusInfo_DoubleClick(sender As System.Object, e As System.EventArgs) Handles LabelStatusInfo.DoubleClick
        ' Double-clicking shows the full status text in a message dialog; an empty label opens
        ' nothing.
        Try
            If Len(LabelStatusInfo.Text) > 0 _
            Then Call DialogMgnt.DialogMessage(LabelStatusInfo.Text)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying label status operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' display data directory
    ''' </summary>
    Private Sub LabelStatusDir_Click(sender As System.Object, e As System.EventArgs) Handles LabelStatusDir.Click

        ' The label text is used as a folder path; a folder that does not exist is ignored without
        ' any message.
        Try
            ' Only an existing folder is opened, in the system's file browser.
            If IO.Directory.Exists(LabelStatusDir.Text) _
            Then AppMgnt.OpenWithDefaultHandler(LabelStatusDir.Text)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening default folder link operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Display Contact view
    ''' </summary>
    Private Sub ToolButtonContact_Click(sender As Object, e As EventArgs) Handles ToolButtonContact.Click

        ' The view buttons only change SelectedTab; the TabDatabase.Selected handler then applies
        ' that view's display settings. The active view's button is disabled, so a click here
        ' always moves to another tab.
        Try
            ' Switch to Contact tab
            TabDatabase.SelectedTab = TabPageContact

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying contact database view operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Display company view
    ''' </summary>
    Private Sub ToolButtonCompany_Click(sender As Object, e As EventArgs) Handles ToolButtonCompany.Click

        ' Same pattern as the contact button; the layout is applied by TabDatabaseSelected.
        Try
            ' Switch to Company tab
            TabDatabase.SelectedTab = TabPageCompany

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying company database view operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Display Invoice view
    ''' </summary>
    Private Sub ToolButtonInvoice_Click(sender As Object, e As EventArgs) Handles ToolButtonInvoice.Click

        ' Same pattern; the invoice layout is applied when the Selected event fires.
        Try
            ' Switch to Invoice tab
            TabDatabase.SelectedTab = TabPageInvoice

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Invoice database view operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Display prospect view
    ''' </summary>
    Private Sub ToolButtonProspect_Click(sender As Object, e As EventArgs) Handles ToolButtonProspect.Click

        ' Same pattern; the prospect view has no data-selection split to apply.
        Try
            ' Switch to Prospect tab
            TabDatabase.SelectedTab = TabPageProspect

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying prospect database view operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Display product view
    ''' </summary>
    Private Sub ToolButtonProduct_Click(sender As Object, e As EventArgs) Handles ToolButtonProduct.Click

        ' Same pattern for the product view.
        Try
            ' Switch to Product tab
            TabDatabase.SelectedTab = TabPageProduct

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying product database view operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' select Tab database view
    ''' </summary>
    Private Sub TabDatabaseSelected(ByRef theTabPage As TabPage)

        ' Applies one view's saved layout. Each preference key is the menu item's Name followed by
        ' the tab page's Name, so every view keeps its own four display settings. The menu item's
        ' current Checked value is passed as the default, so an unsaved key leaves that menu state
        ' unchanged.
        Try
            ' A tab of Nothing returns at once; the Finally block still calls NotBusy.
            If theTabPage Is Nothing Then Return

            ' mouse is busy
            LibraryGlobal.BusyMgnt.Busy()  ' Cursor
            LogIt("Tab Database selected: " & theTabPage.Name)

            ' get prefs
            DisplayMenuMetricsList.Checked = PreferencesMgnt.GetPreferences(DisplayMenuMetricsList.Name & theTabPage.Name,
                                                                            DisplayMenuMetricsList.Checked)
            ' The graph overview flag is read here and is only used together with the metrics list
            ' flag below.
            DisplayMenuGraphOverview.Checked = PreferencesMgnt.GetPreferences(DisplayMenuGraphOverview.Name & theTabPage.Name,
                                                                              DisplayMenuGraphOverview.Checked)
            DisplayMenuCategoryContentList.Checked = PreferencesMgnt.GetPreferences(DisplayMenuCategoryContentList.Name & theTabPage.Name,
                                                                                    DisplayMenuCategoryContentList.Checked, "Category")
            DisplayMenuCategoryContentSelection.Checked = PreferencesMgnt.GetPreferences(DisplayMenuCategoryContentSelection.Name & theTabPage.Name,
                                                                                         DisplayMenuCategoryContentSelection.Checked, "Content")

            ' apply setting
            Select Case theTabPage.Name
                ' The cases only collapse panels and never reopen them, so a panel hidden earlier
                ' stays hidden until a handler such as ToolContactSplit_Click clears its collapsed
                ' state. The metrics panel collapses only when both the metrics list and the graph
                ' overview are off; if either is on, it is left as it was.
                Case TabPageContact.Name
                    If Not DisplayMenuMetricsList.Checked And
                       Not DisplayMenuGraphOverview.Checked _
                    Then SplitContainerContact.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentList.Checked _
                    Then SplitContainerContactTable.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentSelection.Checked _
                    Then SplitContainerContactData.Panel2Collapsed = True

                    ' set toolbar view icon
                    ToolButtonContact.Enabled = False
                    ' The active view's button is disabled and the other four are enabled, so
                    ' exactly one view button is unavailable at a time.
                    ToolButtonCompany.Enabled = True
                    ToolButtonInvoice.Enabled = True
                    ToolButtonProspect.Enabled = True
                    ToolButtonProduct.Enabled = True

                    ' Runs after the panel states are set, so the contact widgets and split icon
                    ' are updated against the final layout.
                    EnableDisableContactGUI()
                    SetIconContactSplit()

                Case TabPageCompany.Name
                    If Not DisplayMenuMetricsList.Checked And
                       Not DisplayMenuGraphOverview.Checked _
                    Then SplitContainerCompany.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentList.Checked _
                    Then SplitContainerCompanyTable.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentSelection.Checked _
                    Then SplitContainerCompanyData.Panel2Collapsed = True

                    ' set toolbar view icon
                    ToolButtonContact.Enabled = True
                    ToolButtonCompany.Enabled = False
                    ToolButtonInvoice.Enabled = True
                    ToolButtonProspect.Enabled = True
                    ToolButtonProduct.Enabled = True

                    EnableDisableCompanyGUI()
                    ' Same order as the contact case: panels first, then widget state and split
                    ' icon.
                    SetIconCompanySplit()

                Case TabPageInvoice.Name
                    If Not DisplayMenuMetricsList.Checked And
                       Not DisplayMenuGraphOverview.Checked _
                    Then SplitContainerInvoice.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentList.Checked _
                    Then SplitContainerInvoiceTable.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentSelection.Checked _
                    Then SplitContainerInvoiceData.Panel2Collapsed = True

                    ' set toolbar view icon
                    ToolButtonContact.Enabled = True
                    ToolButtonCompany.Enabled = True
                    ToolButtonInvoice.Enabled = False
                    ToolButtonProspect.Enabled = True
                    ToolButtonProduct.Enabled = True

                    EnableDisableInvoiceGUI()
                    SetIconInvoiceSplit()

                ' The prospect case has no data split, so the content-selection flag read above is
                ' not applied to this view.
                Case TabPageProspect.Name
                    If Not DisplayMenuMetricsList.Checked And
                       Not DisplayMenuGraphOverview.Checked _
                    Then SplitContainerProspect.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentList.Checked _
                    Then SplitContainerProspectTable.Panel1Collapsed = True

                    ' set toolbar view icon
                    ToolButtonContact.Enabled = True
                    ToolButtonCompany.Enabled = True
                    ToolButtonInvoice.Enabled = True
                    ToolButtonProspect.Enabled = False
                    ToolButtonProduct.Enabled = True

                    EnableDisableProspectGUI()
                    SetIconProspectSplit()

                Case TabPageProduct.Name
                    If Not DisplayMenuMetricsList.Checked And
                       Not DisplayMenuGraphOverview.Checked _
                    Then SplitContainerProduct.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentList.Checked _
                    Then SplitContainerProductTable.Panel1Collapsed = True
                    If Not DisplayMenuCategoryContentSelection.Checked _
                    Then SplitContainerProductData.Panel2Collapsed = True

                    ' set toolbar view icon
                    ToolButtonContact.Enabled = True
                    ToolButtonCompany.Enabled = True
                    ToolButtonInvoice.Enabled = True
                    ToolButtonProspect.Enabled = True
                    ToolButtonProduct.Enabled = False

                    EnableDisableProductGUI()
                    SetIconProductSplit()
            End Select

        Catch ex As Exception
            ' The tab name is included in the message; theTabPage is not Nothing here because that
            ' case already returned.
            ErrorListMgnt.AddError("AddressBookDlg- displaying Tab operation failed: " & theTabPage.Name & "|" & ex.Message)
        Finally
            ' NotBusy sits in Finally, so the busy cursor is restored on errors and on the early
            ' return too.
            LibraryGlobal.BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' select Tab database view
    ''' </summary>
    Private Sub TabDatabase_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabDatabase.Selected

        Try
            With TabDatabase
                ' The currently selected page is passed to TabDatabaseSelected, which returns at
                ' once if it is Nothing.
                Call TabDatabaseSelected(.SelectedTab)
                .SelectedTab = .SelectedTab
            End With

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Tab operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' check contact count allowed by licence edition
    ''' </summary>
    Private Function CheckContactCount() As Boolean

        ' Returns True unless the licence is missing, or the edition is IsNone and the contact
        ' counter check fails. Licensed editions skip the count. For an IsNone edition a
        ' "Contacts" count of 25 still passes, so a 26th record can be added; at 26 the message is
        ' shown and False is returned.
        Dim myDefault As Boolean = True
        Try
            If LicenceKeyManagement.currentLicence Is Nothing Then
                ' Without a loaded licence, adding is blocked, and the error is reported with the
                ' extra True flag.
                ErrorListMgnt.AddError("Unable to check licence edition. Adding contact record is stopped.", True)
                Return False
            End If

            If LicenceKeyManagement.currentLicence.IsNone Then
                ' Counters that were never built block the add rather than letting it through
                ' uncounted.
                If TheAddressBook.theContacts.theCounters Is Nothing Then
                    LogIt("Contact- Unable to check metrics categories. " & LicenceKeyManagement.currentLicence.GetLabelEdition)
                    Return False
                End If

                With TheAddressBook.theContacts
                    Dim myCount = .theCounters.Count
                    ' A negative count is treated as unreadable metrics and blocks the add.
                    If myCount < 0 Then
                        LogIt("Contact- Unable to check metrics values. " & LicenceKeyManagement.currentLicence.GetLabelEdition)
                        Return False
                    End If

                    ' AndAlso means the "Contacts" entry is looked up only when the counters are
                    ' not empty; empty counters fall through and the add is allowed.
                    If myCount > 0 AndAlso .theCounters("Contacts") > 25 _
                    Then
                        ' The dialog shows the current count between messages 110 and 111, titled
                        ' "Contact".
                        DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(110) &
                                                         .theCounters("Contacts") & vbCrLf &
                                                         LanguageMgnt.GetMessage(111),
                                                         "Contact")
                        Return False
                    End If
                End With
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- checking contact licence operation failed.|" & ex.Message)
            ' Any exception during the check blocks the add instead of allowing it.
            Return False
        End Try

        ' myDefault is never changed, so every path that reaches this line returns True.
        Return myDefault
    End Function

    ''' <summary>
    ''' selection criteria split form
    ''' </summary>
    Private Sub ToolContactSplit_Click(sender As System.Object, e As EventArgs) Handles ToolContactSplit.Click

        ' Switches the contact metrics panel and sets both metrics menu items to match. Saving
        ' them right away means TabDatabaseSelected reads the same state the next time the contact
        ' view is selected.
        Try
            With SplitContainerContact
                If .Panel1Collapsed Then
                    ' set panel1 visible
                    DisplayMenuMetricsList.Checked = True
                    DisplayMenuGraphOverview.Checked = True
                    .Panel1Collapsed = False
                Else
                    DisplayMenuMetricsList.Checked = False
                    DisplayMenuGraphOverview.Checked = False
                    .Panel1Collapsed = True
                End If
            End With
            Call SaveDisplayMetricsPrefs()
            Call SetIconContactSplit()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- hiding or showing contact metrics aera operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' display category menu click
    ''' </summary>
    Private Sub ToolContactSplitCategory_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactSplitCategory.Click

        ' Reuses the category list menu handler and passes this button as the sender, so both
        ' controls behave the same way.
        Try
            ' show or hide category list
            Call DisplayMenuCategoryContentList_Click(sender, e)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- hiding or showing contact categories list operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' add new Contact to file
    ''' </summary>
    Private Sub ToolContactAdd_Click(sender As System.Object, e As System.EventArgs) _
        Handles ToolContactAdd.Click

        ' StopTimer is set before Try and cleared in Finally, so it stays set for the whole add,
        ' including the licence check's early Return.
        StopTimer = True
        Try
            ' mouse is busy
            LibraryGlobal.BusyMgnt.Busy()  ' Cursor
            LogIt("Ask to add new Contact: " & ToolContactCount.Text)

            ' no contact?
            If TheAddressBook.theContacts Is Nothing _
            Then
                ' create new Contact
                If Not TheAddressBook.NewContactDB(Nothing, Nothing) _
                Then ErrorListMgnt.AddError("AddressBookDlg- allocating new Contact database operation failed.")
            End If

            ' Checked again because NewContactDB may have failed and left theContacts as Nothing.
            If TheAddressBook.theContacts IsNot Nothing _
            Then
                ' myAccess starts as Nothing; after the dialog, a non-empty value is converted
                ' with CBool, and a True result adds an invoice for the new contact.
                Dim myAccess As String = Nothing
                ' The licence limit is checked only after a contact database exists and before the
                ' entry dialog opens.
                If Not CheckContactCount() _
                Then Return

                ' display new Contact and return new id record displayed (if any)
                Dim myContact As String = TheAddressBook.theContacts.Display(0, VbGUImgnt.displayDialogType.displayNew, TheAddressBook, True,
                                                                             DataGridContact.BackgroundColor.ToArgb.ToString(),
                                                                             TheAddressBook.AcceptToAddDirectory, myAccess)
                ' Display returns the new record id as text; an empty result means nothing was
                ' added, and no refresh follows. The id must be numeric for the CLng below.
                If Len(myContact) > 0 _
                Then
                    ' The cursor is set busy again after the dialog closes, before the table is
                    ' rebuilt.
                    LibraryGlobal.BusyMgnt.Busy()  ' Cursor
                    ' refresh DataGridView
                    Call SetContactTable(False, Nothing, Nothing, True, False)
                    Call DisplayHtmlContactFromSearch(myContact, ToolContactOptionHidePrivate.Checked)
                    ' Any error from CBool on a non-Boolean myAccess is caught by the handler's
                    ' Catch.
                    Call CheckContactCategories(CLng(myContact))

                    ' add invoice
                    If Len(myAccess) > 0 AndAlso CBool(myAccess) _
                    Then Call AddInvoice(myContact, "Contact")
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- adding new Contact operation failed.|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()  ' Cursor
        End Try
    End Sub

    ''' <summary>
    ''' change Contact record to file
    ''' </summary>
    Private Sub ToolContactChange_Click(sender As System.Object, e As System.EventArgs) _
        Handles ToolContactChange.Click

        Try
            ' With no selection the handler does nothing; with several rows selected, only the
            ' first entry of SelectedRows is changed.
            If DataGridContact.SelectedRows.Count <= 0 _
            Then Return

            ' change current selection
            Call ChangeRowContact(DataGridContact.SelectedRows(0), False, True)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing Contact operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' duplicate current Contact to file
    ''' </summary>
    Private Sub ToolContactDuplicate_Click(sender As System.Object, e As System.EventArgs) _
        Handles ToolContactDuplicate.Click

        ' StopTimer stays set through the confirmation dialog and the copies, and it is cleared on
        ' cancel as well.
        StopTimer = True
        Try
            ' mouse is busy
            LibraryGlobal.BusyMgnt.Busy()  ' Cursor
            LogIt("Ask to duplicate selected Contact: " & ToolContactCount.Text)

            If TheAddressBook.theContacts IsNot Nothing _
            Then
                If Not CheckContactCount() Then Return

                ' search cell content for concerned row(s)
                Dim myContactName As String = Nothing
                ' The Collection is 1-based and holds the selected rows in grid order, for the
                ' reverse loop below.
                Dim myTable As New Collection
                For Each dgvRow As DataGridViewRow In DataGridContact.Rows
                    If dgvRow.Selected Then
                        ' record row index
                        myTable.Add(dgvRow)

                        ' display rows
                        myContactName &= vbCrLf & dgvRow.Index + 1 & ")"
                        ' Every cell except the id column is added to the confirmation text, after
                        ' an "n)" label where n is the row index plus one (index 0 shows "1)").
                        ' Empty cells are set to "" in the grid itself before being read.
                        For Each cell As DataGridViewCell In dgvRow.Cells
                            If cell.OwningColumn.HeaderText <> "id" Then
                                If cell.Value Is Nothing _
                                Then cell.Value = ""
                                myContactName &= " " & Trim(cell.Value.ToString)
                            End If
                        Next
                    End If
                Next

                ' confirm duplication
                If Not DialogMgnt.DialogTrueFalse(LanguageMgnt.GetFormMessage(TheFormName, 5) & vbCrLf & myContactName, Application.ProductName) Then
                    ' Exit Sub inside Try still runs Finally, so the timer flag and cursor are
                    ' reset on cancel.
                    LogIt("Contact duplication is cancelled.")
                    Exit Sub
                End If
                LibraryGlobal.BusyMgnt.Busy()  ' Cursor

                ' duplicate rows from last one
                Dim myView As String = Nothing
                ' Copies from the last stored row back to the first; with rows 2, 5 and 7
                ' selected, row 7 is copied first and row 2 last.
                For myRow As Integer = myTable.Count To 1 Step -1
                    With CType(myTable(myRow), DataGridViewRow)
                        ' duplicate current Contact record
                        CurrentContact = .Cells("id").Value.ToString
                        ' CurrentContact is the form-level field; it keeps the last processed id,
                        ' so the Catch message can name the record that failed.
                        myView = TheAddressBook.theContacts.Display(CLng(CurrentContact),
                                                                    VbGUImgnt.displayDialogType.Duplicate, Nothing, False,
                                                                    DataGridContact.BackgroundColor.ToArgb.ToString(),
                                                                    True)
                        ' A failed copy is reported, and the loop continues with the remaining
                        ' rows.
                        If Len(myView) <= 0 _
                        Then ErrorListMgnt.AddError("Unable to duplicate this Contact." & "|" & CLng(CurrentContact))
                    End With
                Next myRow

                ' refresh DataGridView
                Call SetContactTable(False, Nothing, Nothing, True, False)
                ' myView holds the result of the last pass, which is the copy of the first
                ' selected row, and only that record is displayed.
                Call DisplayHtmlContactFromSearch(myView, ToolContactOptionHidePrivate.Checked)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- duplicating current Contact operation failed: " & CurrentContact & "|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()  ' Cursor
        End Try
    End Sub

    ''' <summary>
    ''' delete selected Contact to file and data grid view
    ''' </summary>
    Private Sub ToolContactDelete_Click(sender As System.Object, e As System.EventArgs) _
        Handles ToolContactDelete.Click

        StopTimer = True
        Try
            ' The log includes the toolbar count text as it was before the deletion.
            LogIt("Ask to delete selected Contact: " & ToolContactCount.Text)

            If TheAddressBook.theContacts IsNot Nothing And
               DataGridContact.SelectedRows.Count > 0 _
            Then
                ' get name of deleted Contact
                Dim myContacts As String = LibraryGlobal.GridViewMgnt.GetSelectedRowsContent(DataGridContact,
                                                                                             False, False, " ",
                                                                                             True, 5) &
                    If(DataGridContact.SelectedRows.Count > 5,
                       vbCrLf & "...", "")
                ' The confirmation lists the content of up to five selected rows, and "..." is
                ' added above five; for example, eight selected rows show five lines followed by
                ' "...".
                If Not DialogMgnt.DialogTrueFalse(LanguageMgnt.GetFormMessage(TheFormName, 3) & vbCrLf &
                                                  myContacts,
                                                  Application.ProductName) _
                Then
                    LogIt("Contact deletion is cancelled.")
                    Exit Sub
                End If

                ' delete file
                Dim myNb = DataGridContact.SelectedRows.Count
                ' A grid row is removed only after its contact has been deleted, so a failed
                ' delete leaves the row in place and CurrentContact still holding its id.
                For Each dgvRow As DataGridViewRow In DataGridContact.SelectedRows
                    CurrentContact = dgvRow.Cells("id").Value.ToString
                    ' mouse is busy
                    LibraryGlobal.BusyMgnt.Busy(ToolContactDelete.ToolTipText & " " & myNb)  ' Cursor

                    ' delete Contact file
                    If Not TheAddressBook.theContacts.DeleteContact(CLng(CurrentContact), True) Then
                        LogIt("Unable to delete Contact with this ID: " & CurrentContact)
                    Else
                        CurrentContact = Nothing
                        ' remove deleted row
                        DataGridContact.Rows.Remove(dgvRow)
                    End If

                    ' myNb counts down in the busy text; three selected rows show 3, 2 and then 1.
                    myNb -= 1
                Next dgvRow

                ' mouse is busy
                LibraryGlobal.BusyMgnt.Busy()  ' Cursor

                ' save Contact index file
                TheAddressBook.theContacts.Save(Nothing)

                ' close browser view
                Call CloseBrowserView(BrowserContact, False)

                ' set widget button
                Call EnableDisableContactGUI()
                ' display metrics
                Call SetContactMetrics(False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- deleting selected Contact operation failed.|" & ex.Message)
        Finally
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()  ' Cursor
        End Try
    End Sub

    ''' <summary>
    ''' clear Contact table and files
    ''' </summary>
    Private Sub ToolContactClear_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactClear.Click

        ' Clearing uses the generic "are you sure" message instead of a list of records.
        StopTimer = True
        Try
            LogIt("Ask to clear Contact table: " & ToolContactCount.Text)
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure)) _
            Then
                LibraryGlobal.BusyMgnt.Busy(ToolContactClear.ToolTipText & "...")  ' Cursor

                ' delete all Contact files
                For Each dgvRow As DataGridViewRow In DataGridContact.Rows
                    ' Each contact is deleted with the second argument False, and a failure is
                    ' only logged. The grid is cleared below even when some deletes failed.
                    CurrentContact = dgvRow.Cells("id").Value.ToString
                    ' delete Contact file
                    If Not TheAddressBook.theContacts.DeleteContact(CLng(CurrentContact), False) _
                    Then LogIt("Unable to delete Contact with this ID: " & CurrentContact) _
                    Else CurrentContact = Nothing
                Next dgvRow
                DataGridContact.Rows.Clear()
                Call CloseBrowserView(BrowserContact, False)
            End If

        Catch ex As Exception
            ' Clearing errors are reported with the extra True flag, unlike the other handlers
            ' here.
            ErrorListMgnt.AddError("AddressBookDlg- clearing Contact operation failed|" & ex.Message, True)
        Finally
            ' These run in Finally, so the buttons and metrics are refreshed after a cancel, a
            ' success or an error.
            Call EnableDisableContactGUI()  ' set widget button
            Call SetContactMetrics(False)   ' display metrics
            StopTimer = False
            LibraryGlobal.BusyMgnt.NotBusy()  ' Cursor
        End Try
    End Sub

    ''' <summary>
    ''' display contact overview statistics
    ''' </summary>
    Private Sub ToolContactStatistic_Click(sender As System.Object, e As System.EventArgs) _
        Handles ToolContactStatistic.Click

        StopTimer = True
        Try
            ' Or evaluates both tests; the statistics are shown only when a contact database
            ' exists and the grid has at least one row.
            If TheAddressBook.theContacts Is Nothing Or
               DataGridContact.Rows.Count <= 0 _
            Then Return

            TheAddressBook.theContacts.DisplayMetrics()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Contact statistics operation failed.|" & ex.Message)
        Finally
            ' This handler sets no busy cursor, so only StopTimer is reset.
            StopTimer = False
        End Try
    End Sub

#End Region

End Class
