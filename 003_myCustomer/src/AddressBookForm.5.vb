' Handles the company and contact tabs of the address book window: editing the selected record
' through its change dialog, filling the two grids and their category lists, and switching menus
' and toolbar buttons to match. Companies and contacts follow the same path. SetXTable loads the
' data with GetTable, SetXTableContent (which can rebuild the columns through SetXTableView)
' writes the rows, and EnableDisableXGUI then stores the id of the first selected row in
' CurrentCompany or CurrentContact. ChangeRowX reads that stored id, so the GUI refresh has to run
' before an edit. StopTimer, the DONT_SHOW_* flags and BusyMgnt are shared state that each step
' sets and resets in its Finally block.
Imports System.ComponentModel
Imports myCustomer.ClassCompanyMgnt
Imports System.Drawing.Printing
Imports LibraryGlobal.VbGUImgnt
Imports myCustomer.CustomerMgnt
Imports myCustomer.ClassContactMgnt
Imports myCustomer.AddressBookMgnt
Imports myCustomer.ClassWindowsLayoutType
Imports myCustomer.ClassWindowsLayoutItem
Imports System.Drawing.Drawing2D
Imports System.Data.SQLite
Imports LibraryGlobal
Imports LibraryOfficeConverter
Imports myCustomer.ClassCustomerMgnt

Partial Public Class AddressBookForm
    Inherits Form

#Region "Company Methods"

    ''' <summary>
    ''' Opens the change dialog for CurrentCompany and acts on what Display hands back. An empty
    ''' returned id with an invoice reference jumps to that invoice. A non-empty id refreshes the
    ''' company grid, syncs its categories and may start a new invoice for it.
    ''' </summary>
    Private Sub ChangeRowCompany(Optional ByVal theRow As DataGridViewRow = Nothing, Optional ByVal dontSetMetrics As Boolean = False)

        ' StopTimer stays raised for the whole edit and is cleared in Finally, so it goes back to
        ' False even when the dialog throws.
        StopTimer = True

        Try
            BusyMgnt.Busy()
            If TheAddressBook.theCompanies IsNot Nothing Then
                ' EnableDisableCompanyGUI stores "0" when no row is selected, and "0" passes this
                ' test. Only a non-numeric value takes the logging branch.
                If IsNumeric(CurrentCompany) Then
                    Dim TheId As String = CurrentCompany
                    Dim InvoiceId As String = Nothing
                    ' InvoiceId goes in as Nothing. Both branches below only act on it when it is
                    ' non-empty afterwards, so its content comes from Display.
                    TheId = TheAddressBook.theCompanies.Display(CurrentCompany, VbGUImgnt.displayDialogType.Change, TheAddressBook, True, DataGridCompany.BackgroundColor.ToArgb.ToString, TheAddressBook.AcceptToAddDirectory, InvoiceId)
                    If Len(TheId) <= 0 Then
                        If Len(InvoiceId) > 0 Then
                            ' An empty returned id with a reference opens an existing invoice. The
                            ' reference is a flag and an invoice id joined by "]|[", for example
                            ' "True]|[42" gives datas(0) = "True" and datas(1) = "42".
                            Dim datas() As String = Split(InvoiceId, "]|[")
                            If CBool(datas(0)) And IsNumeric(datas(1)) Then
                                ' DGVcellSearch returns -1 when no row of DataGridInvoice has that
                                ' value in its "id" column, and then nothing is opened.
                                Dim theRowIndex = GridViewMgnt.DGVcellSearch(datas(1), DataGridInvoice, "id")
                                If theRowIndex <> -1 Then
                                    ' The tab is only switched when the invoice page is not
                                    ' already shown, so the invoice edit happens with its grid
                                    ' visible.
                                    If TabDatabase.SelectedTab.Name <> TabPageInvoice.Name Then

                                        TabDatabase.SelectedTab = TabPageInvoice

                                    End If

                                    ' The invoice edit uses the invoice toolbar's hide-private
                                    ' option, not the company one.
                                    ChangeRowInvoice(DataGridInvoice.Rows.Item(theRowIndex), , ToolInvoiceOptionHidePrivate.Checked)
                                End If
                            Else
                                LogIt("Unable to change Invoice of Company: " & InvoiceId)
                            End If
                        End If
                    Else
                        BusyMgnt.Busy()
                        ' When UpdateTable succeeds, only the edited row is refreshed and its HTML
                        ' view redrawn. Otherwise the column layout is rebuilt and the statistics
                        ' recomputed.
                        If TheAddressBook.theCompanies.UpdateTable(TheId) Then
                            AddressBookMgnt.UpdateCompanyGridRow(DataGridCompany, theRow, TheAddressBook.theCompanies.DisplayTableProcess, TheId, ToolCompanyOptionHidePrivate.Checked)
                            DisplayHtmlCompany(TheId, , True)
                        Else

                            SetCompanyTableView()

                            TheAddressBook.theCompanies.UpdateStats()

                        End If

                        ' CLng needs TheId to be a whole number. A value that cannot convert
                        ' throws, and the Catch below logs it.
                        CheckCompanyCategories(CLng(TheId))
                        If Len(InvoiceId) > 0 Then
                            ' In this branch InvoiceId is read as a plain Boolean string, not
                            ' split. For example "True" starts AddInvoice for this company, while
                            ' "False" does nothing.
                            If CBool(InvoiceId) Then
                                AddInvoice(TheId, "Company")
                            End If
                        End If
                    End If
                Else
                    LogIt("Unable to change company data, id access operation failed: " & CurrentCompany)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing current Company operation failed.|" & ex.Message)
        Finally
            StopTimer = False
            ' Metrics are refreshed last, after the grid work, unless the caller passes
            ' dontSetMetrics to refresh them itself.
            If Not dontSetMetrics Then

                SetCompanyMetrics()

            End If
            BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Falls back to the default company layout when there is no address book, no company data, or
    ''' the stored columns cannot be applied. Otherwise it adds Tags, id and hash if they are
    ''' missing, because other code looks up "id" by name, for example EnableDisableCompanyGUI.
    ''' </summary>
    Private Sub SetCompanyTableView()
        Try
            If TheAddressBook Is Nothing OrElse TheAddressBook.theCompanies Is Nothing OrElse Not TheAddressBook.theCompanies.UpdateColumnsTable(DataGridCompany) Then
                SetDefaultCompanyTable(DataGridCompany)
            Else
                If Not DataGridCompany.Columns.Contains("Tags") Then
                    GridViewMgnt.AddColumn(DataGridCompany, "Tags",, True,, DataGridViewContentAlignment.MiddleLeft, False)
                End If
                If Not DataGridCompany.Columns.Contains("id") Then
                    GridViewMgnt.AddColumn(DataGridCompany, "id",, True,, DataGridViewContentAlignment.MiddleLeft, False)
                End If
                If Not DataGridCompany.Columns.Contains("hash") Then
                    GridViewMgnt.AddColumn(DataGridCompany, "hash",, True,, DataGridViewContentAlignment.MiddleLeft, False)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company table view operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills DataGridCompany from DisplayTableProcess, optionally clearing the columns first. It
    ''' filters by the given categories (or those read from ListCategoryCompany) and can limit the
    ''' update to one company.
    ''' </summary>
    Private Function SetCompanyTableContent(Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal idCompany As String = Nothing,
                                            Optional ByVal clearItBefore As Boolean = True) As Boolean

        Dim IsContentChanged As Boolean = False

        ' DONT_SHOW_COMPANY is True only while the rows are written. Finally resets it, so a
        ' failed fill does not leave it raised.
        DONT_SHOW_COMPANY = True

        Try

            ' Passing clearItBefore = False keeps the current columns, so only the content is
            ' rewritten.
            If clearItBefore Then

                SetCompanyTableView()

            End If

            Dim CategoryList2 As List(Of String) = Nothing
            ' With no list given, the categories are read from the columns of ListCategoryCompany
            ' into CategoryList2. A given list is used as it stands.
            If CategoryList Is Nothing Then
                LogIt("Getting Company categories list...")
                ListViewMgnt.GetListVColumns(CategoryList2, ListCategoryCompany)
            Else
                CategoryList2 = CategoryList
            End If

            AddressBookMgnt.SetCompanyGridView(DataGridCompany, CategoryList2, TheAddressBook.theCompanies.DisplayTableProcess, ToolCompanyOptionHidePrivate.Checked, idCompany)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company table content operation failed: " & idCompany & "|" & ex.Message)
        Finally
            DONT_SHOW_COMPANY = False
        End Try

        Return IsContentChanged
    End Function

    ''' <summary>
    ''' Reloads the company data and then the grid. When idCompany is set, GetTable receives a
    ''' one-element set so that only that company is loaded, for example "17" becomes {17}.
    ''' </summary>
    Private Sub SetCompanyTable(Optional ByVal dontSetMetrics As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing,
                                Optional ByVal idCompany As String = Nothing, Optional ByVal clearItBefore As Boolean = True, Optional ByVal buildSmallTable As Boolean = False)

        Try
            If TheAddressBook.theCompanies IsNot Nothing Then
                Dim ListOfCustomer As SortedSet(Of Long) = Nothing
                If Len(idCompany) > 0 Then
                    ListOfCustomer = New SortedSet(Of Long)
                    If ListOfCustomer IsNot Nothing Then
                        ' The string id is converted to Long when it is added. A non-numeric id
                        ' throws here and is logged by the Catch.
                        ListOfCustomer.Add(idCompany)
                    End If
                End If
                ' When GetTable fails, the grid keeps a valid column layout and the statistics are
                ' recomputed instead of filling content.
                If TheAddressBook.theCompanies.GetTable(True, False,, True, buildSmallTable, ListOfCustomer) Then
                    SetCompanyTableContent(CategoryList, idCompany, clearItBefore)
                Else

                    SetCompanyTableView()

                    TheAddressBook.theCompanies.UpdateStats()

                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company table operation failed: " & idCompany & "|" & ex.Message)
        Finally
            ' Running this in Finally keeps the toolbar and CurrentCompany in step with the grid
            ' even after a failed load.
            EnableDisableCompanyGUI()
            If Not dontSetMetrics Then

                SetCompanyMetrics()

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds ListCategoryCompany only when its ";"-joined text differs from the stored
    ''' categories. An empty store falls back to the default company categories. Check states are
    ''' then restored from preferences under "Category". Returns True unless an exception occurs.
    ''' </summary>
    Private Function SetCompanyCategories() As Boolean

        Dim IsOperationOK As Boolean = False

        Try
            Dim listIdPlainText = TheAddressBook.GetCategories("Company")
            ' For example, stored "A;B" against a list showing only "A" differs, so the list is
            ' rebuilt as A, B. Identical text leaves the list and its check marks untouched.
            If ListViewMgnt.ListVtoString(ListCategoryCompany, ";") <> listIdPlainText Then
                If Len(listIdPlainText) > 0 Then
                    ListViewMgnt.SetListVfromString(ListCategoryCompany, listIdPlainText, ";")
                Else
                    ListViewMgnt.SetListVfromList(ListCategoryCompany, AddressBookMgnt.GetDefaultCompanyCategories)
                End If
                PreferencesMgnt.GetPreferencesCheck(ListCategoryCompany.Name, ListCategoryCompany, "Category")
            End If
            IsOperationOK = True
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company categories list operation failed.|" & ex.Message)
        End Try

        Return IsOperationOK
    End Function

#End Region

#Region "Contact Methods"

    ''' <summary>
    ''' Only runs when the address book accepts additions to its directory. The contact's main
    ''' category is first added to its selected categories if absent. The entries ListDiffList
    ''' returns for the list view against those selections are appended to ListCategoryContact, and
    ''' the whole list is saved as ";"-joined text.
    ''' </summary>
    Private Sub CheckContactCategories(ByVal theId As Long)
        Try
            If TheAddressBook.AcceptToAddDirectory Then
                Dim Category As ClassCategoryMgnt.ClassCategory = TheAddressBook.theContacts.GetCategroriesFromXml(theId)
                If Category IsNot Nothing Then
                    If Not Category.CategorySelected.Contains(Category.Category) Then
                        Category.CategorySelected.Add(Category.Category)
                    End If
                    Dim DiffList As List(Of String) = ListMgnt.ListDiffList(ListViewMgnt.ListVtoList(ListCategoryContact), Category.CategorySelected)
                    ' Any non-Nothing result triggers the save, including an empty one.
                    If DiffList IsNot Nothing Then
                        For Each item In DiffList
                            ListCategoryContact.Items.Add(item)
                        Next
                        TheAddressBook.SaveCategories("Contact", ListViewMgnt.ListVtoString(ListCategoryContact, ";"))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing Contact categories list operation failed: " & theId & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ChangeRowCompany, with two differences. displayPrivate is passed to the HTML
    ''' view, and a failed display clears the row selection state of DataGridContact.
    ''' </summary>
    Private Sub ChangeRowContact(Optional ByVal theRow As DataGridViewRow = Nothing, Optional ByVal dontSetMetrics As Boolean = False,
                                 Optional ByVal displayPrivate As Boolean = True)

        StopTimer = True

        Try
            BusyMgnt.Busy()
            If TheAddressBook.theContacts IsNot Nothing Then
                ' CurrentContact is "0" when nothing is selected and still passes. Only a
                ' non-numeric value is logged instead of edited.
                If IsNumeric(CurrentContact) Then
                    Dim TheId As String = CurrentContact
                    Dim InvoiceId As String = Nothing
                    TheId = TheAddressBook.theContacts.Display(CurrentContact, VbGUImgnt.displayDialogType.Change, TheAddressBook, True, DataGridContact.BackgroundColor.ToArgb.ToString, TheAddressBook.AcceptToAddDirectory, InvoiceId)
                    If Len(TheId) <= 0 Then
                        If Len(InvoiceId) > 0 Then
                            ' Same "flag]|[id" reference as for companies. The flag must convert
                            ' to True and the id must be numeric before the invoice grid is
                            ' searched.
                            Dim datas() As String = Split(InvoiceId, "]|[")
                            If CBool(datas(0)) And IsNumeric(datas(1)) Then
                                Dim theRowIndex = GridViewMgnt.DGVcellSearch(datas(1), DataGridInvoice, "id")
                                If theRowIndex <> -1 Then
                                    If TabDatabase.SelectedTab.Name <> TabPageInvoice.Name Then

                                        TabDatabase.SelectedTab = TabPageInvoice

                                    End If

                                    ChangeRowInvoice(DataGridInvoice.Rows.Item(theRowIndex), , ToolInvoiceOptionHidePrivate.Checked)
                                End If
                            Else
                                LogIt("Unable to change Invoice of Contact: " & InvoiceId)
                            End If
                        End If
                    Else
                        BusyMgnt.Busy()
                        ' A successful UpdateTable refreshes only the edited row. A failure
                        ' rebuilds the contact columns and recomputes the statistics.
                        If TheAddressBook.theContacts.UpdateTable(TheId) Then
                            AddressBookMgnt.UpdateContactGridRow(DataGridContact, theRow, TheAddressBook.theContacts.DisplayTableProcess, TheId, ToolContactOptionHidePrivate.Checked)
                            ' When DisplayHtmlContact reports failure, UnselectedRowsToFalse is
                            ' applied to DataGridContact, so the grid does not keep a selection
                            ' state for a contact that could not be shown.
                            If Not DisplayHtmlContact(TheId,, displayPrivate) Then
                                GridViewMgnt.UnselectedRowsToFalse(DataGridContact)
                            End If
                        Else

                            SetContactTableView()

                            TheAddressBook.theContacts.UpdateStats()

                        End If

                        ' The contact's categories are merged into ListCategoryContact after every
                        ' successful dialog, whichever grid branch ran.
                        CheckContactCategories(CLng(TheId))

                        If Len(InvoiceId) > 0 Then
                            ' A plain "True" here starts a new invoice for this contact.
                            If CBool(InvoiceId) Then
                                AddInvoice(TheId, "Contact")
                            End If
                        End If
                    End If

                Else
                    LogIt("Unable to change Contact data, id access operation failed: " & CurrentContact)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing current Contact operation failed: " & CurrentContact & "|" & ex.Message)
        Finally
            StopTimer = False
            If Not dontSetMetrics Then

                SetContactMetrics()

            End If
            BusyMgnt.NotBusy()
        End Try
    End Sub

    Private Sub SetContactTableView()
        Try
            ' The default layout is used when the stored columns cannot be applied. Otherwise the
            ' Tags, id and hash columns are made sure to exist, hidden as SetDefaultContactTable makes them.
            If TheAddressBook Is Nothing OrElse TheAddressBook.theContacts Is Nothing OrElse Not TheAddressBook.theContacts.UpdateColumnsTable(DataGridContact) Then
                SetDefaultContactTable(DataGridContact)
            Else
                If Not DataGridContact.Columns.Contains("Tags") Then
                    GridViewMgnt.AddColumn(DataGridContact, "Tags",, True,, DataGridViewContentAlignment.MiddleLeft, False)
                End If
                If Not DataGridContact.Columns.Contains("id") Then
                    GridViewMgnt.AddColumn(DataGridContact, "id",, True,, DataGridViewContentAlignment.MiddleLeft, False)
                End If
                If Not DataGridContact.Columns.Contains("hash") Then
                    GridViewMgnt.AddColumn(DataGridContact, "hash",, True,, DataGridViewContentAlignment.MiddleLeft, False)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Contact table view operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Contact version of SetCompanyTableContent. DONT_SHOW_CONTACT is raised only while
    ''' DataGridContact is filled, and the columns are rebuilt first unless clearItBefore is False.
    ''' </summary>
    Private Function SetContactTableContent(Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal idContact As String = Nothing,
                                            Optional ByVal clearItBefore As Boolean = True) As Boolean

        Dim IsContentChanged As Boolean = False

        DONT_SHOW_CONTACT = True

        Try

            If clearItBefore Then

                SetContactTableView()

            End If

            Dim CategoryList2 As List(Of String) = Nothing
            ' With no category list given, the columns of ListCategoryContact are read instead.
            If CategoryList Is Nothing Then
                LogIt("Getting Contact categories list...")
                ListViewMgnt.GetListVColumns(CategoryList2, ListCategoryContact)
            Else
                CategoryList2 = CategoryList
            End If

            AddressBookMgnt.SetContactGridView(DataGridContact, CategoryList2, TheAddressBook.theContacts.DisplayTableProcess, ToolContactOptionHidePrivate.Checked, idContact)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Contact table content operation failed.|" & ex.Message)
        Finally
            DONT_SHOW_CONTACT = False
        End Try

        Return IsContentChanged
    End Function

    ''' <summary>
    ''' Reloads contact data with GetTable, limited to one id when idContact is set, then fills the
    ''' grid. It always ends by refreshing the contact toolbar and, unless told not to, the metrics.
    ''' </summary>
    Private Sub SetContactTable(Optional ByVal dontSetMetrics As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing,
                                Optional ByVal idContact As String = Nothing, Optional ByVal clearItBefore As Boolean = True, Optional ByVal buildSmallTable As Boolean = False)

        Try
            If TheAddressBook.theContacts IsNot Nothing Then
                Dim ListOfCustomer As SortedSet(Of Long) = Nothing
                If Len(idContact) > 0 Then
                    ListOfCustomer = New SortedSet(Of Long)
                    If ListOfCustomer IsNot Nothing Then
                        ' The string id is converted to Long here, so a non-numeric idContact ends
                        ' in the Catch.
                        ListOfCustomer.Add(idContact)
                    End If
                End If
                ' On failure the columns are reset and statistics updated, as in ChangeRowContact.
                If TheAddressBook.theContacts.GetTable(True, False,, True, buildSmallTable, ListOfCustomer) Then
                    SetContactTableContent(CategoryList, idContact, clearItBefore)
                Else

                    SetContactTableView()

                    TheAddressBook.theContacts.UpdateStats()

                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Contact table operation failed.|" & ex.Message)
        Finally
            ' Finally ensures CurrentContact and the contact buttons follow the grid's final
            ' state.
            EnableDisableContactGUI()
            If Not dontSetMetrics Then

                SetContactMetrics()

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Contact version of SetCompanyCategories. The list view is reloaded only when its ";"-joined
    ''' text differs from the stored value, and an empty store loads the default contact categories.
    ''' </summary>
    Private Function SetContactCategories() As Boolean

        Dim IsOperationOK As Boolean = False

        Try
            Dim listIdPlainText = TheAddressBook.GetCategories("Contact")
            If ListViewMgnt.ListVtoString(ListCategoryContact, ";") <> listIdPlainText Then
                If Len(listIdPlainText) > 0 Then
                    ListViewMgnt.SetListVfromString(ListCategoryContact, listIdPlainText, ";")
                Else
                    ListViewMgnt.SetListVfromList(ListCategoryContact, AddressBookMgnt.GetDefaultContactCategories)
                End If
                PreferencesMgnt.GetPreferencesCheck(ListCategoryContact.Name, ListCategoryContact, "Category")
            End If
            IsOperationOK = True
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Contact categories list operation failed.|" & ex.Message)
        End Try

        Return IsOperationOK
    End Function

#End Region

#Region "Gui Methods"

    ''' <summary>
    ''' TheEnbDis is True when no address book is open. New and Open are then enabled, while Close,
    ''' Delete, Search, Import, Export, Properties, the metrics menu, the record toolbars and the
    ''' database tabs are disabled or hidden. Opening a book inverts all of this.
    ''' </summary>
    Private Sub EnableDisableGUI()
        Try
            Dim TheEnbDis As Boolean
            If TheAddressBook IsNot Nothing Then
                TheEnbDis = False
            Else
                TheEnbDis = True
            End If
            BaseMenuItemNew.Enabled = TheEnbDis
            ToolApplicationNew.Enabled = TheEnbDis
            BaseMenuItemOpen.Enabled = TheEnbDis
            ToolApplicationOpen.Enabled = TheEnbDis
            BaseMenuItemClose.Enabled = Not TheEnbDis
            ToolApplicationClose.Enabled = Not TheEnbDis
            BaseMenuItemDelete.Enabled = Not TheEnbDis
            BaseMenuItemSearch.Enabled = Not TheEnbDis
            BaseMenuItemImport.Enabled = Not TheEnbDis
            BaseMenuItemExport.Enabled = Not TheEnbDis
            BaseMenuItemProperties.Enabled = Not TheEnbDis
            ToolApplicationProperties.Enabled = Not TheEnbDis
            BaseMenuItemZipCodUpdate.Enabled = Not TheEnbDis
            DisplayMenuMetric.Enabled = Not TheEnbDis
            TabDatabase.Visible = Not TheEnbDis
            ToolContact.Enabled = Not TheEnbDis
            ToolCompany.Enabled = Not TheEnbDis
            ToolInvoice.Enabled = Not TheEnbDis
            ToolProspect.Enabled = Not TheEnbDis

            ' The per-tab refreshes run after the main menu states. BaseMenuItemImport is also set
            ' inside the contact and company refreshes, so the value set there is the one that
            ' stays.
            EnableDisableContactGUI()
            EnableDisableCompanyGUI()
            EnableDisableInvoiceGUI()
            EnableDisableProspectGUI()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- enabling-disabling main controls operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets CurrentContact to "0" before reading the grid. With no selection, no "id" column or
    ''' no content, ChangeRowContact sees "0". Otherwise it sees the id of the first selected row.
    ''' </summary>
    Private Sub EnableDisableContactGUI()
        Try
            BaseMenuItemImport.Enabled = True
            CurrentContact = "0"
            If EnableToolBarContact() Then
                If DataGridContact.SelectedRows.Count > 0 Then
                    If DataGridContact.Columns.Contains("id") Then
                        CurrentContact = DataGridContact.SelectedRows(0).Cells.Item("id").Value.ToString
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- enabling-disabling Contact controls operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lets EnableToolButtonFromGrid set the contact buttons from DataGridContact and returns what
    ''' it reports about the grid content. An empty grid then forces every button off.
    ''' </summary>
    Private Function EnableToolBarContact() As Boolean

        Dim IsContentExisting As Boolean = False

        Try
            ' The Collection only carries the buttons into EnableToolButtonFromGrid and is cleared
            ' right after the call.
            Dim ToolButtonColl As New Collection
            If ToolButtonColl IsNot Nothing Then
                ToolButtonColl.Add(ToolContactChange)
                ToolButtonColl.Add(ToolContactDuplicate)
                ToolButtonColl.Add(ToolContactDelete)
                ToolButtonColl.Add(ToolContactClear)
                ToolButtonColl.Add(ToolContactStatistic)
                ToolButtonColl.Add(ToolContactInvoice)
                ToolButtonColl.Add(ToolContactEmail)
                ToolButtonColl.Add(ToolContactPhone)
                ToolButtonColl.Add(ToolContactPrint)
                ToolButtonColl.Add(ToolContactDisplayWeb)
                ToolButtonColl.Add(ToolContactExport)

                IsContentExisting = GridViewMgnt.EnableToolButtonFromGrid(DataGridContact, ToolButtonColl)

                ToolButtonColl.Clear()
                ToolButtonColl = Nothing
            End If

            If DataGridContact.Rows.Count <= 0 Then
                ToolContactChange.Enabled = False
                ToolContactDuplicate.Enabled = False
                ToolContactDelete.Enabled = False
                ToolContactClear.Enabled = False
                ToolContactStatistic.Enabled = False
                ToolContactInvoice.Enabled = False
                ToolContactEmail.Enabled = False
                ToolContactPhone.Enabled = False
                ToolContactPrint.Enabled = False
                ToolContactDisplayWeb.Enabled = False
                ToolContactExport.Enabled = False
            End If
            ' Search is enabled exactly when Clear is, so it follows the grid state decided above.
            ToolContactSearch.Enabled = ToolContactClear.Enabled

            ' The import and export submenu items are enabled on every call, whatever the grid
            ' holds.
            BaseMenuItemImportCSVorTSV.Enabled = True
            BaseMenuItemImportOutlook.Enabled = True
            BaseMenuItemImportCAM.Enabled = True
            BaseMenuItemImportXml.Enabled = True
            BaseMenuItemExportCSVorTSV.Enabled = True
            BaseMenuItemExportSQLite.Enabled = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- enabling Contact buttons operation failed|" & ex.Message, True)
        End Try

        Return IsContentExisting
    End Function

    ''' <summary>
    ''' Resets CurrentCompany to "0" and replaces it with the first selected row's id only when
    ''' EnableToolBarCompany reports content and the grid has an "id" column.
    ''' </summary>
    Private Sub EnableDisableCompanyGUI()
        Try
            BaseMenuItemImport.Enabled = True
            CurrentCompany = "0"
            If EnableToolBarCompany() Then
                If DataGridCompany.SelectedRows.Count > 0 Then
                    If DataGridCompany.Columns.Contains("id") Then
                        CurrentCompany = DataGridCompany.SelectedRows(0).Cells.Item("id").Value.ToString
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- enabling-disabling Company controls operation failed.|" & ex.Message)
        End Try
    End Sub

#End Region

End Class
