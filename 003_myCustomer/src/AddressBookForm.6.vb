' Keeps the address book window's toolbars and import/export menu items in step with whichever
' grid is active (company, invoice, prospect or product), closes the window and the program, and
' brings each tab forward after a database has been opened. Each EnableDisable…GUI routine calls
' its EnableToolBar… function. That function's Boolean result decides whether the selected row's
' "id" is copied into the shared Current… field; otherwise the field stays "0". ExitProgram relies
' on CloseAddressBookDialog, which saves splitter and window-size preferences and closes the
' database before the user is asked to confirm. Every routine catches its own exceptions and
' reports them to the global error list, so none of them propagate.
Imports System.Drawing.Printing
Imports System.Data.SQLite
Imports LibraryGlobal

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

#Region "ToolBar ENABLED"
    ''' <summary>
    ''' Returns whatever the shared grid helper reports for the company buttons, or False if
    ''' anything throws, because the result is set to False before the Try. Unlike the invoice,
    ''' prospect and product versions, it switches every import and export menu item on.
    ''' </summary>
    Private Function EnableToolBarCompany() As Boolean
        EnableToolBarCompany = False
        'Enabled company buttons on tool bar
        Try
            ' The collection holds the toolbar buttons themselves, not grid columns. The helper
            ' receives them together with the company grid, and its return value becomes this
            ' function's result.
            Dim columnsToCheck As New Collection
            If Not (columnsToCheck Is Nothing) Then
                columnsToCheck.Add(ToolCompanyChange)
                columnsToCheck.Add(ToolCompanyDuplicate)
                columnsToCheck.Add(ToolCompanyDelete)
                columnsToCheck.Add(ToolCompanyClear)
                columnsToCheck.Add(ToolCompanyStatistic)
                columnsToCheck.Add(ToolCompanyInvoice)
                columnsToCheck.Add(ToolCompanyEmail)
                columnsToCheck.Add(ToolCompanyPhone)
                columnsToCheck.Add(ToolCompanyPrint)
                columnsToCheck.Add(ToolCompanyDisplayWeb)
                columnsToCheck.Add(ToolCompanyExport)
                EnableToolBarCompany = LibraryGlobal.GridViewMgnt.EnableToolButtonFromGrid(DataGridCompany, columnsToCheck)
                ' The list is built fresh on each call, then emptied and released once the helper
                ' has returned.
                columnsToCheck.Clear()
                columnsToCheck = Nothing
            End If
            ' An empty grid forces every per-row button off after the helper has run, so this
            ' check overrides whatever the helper set. The search button is not in the list and is
            ' handled just below.
            If DataGridCompany.Rows.Count <= 0 Then
                ToolCompanyChange.Enabled = False
                ToolCompanyDuplicate.Enabled = False
                ToolCompanyDelete.Enabled = False
                ToolCompanyClear.Enabled = False
                ToolCompanyStatistic.Enabled = False
                ToolCompanyInvoice.Enabled = False
                ToolCompanyEmail.Enabled = False
                ToolCompanyPhone.Enabled = False
                ToolCompanyPrint.Enabled = False
                ToolCompanyDisplayWeb.Enabled = False
                ToolCompanyExport.Enabled = False
            End If
            ' Search copies the final state of Clear. With zero rows both end up disabled; with
            ' rows, Search takes whatever state the helper left on Clear.
            ToolCompanySearch.Enabled = ToolCompanyClear.Enabled
            ' On the company grid all four import items and both export items are turned on. The
            ' invoice and prospect grids turn all of them off, and the product grid keeps only
            ' CSV/TSV import.
            BaseMenuItemImportCSVorTSV.Enabled = True
            BaseMenuItemImportOutlook.Enabled = True
            BaseMenuItemImportCAM.Enabled = True
            BaseMenuItemImportXml.Enabled = True
            BaseMenuItemExportCSVorTSV.Enabled = True
            BaseMenuItemExportSQLite.Enabled = True
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- enabling Company buttons operation failed" & "|" & ex.Message, True, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the invoice toolbar and stores the selected invoice's id in CurrentInvoice. The id
    ''' is kept only when the toolbar helper reports True, at least one row is selected and the grid
    ''' has an "id" column. For example, a selected row whose id cell holds 42 gives "42", and an
    ''' empty selection gives "0".
    ''' </summary>
    Private Sub EnableDisableInvoiceGUI()
        Try
            ' The whole import submenu is switched off while invoices are shown.
            BaseMenuItemImport.Enabled = False
            ' Reset before any check, so a failed check, or an exception thrown later in this
            ' routine, leaves "0" rather than the previously selected invoice's id.
            CurrentInvoice = "0"
            If (EnableToolBarInvoice()) Then
                If (DataGridInvoice.SelectedRows.Count > 0) AndAlso (DataGridInvoice.Columns.Contains("id")) Then
                    ' Only the first selected row counts; any other selected rows are ignored.
                    CurrentInvoice = DataGridInvoice.SelectedRows.Item(0).Cells("id").Value.ToString()
                End If
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- enabling-disabling Invoice controls operation failed." & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as EnableToolBarCompany, applied to the invoice grid and its buttons. The Excel
    ''' export button gets its own handling, and the import/export menu items are all disabled.
    ''' </summary>
    Private Function EnableToolBarInvoice() As Boolean
        EnableToolBarInvoice = False
        'Enabled invoice buttons on tool bar
        Try
            Dim columnsToCheck As New Collection
            If Not (columnsToCheck Is Nothing) Then
                columnsToCheck.Add(ToolInvoiceChange)
                columnsToCheck.Add(ToolInvoiceDuplicate)
                columnsToCheck.Add(ToolInvoiceDelete)
                columnsToCheck.Add(ToolInvoiceClear)
                columnsToCheck.Add(ToolInvoicePrint)
                columnsToCheck.Add(ToolInvoiceDisplayWeb)
                columnsToCheck.Add(ToolInvoiceExport)
                ' The Excel export button is not passed to the helper. It is turned on
                ' unconditionally here, and only the empty-grid check below can turn it off again.
                ToolInvoiceExportExcel.Enabled = True
                EnableToolBarInvoice = LibraryGlobal.GridViewMgnt.EnableToolButtonFromGrid(DataGridInvoice, columnsToCheck)
                columnsToCheck.Clear()
                columnsToCheck = Nothing
            End If
            ' With zero rows every invoice button, including the Excel export, is disabled
            ' regardless of what the helper decided.
            If DataGridInvoice.Rows.Count <= 0 Then
                ToolInvoiceChange.Enabled = False
                ToolInvoiceDuplicate.Enabled = False
                ToolInvoiceDelete.Enabled = False
                ToolInvoiceClear.Enabled = False
                ToolInvoicePrint.Enabled = False
                ToolInvoiceDisplayWeb.Enabled = False
                ToolInvoiceExportExcel.Enabled = False
                ToolInvoiceExport.Enabled = False
            End If
            ' As with companies, Search follows the final state of Clear.
            ToolInvoiceSearch.Enabled = ToolInvoiceClear.Enabled
            ' Invoices allow no CSV/TSV, Outlook, CAM or XML import and no CSV/TSV or SQLite
            ' export, whatever the grid holds.
            BaseMenuItemImportCSVorTSV.Enabled = False
            BaseMenuItemImportOutlook.Enabled = False
            BaseMenuItemImportCAM.Enabled = False
            BaseMenuItemImportXml.Enabled = False
            BaseMenuItemExportCSVorTSV.Enabled = False
            BaseMenuItemExportSQLite.Enabled = False
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- enabling Invoice buttons operation failed" & "|" & ex.Message, True, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Function

    ''' <summary>
    ''' Mirror of EnableDisableInvoiceGUI for the prospect grid; it writes CurrentProspect and also
    ''' disables the import submenu.
    ''' </summary>
    Private Sub EnableDisableProspectGUI()
        Try
            BaseMenuItemImport.Enabled = False
            ' Reset first so that any failed check or caught exception leaves "0" instead of a
            ' stale prospect id.
            CurrentProspect = "0"
            If (EnableToolBarProspect()) Then
                If (DataGridProspect.SelectedRows.Count > 0) AndAlso (DataGridProspect.Columns.Contains("id")) Then
                    ' Takes the "id" cell of the first selected row only.
                    CurrentProspect = DataGridProspect.SelectedRows.Item(0).Cells("id").Value.ToString()
                End If
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- enabling-disabling Prospect controls operation failed." & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as EnableToolBarCompany for the prospect buttons. Its result is False when the
    ''' helper says so or when anything throws, and it turns all import/export menu items off.
    ''' </summary>
    Private Function EnableToolBarProspect() As Boolean
        EnableToolBarProspect = False
        'Enabled Prospect buttons on tool bar
        Try
            Dim columnsToCheck As New Collection
            If Not (columnsToCheck Is Nothing) Then
                columnsToCheck.Add(ToolProspectChange)
                columnsToCheck.Add(ToolProspectDuplicate)
                columnsToCheck.Add(ToolProspectDelete)
                columnsToCheck.Add(ToolProspectClear)
                columnsToCheck.Add(ToolProspectPrint)
                columnsToCheck.Add(ToolProspectDisplayWeb)
                columnsToCheck.Add(ToolProspectExport)
                EnableToolBarProspect = LibraryGlobal.GridViewMgnt.EnableToolButtonFromGrid(DataGridProspect, columnsToCheck)
                columnsToCheck.Clear()
                columnsToCheck = Nothing
            End If
            ' Zero rows overrides the helper and disables every prospect button in the list.
            If DataGridProspect.Rows.Count <= 0 Then
                ToolProspectChange.Enabled = False
                ToolProspectDuplicate.Enabled = False
                ToolProspectDelete.Enabled = False
                ToolProspectClear.Enabled = False
                ToolProspectPrint.Enabled = False
                ToolProspectDisplayWeb.Enabled = False
                ToolProspectExport.Enabled = False
            End If
            ' Search copies Clear, so an empty prospect grid leaves Search off too.
            ToolProspectSearch.Enabled = ToolProspectClear.Enabled
            ' Prospects get no import or export menu items at all.
            BaseMenuItemImportCSVorTSV.Enabled = False
            BaseMenuItemImportOutlook.Enabled = False
            BaseMenuItemImportCAM.Enabled = False
            BaseMenuItemImportXml.Enabled = False
            BaseMenuItemExportCSVorTSV.Enabled = False
            BaseMenuItemExportSQLite.Enabled = False
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- enabling Prospect buttons operation failed." & "|" & ex.Message, True, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Function


    ''' <summary>
    ''' Unlike the invoice and prospect routines, this one keeps the import submenu enabled.
    ''' EnableToolBarProduct then leaves only its CSV/TSV item on.
    ''' </summary>
    Private Sub EnableDisableProductGUI()
        Try
            'Actually only = CSV import 
            BaseMenuItemImport.Enabled = True
            ' Starts at "0" and changes only when the helper returns True and a row with an "id"
            ' column is selected.
            CurrentProduct = "0"
            If (EnableToolBarProduct()) Then
                If (DataGridProduct.SelectedRows.Count > 0) AndAlso (DataGridProduct.Columns.Contains("id")) Then
                    ' Only the first selected row's id is kept.
                    CurrentProduct = DataGridProduct.SelectedRows.Item(0).Cells("id").Value.ToString()
                End If
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- enabling-disabling Product controls operation failed." & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as EnableToolBarCompany for the product buttons; the helper's result, or False
    ''' on an exception, is returned to EnableDisableProductGUI.
    ''' </summary>
    Private Function EnableToolBarProduct() As Boolean
        EnableToolBarProduct = False
        'Enabled Product buttons on tool bar
        Try
            Dim columnsToCheck As New Collection
            If Not (columnsToCheck Is Nothing) Then
                columnsToCheck.Add(ToolProductChange)
                columnsToCheck.Add(ToolProductDuplicate)
                columnsToCheck.Add(ToolProductDelete)
                columnsToCheck.Add(ToolProductClear)
                columnsToCheck.Add(ToolProductPrint)
                columnsToCheck.Add(ToolProductDisplayWeb)
                columnsToCheck.Add(ToolProductExport)
                EnableToolBarProduct = LibraryGlobal.GridViewMgnt.EnableToolButtonFromGrid(DataGridProduct, columnsToCheck)
                columnsToCheck.Clear()
                columnsToCheck = Nothing
            End If
            ' An empty product grid forces every listed product button off after the helper has
            ' run.
            If DataGridProduct.Rows.Count <= 0 Then
                ToolProductChange.Enabled = False
                ToolProductDuplicate.Enabled = False
                ToolProductDelete.Enabled = False
                ToolProductClear.Enabled = False
                ToolProductPrint.Enabled = False
                ToolProductDisplayWeb.Enabled = False
                ToolProductExport.Enabled = False
            End If
            ' Search mirrors Clear, so it follows both the helper and the empty-grid rule.
            ToolProductSearch.Enabled = ToolProductClear.Enabled
            ' For products only CSV/TSV import is offered; Outlook, CAM and XML import and both
            ' exports stay off.
            BaseMenuItemImportCSVorTSV.Enabled = True
            BaseMenuItemImportOutlook.Enabled = False
            BaseMenuItemImportCAM.Enabled = False
            BaseMenuItemImportXml.Enabled = False
            BaseMenuItemExportCSVorTSV.Enabled = False
            BaseMenuItemExportSQLite.Enabled = False
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- enabling Product buttons operation failed" & "|" & ex.Message, True, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Function
#End Region

#Region "BEFORE AddressBook Diverse operations to do"
    ''' <summary>
    ''' Quits the application only if the window closes cleanly and the user answers Yes.
    ''' </summary>
    Private Sub ExitProgram() 'used by ToolbarExit button too
        Try
            'Verify if all modifications have been saved without cancel operation
            If CloseAddressBookDialog() Then
                ' The question is asked only after CloseAddressBookDialog has returned True. By
                ' then preferences are saved, the database is closed and the form is disposed,
                ' whatever the answer. Only vbYes goes on to stop the embedded web server and
                ' close the program; No and Cancel simply return.
                If LibraryGlobal.DialogMgnt.DialogYesNo(LibraryGlobal.LanguageMgnt.GetFormMessage(TheFormName, 7, Nothing, False), Nothing, MsgBoxStyle.YesNoCancel) = vbYes Then
                    'Stop embedded http server before quiting program
                    LibraryHTTP.HttpServerMod.StopWebServer()
                    'Quit program
                    LibraryGlobal.AppMgnt.CloseProgram()
                End If
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- exiting program operation failed." & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Function CloseAddressBookDialog() As Boolean
        ' The result starts True and becomes False when CloseDataBase fails or anything below
        ' throws. An exception while saving preferences is caught below, skips CloseDataBase
        ' and Dispose, and returns False to ExitProgram.
        CloseAddressBookDialog = True
        ' The busy indicator is shown first and cleared in the Finally block, so it is removed on
        ' success, on a failed database close and on an exception alike.
        Try
            'Show thinking...
            LibraryGlobal.BusyMgnt.Busy(Nothing, False, False)
            'Save splitters prefs
            PreferencesMgnt.SetPreferences(Me.SplitContainerContact.Name, Me.SplitContainerContact.SplitterDistance, "Splitter")
            ' Each splitter distance is stored under its container's Name with the "Splitter"
            ' category, so renaming a container changes the key its distance is saved under.
            PreferencesMgnt.SetPreferences(Me.SplitContainerContactMetric.Name, Me.SplitContainerContactMetric.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerContactData.Name, Me.SplitContainerContactData.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerContactTable.Name, Me.SplitContainerContactTable.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerCompany.Name, Me.SplitContainerCompany.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerCompanyMetric.Name, Me.SplitContainerCompanyMetric.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerCompanyData.Name, Me.SplitContainerCompanyData.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerCompanyTable.Name, Me.SplitContainerCompanyTable.SplitterDistance, "Splitter")
            'INVOICE
            PreferencesMgnt.SetPreferences(Me.SplitContainerInvoice.Name, Me.SplitContainerInvoice.SplitterDistance, "Splitter")
            ' Each invoice splitter is saved the same way as the contact and company ones.
            PreferencesMgnt.SetPreferences(Me.SplitContainerInvoiceMetric.Name, Me.SplitContainerInvoiceMetric.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerInvoiceData.Name, Me.SplitContainerInvoiceData.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerInvoiceTable.Name, Me.SplitContainerInvoiceTable.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerProspect.Name, Me.SplitContainerProspect.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerProspectMetric.Name, Me.SplitContainerProspectMetric.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerProspectTable.Name, Me.SplitContainerProspectTable.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerProduct.Name, Me.SplitContainerProduct.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerProductMetric.Name, Me.SplitContainerProductMetric.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerProductData.Name, Me.SplitContainerProductData.SplitterDistance, "Splitter")
            PreferencesMgnt.SetPreferences(Me.SplitContainerProductTable.Name, Me.SplitContainerProductTable.SplitterDistance, "Splitter")
            ' The window size is saved after the splitters and before the database is closed, so
            ' it is already stored even if closing the database then fails.
            LibraryGlobal.PreferencesMgnt.SaveFormSizePrefs(Me)
            'Close DB
            If (CloseDataBase() = False) Then
                ' A failed close skips Dispose and reports False, which stops ExitProgram before
                ' it asks whether to quit.
                CloseAddressBookDialog = False
            Else
                ' The IsDisposed check keeps Dispose from running on a form that is already torn
                ' down.
                If (Not Me.IsDisposed) Then
                    Me.Dispose()
                End If
            End If
        Catch ex As Exception
            CloseAddressBookDialog = False
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- closing address book window operation failed." & "|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
            ' Besides the error-list entry, a critical message box shows the form name and the
            ' exception's source and message.
            MsgBox("Ending address book form operation failed: " & Me.Name & vbCrLf & _
                    "Source: " & ex.Source & vbCrLf & _
                    "Message: " & ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            LibraryGlobal.BusyMgnt.NotBusy(False, True)
        End Try
    End Function
#End Region

#Region "AFTER DB OPENING DIVERSE OPERATIONS TO DO"
    'A hooking pour changer la ligne sélectionnée manuellement après DB readed
    Private Sub DisplayContactTabAfterOpenDB()
        ' Brings the contact tab forward after a database has been read, reapplies the stored sort
        ' to its grid and selects the first entry of its metric list.
        Try
            ' DoEvents lets pending window messages run before the busy indicator is shown.
            Application.DoEvents()
            LibraryGlobal.BusyMgnt.Busy(Me.TabPageContact.Name & "...", False, False)
            ' Selecting the tab that is already current would not change the selection, so
            ' TabDatabaseSelected is called directly in that case. Otherwise this routine only
            ' changes the selected tab.
            If ((Me.TabDatabase.SelectedTab.Name = Me.TabPageContact.Name)) Then
                TabDatabaseSelected(Me.TabPageContact)
            Else
                Me.TabDatabase.SelectedTab = Me.TabPageContact
            End If
            Me.TabDatabase.Refresh()
            ' The sort settings and the metric selection are applied only when the grid has rows;
            ' with an empty grid nothing happens beyond the tab switch and refresh.
            If (Me.DataGridContact.Rows.Count > 0) Then
                LibraryGlobal.GridViewMgnt.ReadSortConfDGV(Me.DataGridContact, Nothing, False)
                'Modify listMetric 
                If (Me.ListContactMetric.Items.Count > 0) Then Me.ListContactMetric.Items.Item(0).Selected = True
            End If
        Catch expt As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Contact tab after DB opening operation failed." & "|" & expt.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            ' NotBusy runs in Finally so the indicator is cleared even when the tab switch or the
            ' sort throws.
            LibraryGlobal.BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as DisplayContactTabAfterOpenDB, applied to the company tab, grid and metric
    ''' list.
    ''' </summary>
    Private Sub DisplayCompanyTabAfterOpenDB()
        Try
            Application.DoEvents()
            LibraryGlobal.BusyMgnt.Busy(Me.TabPageCompany.Name & "...", False, False)
            If ((Me.TabDatabase.SelectedTab.Name = Me.TabPageCompany.Name)) Then
                TabDatabaseSelected(Me.TabPageCompany)
            Else
                Me.TabDatabase.SelectedTab = Me.TabPageCompany
            End If
            Me.TabDatabase.Refresh()
            ' Sort settings are read back only for a company grid that has rows.
            If (Me.DataGridCompany.Rows.Count > 0) Then
                LibraryGlobal.GridViewMgnt.ReadSortConfDGV(Me.DataGridCompany, Nothing, False)
                'Modify listMetric 
                If (Me.ListCompanyMetric.Items.Count > 0) Then Me.ListCompanyMetric.Items.Item(0).Selected = True
            End If
        Catch expt As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Company tab after DB opening operation failed." & "|" & expt.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as DisplayContactTabAfterOpenDB for the invoice tab. The invoice grid's sort
    ''' and first metric entry are restored only when rows exist.
    ''' </summary>
    Private Sub DisplayInvoiceTabAfterOpenDB()
        Try
            Application.DoEvents()
            LibraryGlobal.BusyMgnt.Busy(Me.TabPageInvoice.Name & "...", False, False)
            ' A direct TabDatabaseSelected call covers the case where the invoice tab is already
            ' current.
            If ((Me.TabDatabase.SelectedTab.Name = Me.TabPageInvoice.Name)) Then
                TabDatabaseSelected(Me.TabPageInvoice)
            Else
                Me.TabDatabase.SelectedTab = Me.TabPageInvoice
            End If
            Me.TabDatabase.Refresh()
            If (Me.DataGridInvoice.Rows.Count > 0) Then
                LibraryGlobal.GridViewMgnt.ReadSortConfDGV(Me.DataGridInvoice, Nothing, False)
                'Modify listMetric 
                If (Me.ListInvoiceMetric.Items.Count > 0) Then Me.ListInvoiceMetric.Items.Item(0).Selected = True
            End If
        Catch expt As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Invoice tab after DB opening operation failed." & "|" & expt.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as DisplayContactTabAfterOpenDB, applied to the prospect tab, grid and metric
    ''' list.
    ''' </summary>
    Private Sub DisplayProspectTabAfterOpenDB()
        Try
            Application.DoEvents()
            LibraryGlobal.BusyMgnt.Busy(Me.TabPageProspect.Name & "...", False, False)
            If ((Me.TabDatabase.SelectedTab.Name = Me.TabPageProspect.Name)) Then
                TabDatabaseSelected(Me.TabPageProspect)
            Else
                Me.TabDatabase.SelectedTab = Me.TabPageProspect
            End If
            Me.TabDatabase.Refresh()
            ' With no prospect rows the stored sort is not reapplied and no metric entry is
            ' selected.
            If (Me.DataGridProspect.Rows.Count > 0) Then
                LibraryGlobal.GridViewMgnt.ReadSortConfDGV(Me.DataGridProspect, Nothing, False)
                'Modify listMetric 
                If (Me.ListProspectMetric.Items.Count > 0) Then Me.ListProspectMetric.Items.Item(0).Selected = True
            End If
        Catch expt As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Prospect tab after DB opening operation failed." & "|" & expt.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            LibraryGlobal.BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as DisplayContactTabAfterOpenDB, applied to the product tab, grid and metric
    ''' list.
    ''' </summary>
    Private Sub DisplayProductTabAfterOpenDB()
        Try
            Application.DoEvents()
            LibraryGlobal.BusyMgnt.Busy(Me.TabPageProduct.Name & "...", False, False)
            If ((Me.TabDatabase.SelectedTab.Name = Me.TabPageProduct.Name)) Then
                TabDatabaseSelected(Me.TabPageProduct)
            Else
                Me.TabDatabase.SelectedTab = Me.TabPageProduct
            End If
            Me.TabDatabase.Refresh()
            If (Me.DataGridProduct.Rows.Count > 0) Then
                ' ReadSortConfDGV receives Nothing and False here, the same arguments each tab
                ' routine in this region passes for its grid.
                LibraryGlobal.GridViewMgnt.ReadSortConfDGV(Me.DataGridProduct, Nothing, False)
                'Modify listMetric 
                If (Me.ListProductMetric.Items.Count > 0) Then Me.ListProductMetric.Items.Item(0).Selected = True
            End If
        Catch expt As Exception
            LibraryGlobal.ErrorListMgnt.AddError("AddressBookDlg- displaying Product tab after DB opening operation failed." & "|" & expt.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
        Finally
            ' The busy indicator is released in Finally, matching the Busy call made at the start
            ' of the Try.
            LibraryGlobal.BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

#End Region


End Class
