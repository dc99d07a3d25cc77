' Company-tab handlers of the address book form: they export selected grid rows to vCard,
' configure visible columns, filter the grid by checked categories, flag companies as private or
' reminder, and render the selected company as HTML. Grid rows carry the database key in their
' "id" cell, which every action reads before calling TheAddressBook.theCompanies. The shared flag
' LOADING_DATABASE mutes the category ItemChecked handler during bulk check changes, and StopTimer
' is raised around longer operations. Errors are caught in each handler and passed to
' ErrorListMgnt instead of propagating to the UI.
Imports LibraryGlobal
Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exports only the rows currently selected in the company grid. The file name comes from a
    ''' save dialog whose default is the toolbar label text plus ".vcf".
    ''' </summary>
    Private Sub ToolCompanyExportVCard_Click(sender As Object, e As EventArgs) Handles ToolCompanyExportVCard.Click
        ' StopTimer is set before the work and cleared in Finally, so it is reset even when an
        ' exception is caught.
        StopTimer = True

        Try
            BusyMgnt.Busy()
            LogIt("Ask to export selected Company content to vCard.")
            Dim selectedCompanies As Collection
            'get selected row that contain the database indexses
            If TheAddressBook.theCompanies IsNot Nothing And DataGridCompany.SelectedRows.Count > 0 Then
                selectedCompanies = New Collection
                If selectedCompanies Is Nothing Then Return
                For Each row As DataGridViewRow In DataGridCompany.SelectedRows
                    ' The id cell is stored as text, so the collection holds string keys in grid
                    ' selection order, which is the form SaveVCardNodes receives.
                    selectedCompanies.Add(row.Cells("id").Value.ToString)
                Next

                ' A positive result from isPathExist is taken to mean at least one company node
                ' exists in the data. An empty selection also skips the dialog.
                If TheAddressBook.theCompanies.isPathExist("/Root/Companies/Company") > 0 And selectedCompanies.Count > 0 Then
                    Dim companiesName As String
                    companiesName = DialogMgnt.DialogFileSave(LanguageMgnt.GetMessage(67), ".vcf", Me.ToolCompanyLabel.Text & ".vcf")
                    BusyMgnt.Busy("VCard Export : " & companiesName)
                    TheAddressBook.theCompanies.SaveVCardNodes(selectedCompanies, companiesName)
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- exporting vCard Company values operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            BusyMgnt.NotBusy()
            StopTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds a header-text-to-visibility map and hands it to DisplayColumns. Visible columns map
    ''' to True, and the extra labelled columns that are not already present map to False. The grid
    ''' content is rebuilt only when DisplayColumns reports True. theTitleInfo is passed through as
    ''' the dialog title.
    ''' </summary>
    Private Sub CompanyTableOrganization(Optional ByVal theTitleInfo As String = Nothing)
        StopTimer = True
        Dim DefaultColumns As Generic.Dictionary(Of String, Boolean) = Nothing
        Try
            LogIt("Ask to configure Company table view.")
            ' Exit Sub here still runs the Finally block, so StopTimer and the busy state are
            ' restored.
            If TheAddressBook.theCompanies Is Nothing Then Exit Sub
            Dim textDisplay As String = Nothing

            DefaultColumns = New Generic.Dictionary(Of String, Boolean)

            If DefaultColumns Is Nothing Then
                ErrorListMgnt.AddError("AddressBookDlg- allocating list to store default Company columns operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
                Exit Sub
            End If

            For Each Col As DataGridViewColumn In DataGridCompany.Columns
                ' Keys are the localized header texts. A hidden column is left out at this step,
                ' and a second column with the same header is skipped, so the first visible one
                ' decides.
                If Not DefaultColumns.ContainsKey(Col.HeaderText) And Col.Visible Then
                    DefaultColumns.Add(Col.HeaderText, True)
                End If
            Next

            'initialise displayed columns
            For Each labeldx As Integer In {26, 27, 28, 23, 24, 25, 29}
                ' Labels 26, 27, 28, 23, 24, 25 and 29 of the "AddressBook" label class are
                ' offered as optional columns. A label whose text matches a visible header keeps
                ' its True value.
                textDisplay = LanguageMgnt.GetClassLabel("AddressBook", labeldx)
                If DefaultColumns.ContainsKey(textDisplay) Then
                Else
                    DefaultColumns.Add(textDisplay, False)
                End If
            Next
            For Each labeldx As Integer In {30, 27, 15, 29}
                ' The same rule applies to labels 30, 27, 15 and 29 of the "Contact" class.
                ' Because keys are texts, two labels that translate to the same text produce one
                ' entry.
                textDisplay = LanguageMgnt.GetClassLabel("Contact", labeldx)
                If DefaultColumns.ContainsKey(textDisplay) Then
                Else
                    DefaultColumns.Add(textDisplay, False)
                End If
            Next
            If TheAddressBook.theCompanies.DisplayColumns(DefaultColumns, "Columns", theTitleInfo) Then
                BusyMgnt.Busy()
                SetCompanyTableContent(Nothing, Nothing, True)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- loading Company table configuration operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            ' The map is cleared and released whatever path the Try took.
            If DefaultColumns IsNot Nothing Then
                DefaultColumns.Clear()
                DefaultColumns = Nothing
            End If
            StopTimer = False
            BusyMgnt.NotBusy()
        End Try
    End Sub
    ''' <summary>
    ''' The split button face and its menu entry both open the same dialog with the menu entry's
    ''' text as title.
    ''' </summary>
    Private Sub ToolCompanyConfiguration_ButtonClick(sender As Object, e As EventArgs) Handles ToolCompanyConfiguration.ButtonClick
        Try
            CompanyTableOrganization(Me.ToolCompanyOptionConfiguration.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Company table configuration operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    Private Sub ToolCompanyOptionConfiguration_Click(sender As Object, e As EventArgs) Handles ToolCompanyOptionConfiguration.Click
        Try
            CompanyTableOrganization(Me.ToolCompanyOptionConfiguration.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying Company table configuration operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    ''' <summary>
    ''' Shows all company categories in a check-list dialog and applies the result to
    ''' ListCategoryCompany, then refilters the grid once.
    ''' </summary>
    Private Sub ToolCompanyOptionChooseCategory_Click(sender As Object, e As EventArgs) Handles ToolCompanyOptionChooseCategory.Click
        Dim SelectedCategories As Generic.Dictionary(Of String, Boolean)
        Try
            BusyMgnt.Busy()
            SelectedCategories = New Generic.Dictionary(Of String, Boolean)
            If SelectedCategories Is Nothing Then LogIt("Unable to allocate memory to select Company categories.") : Exit Sub
            For Each LvItem As ListViewItem In Me.ListCategoryCompany.Items
                ' Add throws if two list items have the same text. The Catch below then logs it
                ' and no category change is applied.
                SelectedCategories.Add(LvItem.Text, LvItem.Checked)
            Next
            ' A result of zero or more is taken as acceptance. A negative result leaves the list
            ' untouched.
            If DialogMgnt.DialogCheckList(SelectedCategories, Me.ToolCompanyOptionChooseCategory.Text, Me.ToolCompanyLabel.Text, False, False, True, Nothing, LanguageMgnt.GetMessage(95)) >= 0 Then
                BusyMgnt.Busy()
                ' LOADING_DATABASE makes ListCategoryCompany_ItemChecked return early, so changing
                ' many items does not refilter the grid once per item.
                LOADING_DATABASE = True
                For Each LvItem As ListViewItem In Me.ListCategoryCompany.Items
                    ' An item ends up checked only if its text is still a key in the dictionary
                    ' after the dialog. The Boolean values are not read here.
                    LvItem.Checked = SelectedCategories.Keys.Contains(LvItem.Text)
                Next
                ' A single explicit refilter after all items are set.
                CompanyCategoryCheck()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- choosing Company categories operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            ' The flag is reset in Finally so the ItemChecked handler works again even after an
            ' error.
            LOADING_DATABASE = False
            BusyMgnt.NotBusy()
        End Try
    End Sub
    ''' <summary>
    ''' Unchecks every category under the LOADING_DATABASE guard, then saves the empty selection and
    ''' reloads the grid content once through SetCompanyCategory(False).
    ''' </summary>
    Private Sub ToolCompanyOptionUnselectCategory_Click(sender As Object, e As EventArgs) Handles ToolCompanyOptionUnselectCategory.Click
        Try
            BusyMgnt.Busy()
            LOADING_DATABASE = True

            For Each LvItem As ListViewItem In Me.ListCategoryCompany.CheckedItems
                LvItem.Selected = False
                LvItem.Checked = False
            Next
            SetCompanyCategory(False)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- unselecting Company categories operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            LOADING_DATABASE = False
            BusyMgnt.NotBusy()
        End Try
    End Sub


    ''' <summary>
    ''' Toggles whether private companies are shown, persists the new state, rebuilds the grid, and
    ''' tries to keep the previously selected company selected and visible.
    ''' </summary>
    Private Sub ToolCompanyOptionHidePrivate_Click(sender As Object, e As EventArgs) Handles ToolCompanyOptionHidePrivate.Click
        Dim currentCompany As String
        Try
            BusyMgnt.Busy()
            ' The Checked state is flipped in code rather than by the menu item. The preference is
            ' stored under the control's Name.
            Me.ToolCompanyOptionHidePrivate.Checked = Not Me.ToolCompanyOptionHidePrivate.Checked
            PreferencesMgnt.SetPreferences(Me.ToolCompanyOptionHidePrivate.Name, Me.ToolCompanyOptionHidePrivate.Checked)
            currentCompany = Nothing
            If Me.DataGridCompany.SelectedRows.Count > 0 Then
                ' The selected id is captured before the rebuild, because rebuilding replaces the
                ' rows and loses the selection.
                currentCompany = Me.DataGridCompany.SelectedRows(0).Cells("id").Value.ToString
            End If
            SetCompanyTableContent(Nothing, Nothing, True)
            ' The saved sort order is reapplied after the rebuild so rows appear in the user's
            ' chosen order.
            GridViewMgnt.ReadSortConfDGV(Me.DataGridCompany)

            For Each row As DataGridViewRow In Me.DataGridCompany.Rows
                If row.Cells("id").Value.ToString = currentCompany Then
                    row.Selected = True
                    ' If the reselected row is already on screen the handler leaves. Finally still
                    ' clears the busy state.
                    If row.Displayed Then Exit Sub
                    ' Otherwise the grid scrolls so that row is the first visible one.
                    Me.DataGridCompany.FirstDisplayedScrollingRowIndex = row.Index
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company display private operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub


    ''' <summary>
    ''' Marks every selected company as private. Each change is written back through Import and the
    ''' row recolored, and the database is saved once at the end.
    ''' </summary>
    Private Sub ToolCompanyOptionSetPrivate_Click(sender As Object, e As EventArgs) Handles ToolCompanyOptionSetPrivate.Click
        Try
            BusyMgnt.Busy()
            If TheAddressBook Is Nothing Then Exit Sub
            If TheAddressBook.theCompanies Is Nothing Then Exit Sub
            Dim aValue As Boolean = False
            For Each row As DataGridViewRow In Me.DataGridCompany.SelectedRows
                Dim myCompany As ClassCompanyView
                ' The id cell is converted to Long for the lookup. A row whose company is not
                ' found is skipped.
                myCompany = TheAddressBook.theCompanies.GetCompany(CLng(row.Cells("id").Value))
                If myCompany IsNot Nothing Then
                    ' Companies already marked Personal are neither re-imported nor recolored.
                    If myCompany.Personal = False Then
                        myCompany.Personal = True
                        ' Import(myCompany, False) writes the modified company back. On failure
                        ' only that row is logged and the loop continues.
                        If Not TheAddressBook.theCompanies.Import(myCompany, False) Then
                            ErrorListMgnt.AddError("AddressBookDlg- setting private Company value operation failed.|" & CStr(CLng(row.Cells("id").Value)), False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
                        Else
                            ' aValue records that at least one company changed, so Save below runs
                            ' only when there is something to persist.
                            aValue = True
                            ' The listed table follows, for the next display of the list.
                            TheAddressBook.theCompanies.UpdateTable(CStr(row.Cells("id").Value))
                            ' The color is chosen by the other flag: a company that also has
                            ' Reminder set gets the combined remind-private color, otherwise the
                            ' private color. The ARGB integer goes through a string and back via
                            ' CInt to build the Color.
                            row.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(CInt(If(myCompany.Reminder, AddressBookGeneric.GetTableRemindPrivateColor.ToArgb.ToString, AddressBookGeneric.GetTablePrivateColor.ToArgb.ToString)))
                        End If
                    End If
                End If
            Next
            If aValue = True Then
                ' One Save for the whole batch. A failed save is logged, but the in-memory changes
                ' and row colors stay.
                If Not TheAddressBook.theCompanies.Save() Then
                    ErrorListMgnt.AddError("AddressBookDlg- setting to private failed due saving Company database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
                End If
                ' The grid is reloaded only when the hide-private option is unchecked. The first
                ' selected row's id is passed along for the reload.
                If Not Me.ToolCompanyOptionHidePrivate.Checked Then
                    SetCompanyTableContent(Nothing, Me.DataGridCompany.SelectedRows(0).Cells("id").Value.ToString, True)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company to private operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as setting private, for the Reminder flag. Companies already on reminder are
    ''' skipped, and the table is not reloaded afterwards.
    ''' </summary>
    Private Sub ToolCompanyOptionSetReminder_Click(sender As Object, e As EventArgs) Handles ToolCompanyOptionSetReminder.Click
        Try
            BusyMgnt.Busy()
            If TheAddressBook Is Nothing Then Exit Sub
            If TheAddressBook.theCompanies Is Nothing Then Exit Sub
            Dim aValue As Boolean = False
            For Each row As DataGridViewRow In Me.DataGridCompany.SelectedRows
                Dim myCompany As ClassCompanyView
                myCompany = TheAddressBook.theCompanies.GetCompany(CLng(row.Cells("id").Value))
                If myCompany IsNot Nothing Then
                    If myCompany.Reminder = False Then
                        myCompany.Reminder = True
                        If Not TheAddressBook.theCompanies.Import(myCompany, False) Then
                            ErrorListMgnt.AddError("AddressBookDlg- setting reminder Company value operation failed.|" & CStr(CLng(row.Cells("id").Value)), False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
                        Else
                            aValue = True
                            TheAddressBook.theCompanies.UpdateTable(CStr(row.Cells("id").Value))
                            ' A company that is also Personal gets the combined remind-private
                            ' color, otherwise the remind color.
                            row.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(CInt(If(myCompany.Personal, AddressBookGeneric.GetTableRemindPrivateColor.ToArgb.ToString, AddressBookGeneric.GetTableRemindColor.ToArgb.ToString)))
                        End If
                    End If
                End If
            Next
            If aValue = True Then
                ' Saved once after the loop, and only if at least one Import succeeded.
                If Not TheAddressBook.theCompanies.Save() Then
                    ErrorListMgnt.AddError("AddressBookDlg- setting to reminder failed due saving Company database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company to reminder operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            BusyMgnt.NotBusy()
        End Try

    End Sub
    ''' <summary>draw graphic table if graph mode is enable</summary>
    Private Sub ListCompanyCategory_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListCompanyMetric.ItemSelectionChanged
        StopTimer = True
        Try
            ' The chart is redrawn from the metric list on each selection change. StopTimer is
            ' held around the redraw and reset in Finally.
            DisplayChart(ListCompanyMetric, ChartCompany)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying company graph operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            StopTimer = False
        End Try
    End Sub
    Private Sub ListCompanyMetric_MouseHover(sender As Object, e As EventArgs) Handles ListCompanyMetric.MouseHover
        Try
            ' Hovering gives the list focus, so keyboard and mouse-wheel input reach it without a
            ' click. A control that cannot take focus is left alone.
            If Not ListCompanyMetric.Focused And ListCompanyMetric.CanFocus Then ListCompanyMetric.Focus()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- company graph focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub
    Private Sub ListCompanyMetric_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCompanyMetric.SelectedIndexChanged
    End Sub
    Private Sub ChartCompany_Click(sender As Object, e As EventArgs) Handles ChartCompany.Click
    End Sub
    Private Sub ChartCompany_MouseHover(sender As Object, e As EventArgs) Handles ChartCompany.MouseHover
        Try
            ' Same hover-to-focus behaviour for the chart control.
            If Not ChartCompany.Focused And ChartCompany.CanFocus Then ChartCompany.Focus()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- company chart focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub
    ''' <summary>check checked category and display table</summary>
    Private Sub SetCompanyCategory(Optional ByVal forceReload As Boolean = False)
        ' The checked categories are persisted first, so the reload that follows and later
        ' sessions see the same filter.
        Try
            PreferencesMgnt.SetPreferencesCheck(ListCategoryCompany.Name, ListCategoryCompany, "Category")

            ' forceReload chooses a full SetCompanyTable rebuild. Otherwise only
            ' SetCompanyTableContent refreshes the rows.
            If forceReload Then
                SetCompanyTable(False, Nothing, Nothing, True)
            Else
                SetCompanyTableContent(Nothing, Nothing, True)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company category operation failed: " & CStr(forceReload) & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub
    ''' <summary>
    ''' Refilters the grid by checked categories, reapplies the saved sort, and shows the checked
    ''' count in the category column header.
    ''' </summary>
    Private Sub CompanyCategoryCheck()
        Try
            BusyMgnt.Busy(LanguageMgnt.GetClassLabel("AddressBook", 9))
            SetCompanyCategory()
            GridViewMgnt.ReadSortConfDGV(Me.DataGridCompany)
            ' Whatever follows " : " in the header is replaced by the checked count. For example,
            ' "Category : 2" with 5 checked items becomes "Category : 5", and a plain "Category"
            ' also becomes "Category : 5".
            ListCategoryCompany.Columns(0).Text = Split(ListCategoryCompany.Columns(0).Text, " : ")(0) & " : " & CStr(ListCategoryCompany.CheckedItems.Count)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- checking Company categories operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub
    Private Sub ListCategoryCompany_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles ListCategoryCompany.ColumnWidthChanged
        Try
            ' Width changes made while the form is loading its layout are not written back to the
            ' preferences.
            If Not PreferencesMgnt.FormIsLoading Then
                ' Enforces a minimum width of 100. Setting Width raises this event again, but the
                ' second pass sees 100 and does not loop.
                If ListCategoryCompany.Columns(0).Width < 100 Then ListCategoryCompany.Columns(0).Width = 100
                PreferencesMgnt.SetPreferencesSize(ListCategoryCompany, "Category")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- recording Company category column width operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub
    ' LOADING_DATABASE prevents displaying category twice; here check Checked flag have been changed ItemCheckEventArgs is a failure
    Private Sub ListCategoryCompany_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListCategoryCompany.ItemChecked
        Try
            If LOADING_DATABASE Then Exit Sub
            ' A single user click on a checkbox refilters immediately. Bulk changes elsewhere must
            ' set LOADING_DATABASE first.
            CompanyCategoryCheck()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- checking Company category operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub
    Private Sub ListCategoryCompany_MouseHover(sender As Object, e As EventArgs) Handles ListCategoryCompany.MouseHover
        Try
            If Not ListCategoryCompany.Focused And ListCategoryCompany.CanFocus Then ListCategoryCompany.Focus()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- company category focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub
    Private Sub ListCategoryCompany_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCategoryCompany.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Shows a company by id. If its row is in the grid, the row is selected and scrolled into view
    ''' and True is returned without rendering here. Otherwise the HTML is rendered directly, which
    ''' still works for companies filtered out of the grid.
    ''' </summary>
    Private Function DisplayHtmlCompanyFromSearch(ByVal theId As String, Optional ByVal displayPrivate As Boolean = True) As Boolean
        DisplayHtmlCompanyFromSearch = False
        Try
            ' Len of Nothing is 0 in Visual Basic, so a missing id returns False. A grid without
            ' columns also returns False, because the "id" column lookup needs it.
            If Len(theId) > 0 And DataGridCompany.Columns.Count > 0 Then
                Dim indexRow As Integer = GridViewMgnt.SearchRowFromColumn(theId, DataGridCompany.Columns("id").Index, DataGridCompany)
                If indexRow >= 0 Then
                    DataGridCompany.Rows(indexRow).Selected = True
                    ' The grid scrolls only when the found row is off screen, to avoid jumping.
                    If Not DataGridCompany.Rows(indexRow).Displayed Then DataGridCompany.FirstDisplayedScrollingRowIndex = indexRow
                    DisplayHtmlCompanyFromSearch = True
                    Exit Function
                End If
                DisplayHtmlCompanyFromSearch = DisplayHtmlCompany(theId, displayPrivate:=displayPrivate)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying searched company operation failed: " & theId & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Function

    ''' <summary>
    ''' Renders one company as HTML in BrowserCompany. It returns True only when content was
    ''' produced. On failure it closes the browser view and logs the id.
    ''' </summary>
    Private Function DisplayHtmlCompany(ByVal theId As String, Optional ByVal XslFile As String = Nothing, Optional ByVal displayPrivate As Boolean = True) As Boolean
        DisplayHtmlCompany = False
        Try
            ' DONT_SHOW_COMPANY suppresses rendering entirely, and the function returns False.
            If Me.DONT_SHOW_COMPANY Then Exit Function
            Dim htmlCode As String = TheAddressBook.GetHtmlFromXmlCompany(theId, XslFile, displayPrivate)

            ' In Visual Basic string comparison, Nothing equals "", so an empty result is treated
            ' the same as no result.
            If htmlCode <> Nothing Then
                ' With the "SkypeCallMode" preference on (the default is True), every "tel:" link
                ' is rewritten to "callto:", so phone links open a calling client.
                If PreferencesMgnt.GetPreferences("SkypeCallMode", True) Then htmlCode = htmlCode.Replace("tel:", "callto:")
                Me.BrowserCompany.DocumentText = htmlCode
                Return True
            Else
                CloseBrowserView(Me.BrowserCompany)
                LogIt("Unable to build Html content from Xml Company data: " & theId)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying selected Company row operation failed: " & theId & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Function

    ''' <summary>
    ''' Renders the first selected company and returns True on success. If rendering fails, the grid
    ''' selection is cleared through UnselectedRowsToFalse.
    ''' </summary>
    Private Function CompanySelectionChanged() As Boolean
        CompanySelectionChanged = False
        Try
            If TheAddressBook.theCompanies Is Nothing Then Exit Function
            If Me.DataGridCompany.SelectedRows.Count > 0 Then
                ' With no selected row, CurrentCompany keeps its previous value and that company
                ' is rendered again.
                CurrentCompany = Me.DataGridCompany.SelectedRows(0).Cells("id").Value.ToString ' avoid user table change
            End If

            If Me.DataGridCompany.RowCount > 0 Then
                ' The hide-private menu state is passed as displayPrivate exactly as it stands.
                If Not DisplayHtmlCompany(CurrentCompany, displayPrivate:=Me.ToolCompanyOptionHidePrivate.Checked) Then
                    GridViewMgnt.UnselectedRowsToFalse(DataGridCompany)
                Else
                    Return True
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- selecting Company Grid operation failed: " & CurrentCompany & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Function

    Private Sub DataGridCompany_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCompany.CellContentClick
    End Sub
    Private Sub DataGridCompany_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridCompany.CellMouseDoubleClick
        Try
            ' Header double-clicks give a negative RowIndex and are ignored, as are clicks on an
            ' empty grid.
            If DataGridCompany.Rows.Count <= 0 Or e.RowIndex < 0 Or e.RowIndex < 0 Then Exit Sub
            ' The new-row placeholder has no company behind it and is skipped.
            If Not DataGridCompany.Rows(e.RowIndex).IsNewRow Then
                ' CurrentCompany is set before ChangeRowCompany, so the row's id is already
                ' current when that call runs.
                CurrentCompany = DataGridCompany.Rows(e.RowIndex).Cells("id").Value.ToString
                ChangeRowCompany(DataGridCompany.Rows(e.RowIndex))
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- double-clicking company Cell content operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

    ''' <summary>
    ''' Sorting by a header click is saved per column, so ReadSortConfDGV can restore it after
    ''' reloads.
    ''' </summary>
    Private Sub DataGridCompany_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridCompany.ColumnHeaderMouseClick
        Try
            GridViewMgnt.SaveSortConfDGV(DataGridCompany, e.ColumnIndex)
            If DataGridCompany.SelectedRows.Count > 0 Then
                ' Sorting moves rows, so the selected row is scrolled back into view when it has
                ' left the visible area.
                If Not DataGridCompany.SelectedRows(0).Displayed Then DataGridCompany.FirstDisplayedScrollingRowIndex = DataGridCompany.SelectedRows(0).Index
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- clicking header company grid operation failed: " & e.RowIndex & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.ApplicationError)
        End Try
    End Sub

End Class
