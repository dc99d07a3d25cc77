' Fills the metrics list views on the address book form's tabs with counts read from each
' collection's counter dictionary. Each tab method (contacts, companies, invoices, prospects,
' products) first returns early when data is missing. It then shows a busy message, optionally
' clears its list, and upserts one row per counter: it searches the list's first group for the
' localized label, then either adds a label/value row or rewrites the value column of the row it
' found. Contacts and companies then pass the same list and dictionary to SetGenericMetrics for
' the shared address, phone, web and notes rows. Invoices, prospects and products finish with
' rank, status or date helpers, and every method logs failures through ErrorListMgnt instead of
' throwing.
Imports LibraryGlobal

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form


#Region "Tab Contact"

#Region "Metrics"

#End Region

#End Region

#Region "Tab Company"


#End Region


#Region "Tab Quote"

#End Region

#Region "Tab PurchaseOrder"


#End Region

#Region "Tab ShippingOrder"

#End Region

#Region "Tab Project"

#End Region

#Region "Tab Invoice"
#End Region

#Region "Tab Prospects"

#End Region

#Region "Tab Product"

#Region "Metrics"

#End Region

#End Region

#Region "Metrics functions"


    ''' <summary>
    ''' Adds or refreshes four rows shared by several tabs (addresses, phones, web, notes) in the
    ''' given list, then lets ModuleStatistic append rank and date rows from the same dictionary.
    ''' The dictionary must hold the keys Addresses, Phones, Web and Notes. A missing key makes the
    ''' indexer throw KeyNotFoundException, which the Catch logs, and rows already written stay in
    ''' place. SetContactMetrics and SetCompanyMetrics call it after writing their own rows, so it
    ''' never clears the list itself.
    ''' </summary>
    Private Sub SetGenericMetrics(ByRef listViewMetrics As ListView, ByVal theCounters As Dictionary(Of String, Integer))
        Try
            ' A null list or null counters is a silent no-op. Nothing is logged except the closing
            ' message, because an Exit Sub inside Try still runs the Finally block.
            If listViewMetrics Is Nothing Or theCounters Is Nothing Then
                Exit Sub
            End If
            ' An empty dictionary also leaves the list untouched and logs no error.
            If theCounters.Count > 0 Then
                ' Every row label comes from LanguageMgnt.GetFormMessage, so without a current
                ' language the method logs an error and stops before writing any row.
                If LanguageMgnt.currentLanguage Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to display generic metrics|Language object is empty", False, False, True, True, LogEventManagement.TypeOfLog.error)
                    Exit Sub
                End If
                If listViewMetrics.Groups Is Nothing Then
                    ErrorListMgnt.AddError("AddressBookDlg- unable to display generic metrics|Group's list is empty", False, False, True, True, LogEventManagement.TypeOfLog.error)
                    Exit Sub
                End If
                ' With no groups there is no Groups(0) to file rows under, so this case is skipped
                ' silently, unlike the null Groups case above, which is logged.
                If listViewMetrics.Groups.Count > 0 Then
                    LogIt("Starting generic metrics data...", False)
                    ' itemPosition receives the row index found by the lookup, and the code treats
                    ' any negative value as no row with this label yet.
                    Dim itemPosition As Integer = -1
                    Dim theValue As String = Nothing
                    'Addresses|Adresses
                    theValue = LanguageMgnt.GetFormMessage(TheFormName, 44, Nothing, False)
                    ' The search is limited to the first group by passing its name, which matches
                    ' the group the add branch assigns, so a row added here is found on the next
                    ' call.
                    itemPosition = ListViewMgnt.SearchListVPositionValue(listViewMetrics, theValue, 1, True, True, -1, Nothing, listViewMetrics.Groups(0).Name)
                    If itemPosition < 0 Then
                        ' Items.Add returns the new ListViewItem, so the With block adds the count
                        ' as sub-item 1 and files the row under the first group. Sub-item 1 is the
                        ' cell the update branch rewrites.
                        With listViewMetrics.Items.Add(theValue)
                            .SubItems.Add(theCounters("Addresses").ToString)
                            .Group = listViewMetrics.Groups(0)
                        End With
                    Else
                        ' Example: a first call with Addresses = 7 adds a row showing 7, and a
                        ' later call with Addresses = 9 finds that row and changes only this cell
                        ' to 9.
                        listViewMetrics.Items(itemPosition).SubItems(1).Text = theCounters("Addresses").ToString
                    End If
                    'Phones/Téléphones
                    theValue = LanguageMgnt.GetFormMessage(TheFormName, 45, Nothing, False)
                    ' Same upsert for the phone count, which needs the key Phones in the
                    ' dictionary.
                    itemPosition = ListViewMgnt.SearchListVPositionValue(listViewMetrics, theValue, 1, True, True, -1, Nothing, listViewMetrics.Groups(0).Name)
                    If itemPosition < 0 Then
                        With listViewMetrics.Items.Add(theValue)
                            .SubItems.Add(theCounters("Phones").ToString)
                            .Group = listViewMetrics.Groups(0)
                        End With
                    Else
                        listViewMetrics.Items(itemPosition).SubItems(1).Text = theCounters("Phones").ToString
                    End If
                    'Web
                    theValue = LanguageMgnt.GetFormMessage(TheFormName, 46, Nothing, False)
                    ' Same upsert for the web count, read from the key Web.
                    itemPosition = ListViewMgnt.SearchListVPositionValue(listViewMetrics, theValue, 1, True, True, -1, Nothing, listViewMetrics.Groups(0).Name)
                    If itemPosition < 0 Then
                        With listViewMetrics.Items.Add(theValue)
                            .SubItems.Add(theCounters("Web").ToString)
                            .Group = listViewMetrics.Groups(0)
                        End With
                    Else
                        listViewMetrics.Items(itemPosition).SubItems(1).Text = theCounters("Web").ToString
                    End If
                    'Notes
                    theValue = LanguageMgnt.GetFormMessage(TheFormName, 47, Nothing, False)
                    ' Same upsert for the notes count, read from the key Notes; this is the last
                    ' generic row before the statistic helpers run.
                    itemPosition = ListViewMgnt.SearchListVPositionValue(listViewMetrics, theValue, 1, True, True, -1, Nothing, listViewMetrics.Groups(0).Name)
                    If itemPosition < 0 Then
                        With listViewMetrics.Items.Add(theValue)
                            .SubItems.Add(theCounters("Notes").ToString)
                            .Group = listViewMetrics.Groups(0)
                        End With
                    Else
                        listViewMetrics.Items(itemPosition).SubItems(1).Text = theCounters("Notes").ToString
                    End If
                    ' Rank rows and then date rows are added from the same dictionary.
                    ' ModuleStatistic receives the form's Name, while the labels above are looked
                    ' up with TheFormName.
                    ModuleStatistic.SetRankMetrics(Me.Name, listViewMetrics, theCounters)
                    ModuleStatistic.SetDateMetrics(Me.Name, listViewMetrics, theCounters)
                End If
            End If
        Catch ex As Exception
            ' Any exception, including a missing counter key, ends up here, and the rows written
            ' before the failure remain in the list.
            ErrorListMgnt.AddError("AddressBookDlg- creating generic metrics operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.error)
        Finally
            ' Runs on every exit, including the early Exit Sub branches, so an ending line can be
            ' logged without a matching starting line.
            LogIt("Ending generic metrics data...", False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the contact tab's metrics: contacts, personal, first-name and last-name rows, then
    ''' the generic rows, all from TheAddressBook.theContacts.theCounters. Rows are matched by their
    ''' label text, so pass clearItbefore = True when the list should be rebuilt rather than updated
    ''' in place, for instance when labels may have changed and old rows would otherwise stay beside
    ''' new ones.
    ''' </summary>
    Private Sub SetContactMetrics(Optional ByVal clearItbefore As Boolean = False)
        Try
            ' A missing address book or contact collection exits before the busy indicator is
            ' shown, yet the Finally still calls NotBusy.
            If TheAddressBook Is Nothing Then
                Exit Sub
            End If
            If TheAddressBook.theContacts Is Nothing Then
                Exit Sub
            End If
            ' The busy text is message 40, an ellipsis and the tab caption. It is paired with
            ' NotBusy in Finally, so the indicator is cleared on every path, errors included.
            BusyMgnt.Busy(LanguageMgnt.GetFormMessage(TheFormName, 40, Nothing, False) & "... " & TabPageContact.Text, False, False)
            ' Null or empty counters leave the list as it is and log nothing.
            If TheAddressBook.theContacts.theCounters IsNot Nothing Then
                If TheAddressBook.theContacts.theCounters.Count > 0 Then
                    ' The labels need a current language, so without one an error is logged and
                    ' nothing is written.
                    If LanguageMgnt.currentLanguage Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Contact's metrics|Language object is empty", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    If ListContactMetric.Groups Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Contact's metrics|Group's list is empty", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    LogIt("Starting metrics Contact data...", False)
                    ' Clearing happens only after the language and group checks pass, so a failed
                    ' check never leaves an emptied list. Only items are removed, so the groups
                    ' used through Groups(0) below survive.
                    If clearItbefore Then
                        ListContactMetric.Items.Clear()
                    End If
                    ' With no groups the rows are skipped silently, even if the list was just
                    ' cleared.
                    If ListContactMetric.Groups.Count > 0 Then
                        Dim itemPosition As Integer = -1
                        Dim theValue As String = Nothing
                        'Contacts|Contacts
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 41, Nothing, False)
                        ' Same find-or-add pattern as in SetGenericMetrics, restricted to the
                        ' first group.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListContactMetric, theValue, 1, True, True, -1, Nothing, ListContactMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListContactMetric.Items.Add(theValue)
                                ' The key Contacts must exist; otherwise the indexer throws and
                                ' the Catch below logs the failure.
                                .SubItems.Add(TheAddressBook.theContacts.theCounters("Contacts").ToString)
                                .Group = ListContactMetric.Groups(0)
                            End With
                        Else
                            ListContactMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theContacts.theCounters("Contacts").ToString
                        End If
                        'Personals|Personnels
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 62, Nothing, False)
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListContactMetric, theValue, 1, True, True, -1, Nothing, ListContactMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListContactMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theContacts.theCounters("Personal").ToString)
                                .Group = ListContactMetric.Groups(0)
                            End With
                        Else
                            ListContactMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theContacts.theCounters("Personal").ToString
                        End If
                        'Firstnames|Prénoms
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 60, Nothing, False)
                        ' Reads the key Firstname; every contact key here is singular even when
                        ' the label is plural.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListContactMetric, theValue, 1, True, True, -1, Nothing, ListContactMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListContactMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theContacts.theCounters("Firstname").ToString)
                                .Group = ListContactMetric.Groups(0)
                            End With
                        Else
                            ListContactMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theContacts.theCounters("Firstname").ToString
                        End If
                        'Lastnames|Patronymes
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 61, Nothing, False)
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListContactMetric, theValue, 1, True, True, -1, Nothing, ListContactMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListContactMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theContacts.theCounters("Lastname").ToString)
                                .Group = ListContactMetric.Groups(0)
                            End With
                        Else
                            ListContactMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theContacts.theCounters("Lastname").ToString
                        End If
                        ' The contact dictionary must therefore also carry Addresses, Phones, Web
                        ' and Notes. SetGenericMetrics has its own Try, so its failures are logged
                        ' there and do not reach this Catch.
                        SetGenericMetrics(ListContactMetric, TheAddressBook.theContacts.theCounters)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- creating Contact metrics operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.error)
        Finally
            ' The generic call's own start and end log lines appear nested between this method's
            ' pair.
            LogIt("Ending metrics Contact data...", False)
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the company tab's metrics from TheAddressBook.theCompanies.theCounters, with the same
    ''' guards, busy handling and clearItbefore behaviour as SetContactMetrics. The company rows use
    ''' the keys Companies, Personal, GroupName and CompanyName, and the generic rows that follow
    ''' also need Addresses, Phones, Web and Notes in the same dictionary.
    ''' </summary>
    Private Sub SetCompanyMetrics(Optional ByVal clearItbefore As Boolean = False)
        Try
            If TheAddressBook Is Nothing Then
                Exit Sub
            End If
            If TheAddressBook.theCompanies Is Nothing Then
                Exit Sub
            End If
            ' The busy text names the company tab caption, and NotBusy in Finally clears it on
            ' every exit.
            BusyMgnt.Busy(LanguageMgnt.GetFormMessage(TheFormName, 40, Nothing, False) & "... " & TabPageCompany.Text, False, False)
            If TheAddressBook.theCompanies.theCounters IsNot Nothing Then
                If TheAddressBook.theCompanies.theCounters.Count > 0 Then
                    If LanguageMgnt.currentLanguage Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Company's metrics|Language object is empty", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    If ListCompanyMetric.Groups Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Company's metrics|Group's list is empty", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    LogIt("Starting metrics Company data...", False)
                    ' Only the items are removed, and only after the checks above have passed.
                    If clearItbefore Then
                        ListCompanyMetric.Items.Clear()
                    End If
                    If ListCompanyMetric.Groups.Count > 0 Then
                        Dim itemPosition As Integer = -1
                        Dim theValue As String = Nothing
                        'Companies|Compagnies
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 41, Nothing, False)
                        ' The first row is the company count, found or added in the first group
                        ' like every other row.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListCompanyMetric, theValue, 1, True, True, -1, Nothing, ListCompanyMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListCompanyMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theCompanies.theCounters("Companies").ToString)
                                .Group = ListCompanyMetric.Groups(0)
                            End With
                        Else
                            ListCompanyMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theCompanies.theCounters("Companies").ToString
                        End If
                        'Personals|Personnelles
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 62, Nothing, False)
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListCompanyMetric, theValue, 1, True, True, -1, Nothing, ListCompanyMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListCompanyMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theCompanies.theCounters("Personal").ToString)
                                .Group = ListCompanyMetric.Groups(0)
                            End With
                        Else
                            ListCompanyMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theCompanies.theCounters("Personal").ToString
                        End If
                        'Group
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 42, Nothing, False)
                        ' The group-name count is read from the key GroupName.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListCompanyMetric, theValue, 1, True, True, -1, Nothing, ListCompanyMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListCompanyMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theCompanies.theCounters("GroupName").ToString)
                                .Group = ListCompanyMetric.Groups(0)
                            End With
                        Else
                            ListCompanyMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theCompanies.theCounters("GroupName").ToString
                        End If
                        'Company
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 43, Nothing, False)
                        ' The company-name count is read from the key CompanyName.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListCompanyMetric, theValue, 1, True, True, -1, Nothing, ListCompanyMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListCompanyMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theCompanies.theCounters("CompanyName").ToString)
                                .Group = ListCompanyMetric.Groups(0)
                            End With
                        Else
                            ListCompanyMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theCompanies.theCounters("CompanyName").ToString
                        End If
                        ' This appends the shared rows after the four company rows, then rank and
                        ' date rows through SetGenericMetrics.
                        SetGenericMetrics(ListCompanyMetric, TheAddressBook.theCompanies.theCounters)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- creating Company metrics operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.error)
        Finally
            LogIt("Ending metrics Company data...", False)
            ' The indicator is released here even when the method left before reaching Busy.
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the invoice tab's metrics from TheAddressBook.theBills.theCounters. Only one row is
    ''' upserted here, from the key Invoices. Status rows come from the bills collection and date
    ''' rows from ModuleStatistic. No generic or rank rows are added, so the dictionary does not
    ''' need the address, phone, web or notes keys.
    ''' </summary>
    Private Sub SetInvoiceMetrics(Optional ByVal clearItbefore As Boolean = False)
        Try
            If TheAddressBook Is Nothing Then
                Exit Sub
            End If
            If TheAddressBook.theBills Is Nothing Then
                Exit Sub
            End If
            ' The busy text names the invoice tab caption and is cleared in Finally.
            BusyMgnt.Busy(LanguageMgnt.GetFormMessage(TheFormName, 40, Nothing, False) & "... " & TabPageInvoice.Text, False, False)
            If TheAddressBook.theBills.theCounters IsNot Nothing Then
                If TheAddressBook.theBills.theCounters.Count > 0 Then
                    If LanguageMgnt.currentLanguage Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Invoice's metrics.|" & "Language object is empty.", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    If ListInvoiceMetric.Groups Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Invoice's metrics.|" & "Group's list is empty.", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    LogIt("Starting metrics Invoice data...", False)
                    ' With clearItbefore the status and date rows are removed too, and the calls
                    ' below rebuild them.
                    If clearItbefore Then
                        ListInvoiceMetric.Items.Clear()
                    End If
                    If ListInvoiceMetric.Groups.Count > 0 Then
                        Dim itemPosition As Integer = -1
                        Dim theValue As String = Nothing
                        'Invoices|Factures
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 41, Nothing, False)
                        ' Same find-or-add lookup in the first group as the other tabs.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListInvoiceMetric, theValue, 1, True, True, -1, Nothing, ListInvoiceMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListInvoiceMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theBills.theCounters("Invoices").ToString)
                                .Group = ListInvoiceMetric.Groups(0)
                            End With
                        Else
                            ListInvoiceMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theBills.theCounters("Invoices").ToString
                        End If
                        ' The status rows are produced by the bills collection itself, which
                        ' receives this list, the same counters and the value 1.
                        TheAddressBook.theBills.UpdateStatusMetricsView(ListInvoiceMetric, TheAddressBook.theBills.theCounters, 1)
                        ' Date rows are added last, after the invoice count and the status rows.
                        ModuleStatistic.SetDateMetrics(Me.Name, ListInvoiceMetric, TheAddressBook.theBills.theCounters)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- creating Invoice metrics operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.error)
        Finally
            ' Runs after every path, including the early exits and the Catch.
            LogIt("Ending metrics Invoice data...", False)
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the prospect tab's metrics from TheAddressBook.theProspects.theCounters, with the
    ''' same shape as SetInvoiceMetrics. One row comes from the key Prospects, status rows come from
    ''' the prospects collection, and date rows come from ModuleStatistic. No generic or rank rows
    ''' are added.
    ''' </summary>
    Private Sub SetProspectMetrics(Optional ByVal clearItbefore As Boolean = False)
        Try
            If TheAddressBook Is Nothing Then
                Exit Sub
            End If
            If TheAddressBook.theProspects Is Nothing Then
                Exit Sub
            End If
            ' The busy text names the prospect tab caption, and NotBusy in Finally always runs.
            BusyMgnt.Busy(LanguageMgnt.GetFormMessage(TheFormName, 40, Nothing, False) & "... " & TabPageProspect.Text, False, False)
            If TheAddressBook.theProspects.theCounters IsNot Nothing Then
                If TheAddressBook.theProspects.theCounters.Count > 0 Then
                    If LanguageMgnt.currentLanguage Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Prospect's metrics.|" & "Language object is empty.", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    If ListProspectMetric.Groups Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Prospect's metrics.|" & "Group's list is empty.", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    LogIt("Starting metrics prospect data...", False)
                    ' The list is emptied only after the language and group checks have succeeded.
                    If clearItbefore Then
                        ListProspectMetric.Items.Clear()
                    End If
                    If ListProspectMetric.Groups.Count > 0 Then
                        Dim itemPosition As Integer = -1
                        Dim theValue As String = Nothing
                        'Prospects|Prospects
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 41, Nothing, False)
                        ' A negative result means the prospect row is added. Otherwise its second
                        ' column is overwritten.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListProspectMetric, theValue, 1, True, True, -1, Nothing, ListProspectMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListProspectMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theProspects.theCounters("Prospects").ToString)
                                .Group = ListProspectMetric.Groups(0)
                            End With
                        Else
                            ListProspectMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theProspects.theCounters("Prospects").ToString
                        End If
                        ' As with invoices, the collection writes its own status rows into this
                        ' list from the same counters.
                        TheAddressBook.theProspects.updateStatusMetricsView(ListProspectMetric, TheAddressBook.theProspects.theCounters, 1)
                        ModuleStatistic.SetDateMetrics(Me.Name, ListProspectMetric, TheAddressBook.theProspects.theCounters)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- creating Prospect metrics operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.error)
        Finally
            ' The ending line is logged on every exit, including when nothing was written.
            LogIt("Ending metrics Prospect data...", False)
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

#End Region

#Region "Tab Product functions"
    ''' <summary>
    ''' Builds the product tab's metrics from TheAddressBook.theProducts.theCounters, with the same
    ''' guards, busy handling and clearItbefore behaviour as the other tabs. Six rows are upserted,
    ''' from the keys Products, Personal, Reference, Code, Price and Tax. It does not call
    ''' SetGenericMetrics, so products show no address, phone, web or notes rows, but rank and date
    ''' rows are still added.
    ''' </summary>
    Private Sub SetProductMetrics(Optional ByVal clearItbefore As Boolean = False)
        Try
            If TheAddressBook Is Nothing Then
                Exit Sub
            End If
            If TheAddressBook.theProducts Is Nothing Then
                Exit Sub
            End If
            ' The busy text names the product tab caption and is released in Finally.
            BusyMgnt.Busy(LanguageMgnt.GetFormMessage(TheFormName, 40, Nothing, False) & "... " & TabPageProduct.Text, False, False)
            If TheAddressBook.theProducts.theCounters IsNot Nothing Then
                If TheAddressBook.theProducts.theCounters.Count > 0 Then
                    If LanguageMgnt.currentLanguage Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Product's metrics.|" & "Language object is empty", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    If ListProductMetric.Groups Is Nothing Then
                        ErrorListMgnt.AddError("AddressBookDlg- unable to display global Product's metrics.|" & "Group's list is empty", False, False, True, True, LogEventManagement.TypeOfLog.error)
                        Exit Sub
                    End If
                    LogIt("Starting metrics Product data...", False)
                    ' Clearing removes rank and date rows too; both are rebuilt at the end of this
                    ' method.
                    If clearItbefore Then
                        ListProductMetric.Items.Clear()
                    End If
                    If ListProductMetric.Groups.Count > 0 Then
                        Dim itemPosition As Integer = -1
                        Dim theValue As String = Nothing
                        'Products|Produits 
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 41, Nothing, False)
                        ' The first product row holds the total from the key Products.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListProductMetric, theValue, 1, True, True, -1, Nothing, ListProductMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListProductMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theProducts.theCounters("Products").ToString)
                                .Group = ListProductMetric.Groups(0)
                            End With
                        Else
                            ListProductMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theProducts.theCounters("Products").ToString
                        End If
                        'Personals|Personnels
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 62, Nothing, False)
                        ' The personal count uses the same message number as on the contact and
                        ' company tabs, read here from the key Personal.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListProductMetric, theValue, 1, True, True, -1, Nothing, ListProductMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListProductMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theProducts.theCounters("Personal").ToString)
                                .Group = ListProductMetric.Groups(0)
                            End With
                        Else
                            ListProductMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theProducts.theCounters("Personal").ToString
                        End If
                        'References|Références
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 63, Nothing, False)
                        ' The reference count is read from the key Reference.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListProductMetric, theValue, 1, True, True, -1, Nothing, ListProductMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListProductMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theProducts.theCounters("Reference").ToString)
                                .Group = ListProductMetric.Groups(0)
                            End With
                        Else
                            ListProductMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theProducts.theCounters("Reference").ToString
                        End If
                        'Codes|Codes
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 64, Nothing, False)
                        ' The code count is read from the key Code.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListProductMetric, theValue, 1, True, True, -1, Nothing, ListProductMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListProductMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theProducts.theCounters("Code").ToString)
                                .Group = ListProductMetric.Groups(0)
                            End With
                        Else
                            ListProductMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theProducts.theCounters("Code").ToString
                        End If
                        'Prices|Prix
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 65, Nothing, False)
                        ' The price count is read from the key Price and shown as text like the
                        ' others.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListProductMetric, theValue, 1, True, True, -1, Nothing, ListProductMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListProductMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theProducts.theCounters("Price").ToString)
                                .Group = ListProductMetric.Groups(0)
                            End With
                        Else
                            ListProductMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theProducts.theCounters("Price").ToString
                        End If
                        'Taxes|Taxes
                        theValue = LanguageMgnt.GetFormMessage(TheFormName, 66, Nothing, False)
                        ' The tax count is read from the key Tax. A missing key here throws after
                        ' the five earlier rows have been written, and those rows stay.
                        itemPosition = ListViewMgnt.SearchListVPositionValue(ListProductMetric, theValue, 1, True, True, -1, Nothing, ListProductMetric.Groups(0).Name)
                        If itemPosition < 0 Then
                            With ListProductMetric.Items.Add(theValue)
                                .SubItems.Add(TheAddressBook.theProducts.theCounters("Tax").ToString)
                                .Group = ListProductMetric.Groups(0)
                            End With
                        Else
                            ListProductMetric.Items(itemPosition).SubItems(1).Text = TheAddressBook.theProducts.theCounters("Tax").ToString
                        End If
                        ' This calls ModuleStatistic directly, in the same rank-then-date order
                        ' that SetGenericMetrics uses.
                        ModuleStatistic.SetRankMetrics(Me.Name, ListProductMetric, TheAddressBook.theProducts.theCounters)
                        ModuleStatistic.SetDateMetrics(Me.Name, ListProductMetric, TheAddressBook.theProducts.theCounters)
                    End If
                End If
            End If
        Catch ex As Exception
            ' A missing product key or a failure in the statistic helpers is logged here rather
            ' than raised to the caller.
            ErrorListMgnt.AddError("AddressBookDlg- creating Product metrics operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.error)
        Finally
            ' The ending line and NotBusy run whether the method finished, exited early or failed.
            LogIt("Ending metrics Product data...", False)
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub


#End Region


End Class
