' Handles the contact tab of the address book form. It opens the selected contact as an HTML page,
' and exports contacts to CSV, XML or vCard. It also picks grid columns, filters by category,
' marks contacts private or reminded, and drives the metric chart. Long handlers raise StopTimer
' and call Busy, and a Finally block undoes both on every exit path. LOADING_DATABASE is raised
' while code changes category check marks, so ListCategoryContact_ItemChecked does not refresh
' once per item. Contacts are always found through the grid's "id" cell of the selected rows.
Imports Thought.vCards

Imports LibraryGlobal
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel.Design
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Imports LibraryTool


Imports VB = Microsoft.VisualBasic

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form


#Region "Events Contact"

    ''' <summary>
    ''' Stores the first selected row's id in CurrentContact, or keeps the previous CurrentContact
    ''' when nothing is selected. It asks DisplayHtmlContact first and only goes on if that returns
    ''' True. It then builds the HTML a second time with GetHtmlFromXmlContact, writes it to
    ''' Contact.html and opens the file with its default handler. The hide-private option is passed
    ''' to both calls, so both views agree on private fields.
    ''' </summary>
    Private Sub ToolContactDisplayWeb_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactDisplayWeb.Click
        Try
            LogIt("Ask to display Contact web Page.", False)
            If TheAddressBook.theContacts IsNot Nothing And DataGridContact.Rows.Count > 0 Then
                ' Display selected contact
                If DataGridContact.SelectedRows.Count > 0 Then CurrentContact = DataGridContact.SelectedRows(0).Cells("id").Value.ToString
                If DisplayHtmlContact(CurrentContact, Nothing, ToolContactOptionHidePrivate.Checked) Then
                    ' The path is plain concatenation, so theDataDir must already end with a path
                    ' separator or the file name is glued onto the folder name.
                    Dim contactFile As String = TheAddressBook.theDataDir & "Contact.html"
                    Dim contactContent As String = TheAddressBook.GetHtmlFromXmlContact(CurrentContact, Nothing, ToolContactOptionHidePrivate.Checked)
                    ' An empty HTML result means no file is written and no browser is opened.
                    If Len(contactContent) > 0 Then
                        ' The browser is launched only when the write reports success, so a stale
                        ' Contact.html from an earlier call is never opened after a failed write.
                        If PutTextToFile(contactContent, contactFile) Then
                            ' Launch browser
                            AppMgnt.OpenWithDefaultHandler(contactFile)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Every handler here logs its exception through AddError instead of rethrowing, so a
            ' failing click leaves the form running.
            AddError("AddressBookDlg- displaying Contact web Page operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The yes/no answer to message 11 goes straight to ExportGridToCSV as its third argument, and
    ''' the whole grid is passed. StopTimer stays True for the duration of the export and is reset
    ''' in Finally even when the export throws.
    ''' </summary>
    Private Sub ToolContactExport_ButtonClick(sender As Object, e As System.EventArgs) Handles ToolContactExport.ButtonClick
        StopTimer = True ' stop timer
        Try
            LogIt("Ask to export Contact table.", False)
            ExportGridToCSV(DataGridContact, "ContactExport", DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(11, Nothing, False), Nothing), False)
        Catch ex As Exception
            AddError("AddressBookDlg- exporting Contact table operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            StopTimer = False ' activate timer
        End Try
    End Sub

    ''' <summary>
    ''' Collects the id of every selected row as a string in a Collection. It asks for a target file
    ''' only when the XML holds at least one /Root/Contacts/Contact node and at least one id was
    ''' collected. The suggested file name is the contact label text plus ".xml".
    ''' </summary>
    Private Sub ToolContactExportXml_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactExportXml.Click
        StopTimer = True ' stop timer
        Try
            Busy(Nothing, False, False) ' activate the busy form
            LogIt("Ask to export selected Contact content to Xml file.", False)
            If TheAddressBook.theContacts IsNot Nothing And DataGridContact.SelectedRows.Count > 0 Then
                ' load selected rows
                Dim contacts As New Collection
                If contacts Is Nothing Then Exit Sub
                ' fill selected collection
                For Each item As DataGridViewRow In DataGridContact.SelectedRows
                    ' No key is given to Collection.Add, so ids are kept in enumeration order and
                    ' no duplicate check happens.
                    contacts.Add(item.Cells("id").Value.ToString, Nothing, Nothing, Nothing)
                Next
                ' isPathExist is compared with zero, so it is read as a count of matching nodes,
                ' not as a Boolean.
                If TheAddressBook.theContacts.isPathExist("/Root/Contacts/Contact", False, Nothing, -1) > 0 And contacts.Count > 0 Then
                    Dim contactFile As String = DialogFileSave(LanguageMgnt.GetMessage(24, Nothing), "xml", ToolContactLabel.Text & ".xml", LanguageMgnt.GetMessage(5, Nothing), Nothing, True)
                    ' The busy form is shown again with the chosen path, so the user sees which
                    ' file is being written while SaveXmlNodes runs.
                    Busy("Export : " & contactFile, False, False)
                    TheAddressBook.theContacts.SaveXmlNodes(contacts, contactFile)
                End If
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- exporting XML Contact values operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' Exit Sub inside the Try still passes through this Finally, so the busy form is
            ' always closed and the timer always restarted.
            NotBusy(False, False)
            StopTimer = False ' activate timer
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as the XML export, but uses message 67 for the dialog title, the
    ''' ".vcf" extension and SaveVCardNodes with False as its third argument.
    ''' </summary>
    Private Sub ToolContactExportVCard_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactExportVCard.Click
        StopTimer = True ' stop timer
        Try
            Busy(Nothing, False, False) ' activate the busy form
            LogIt("Ask to export selected Contact content to vCard.", False)
            If TheAddressBook.theContacts IsNot Nothing And DataGridContact.SelectedRows.Count > 0 Then
                ' load selected rows
                Dim contacts As New Collection
                If contacts Is Nothing Then Exit Sub
                ' fill selected collection
                For Each item As DataGridViewRow In DataGridContact.SelectedRows
                    contacts.Add(item.Cells("id").Value.ToString, Nothing, Nothing, Nothing)
                Next
                If TheAddressBook.theContacts.isPathExist("/Root/Contacts/Contact", False, Nothing, -1) > 0 And contacts.Count > 0 Then
                    Dim contactFile As String = DialogFileSave(LanguageMgnt.GetMessage(67, Nothing), ".vcf", ToolContactLabel.Text & ".vcf", Nothing, Nothing, True)
                    Busy("VCard Export : " & contactFile, False, False)
                    TheAddressBook.theContacts.SaveVCardNodes(contacts, contactFile, False)
                End If
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- exporting vCard Contact values operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            NotBusy(False, False)
            StopTimer = False ' activate timer
        End Try
    End Sub

    ''' <summary>
    ''' Builds a map from column caption to Boolean and hands it to DisplayColumns for the user to
    ''' choose. Captions of columns now visible in the grid get True, and extra captions from the
    ''' AddressBook and Contact label tables get False unless already present. Example: if "Name" is
    ''' visible and AddressBook label 20 is also "Name", it stays True; a label not shown in the
    ''' grid is offered unchecked. Only when DisplayColumns returns True is the table content
    ''' rebuilt.
    ''' </summary>
    Private Sub ContactTableOrganization(Optional ByVal theTitleInfo As String = Nothing)
        StopTimer = True ' stop timer
        Dim columnDescription As String = Nothing
        Dim initial_SYSTEM_FILE As Dictionary(Of String, Boolean) = Nothing
        Try
            LogIt("Ask to configure Contact table view.", False)
            If TheAddressBook.theContacts IsNot Nothing Then
                columnDescription = Nothing
                initial_SYSTEM_FILE = New Dictionary(Of String, Boolean)
                If initial_SYSTEM_FILE Is Nothing Then
                    AddError("AddressBookDlg- allocating list to store default Contact columns operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                    Exit Sub
                End If
                ' get default datagridview only for visible column
                For Each column As DataGridViewColumn In DataGridContact.Columns
                    ' Keys are header texts, so two visible columns with the same caption collapse
                    ' into one entry. Hidden columns are skipped here and enter only through the
                    ' label lists below.
                    If Not initial_SYSTEM_FILE.ContainsKey(column.HeaderText) And column.Visible Then initial_SYSTEM_FILE.Add(column.HeaderText, True)
                Next

                ' load default xpath to original column
                Dim listDescription() As Integer = {20, 21, 22, 23, 24, 25, 27, 29}

                For Each xPath As Integer In listDescription
                    columnDescription = LanguageMgnt.GetClassLabel("AddressBook", xPath, Nothing, False)
                    ' The ContainsKey test keeps a visible column's True value. It also stops
                    ' Dictionary.Add from throwing on a caption already present.
                    If Not initial_SYSTEM_FILE.ContainsKey(columnDescription) Then initial_SYSTEM_FILE.Add(columnDescription, False)
                Next

                ' store extra column that can be add
                Dim initialContact() As Integer = {7, 30, 27, 15, 29}
                For Each xPath As Integer In initialContact
                    columnDescription = LanguageMgnt.GetClassLabel("Contact", xPath, Nothing, False)
                    ' Contact labels that repeat an AddressBook caption, or each other, are
                    ' skipped for the same reason.
                    If Not initial_SYSTEM_FILE.ContainsKey(columnDescription) Then initial_SYSTEM_FILE.Add(columnDescription, False)
                Next

                ' theTitleInfo is Nothing unless a caller passes a title; both toolbar entries
                ' pass the menu item text.
                If TheAddressBook.theContacts.DisplayColumns(initial_SYSTEM_FILE, "Columns", theTitleInfo) Then
                    Busy(Nothing, False, False)
                    ' display content
                    SetContactTableContent(Nothing, Nothing, True)
                End If
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- loading Contact table configuration operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            ' The map is cleared in Finally, so it is released whether DisplayColumns succeeds,
            ' fails or throws.
            If initial_SYSTEM_FILE IsNot Nothing Then
                initial_SYSTEM_FILE.Clear()
                initial_SYSTEM_FILE = Nothing
            End If
            StopTimer = False ' activate timer
            NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' The split button and the menu item open the same dialog with the same title.
    ''' </summary>
    Private Sub ToolContactOption_ButtonClick(sender As Object, e As System.EventArgs) Handles ToolContactOption.ButtonClick
        Try
            ContactTableOrganization(ToolContactOptionConfiguration.Text)
        Catch ex As Exception
            AddError("AddressBookDlg- displaying Contact table configuration operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolContactOptionConfiguration_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactOptionConfiguration.Click
        Try
            ContactTableOrganization(ToolContactOptionConfiguration.Text)
        Catch ex As Exception
            AddError("AddressBookDlg- displaying Contact table configuration operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each category's text and check state into a map and shows it in DialogCheckList. If
    ''' the dialog result is zero or more, every list item whose text is still a key of the map
    ''' afterwards is checked, whatever Boolean that key holds. Every other item is unchecked.
    ''' </summary>
    Private Sub ToolContactOptionChooseCategory_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactOptionChooseCategory.Click
        Try
            Busy(Nothing, False, False)
            Dim contactCategory As New Dictionary(Of String, Boolean)
            If contactCategory Is Nothing Then
                LogIt("Unable to allocate memory to select Contact categories.", False)
                Exit Sub
            End If
            ' load categories and their check state
            For Each label As ListViewItem In ListCategoryContact.Items
                ' Dictionary.Add throws on a repeated category text; the catch then logs it and
                ' nothing is rechecked.
                contactCategory.Add(label.Text, label.Checked)
            Next
            ' ask to choose a category
            If DialogCheckList(contactCategory, ToolContactOptionChooseCategory.Text, ToolContactLabel.Text, False, False, True, Nothing, LanguageMgnt.GetMessage(95, Nothing)) >= 0 Then
                Busy(Nothing, False, False)
                ' check chosen categories
                LOADING_DATABASE = True
                For Each label As ListViewItem In ListCategoryContact.Items
                    label.Checked = contactCategory.Keys.Contains(label.Text)
                Next
                ContactCategoryCheck()
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- choosing Contact categories operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            LOADING_DATABASE = False
            NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the check and selection of every checked category with ItemChecked suppressed, then
    ''' saves and refreshes through SetContactCategory(False). Unlike ContactCategoryCheck, this
    ''' does not re-sort the grid or update the count in the column header.
    ''' </summary>
    Private Sub ToolContactOptionUnselectCategory_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactOptionUnselectCategory.Click
        Try
            Busy(Nothing, False, False)
            LOADING_DATABASE = True
            For Each item As ListViewItem In ListCategoryContact.CheckedItems
                item.Selected = False
                item.Checked = False
            Next
            SetContactCategory(False)
        Catch ex As Exception
            AddError("AddressBookDlg- unselecting Contact categories operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            LOADING_DATABASE = False
            NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Flips the option by hand and stores it in the "Global" preferences. It remembers the
    ''' selected contact id, reloads the table, and reapplies the saved sort. It then searches the
    ''' rows for that id to select it again. If the contact is now hidden, no row matches and the
    ''' grid is left with whatever selection the reload produced.
    ''' </summary>
    Private Sub ToolContactOptionHidePrivate_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactOptionHidePrivate.Click
        Dim itemId As String
        Try
            Busy(Nothing, False, False)
            ToolContactOptionHidePrivate.Checked = Not ToolContactOptionHidePrivate.Checked
            SetPreferences(ToolContactOptionHidePrivate.Name, ToolContactOptionHidePrivate.Checked, "Global")
            itemId = Nothing
            ' get selected item
            If DataGridContact.SelectedRows.Count > 0 Then itemId = DataGridContact.SelectedRows(0).Cells("id").Value.ToString
            ' display content
            SetContactTable(False, Nothing, Nothing, True, False)
            ' sort table
            ReadSortConfDGV(DataGridContact, Nothing, False)
            ' reselect previous item
            For Each item As DataGridViewRow In DataGridContact.Rows
                If item.Cells("id").Value.ToString = itemId Then
                    item.Selected = True
                    ' A row already on screen is only selected; otherwise the grid scrolls so that
                    ' row becomes the first one displayed.
                    If item.Displayed Then Exit For
                    DataGridContact.FirstDisplayedScrollingRowIndex = item.Index
                    Exit For
                End If
            Next
        Catch ex As Exception
            AddError("AddressBookDlg- setting Contact private display operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Loads each selected contact by its numeric id and skips those already personal. It sets
    ''' Personal and writes the contact back with Import. Each successful Import recolours the row
    ''' and marks the database for one Save after the loop. A failed Import is logged with the id
    ''' and leaves the row colour unchanged.
    ''' </summary>
    Private Sub ToolContactOptionSetPrivate_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactOptionSetPrivate.Click
        Dim setSave As Boolean
        Try
            Busy(Nothing, False, False)
            If TheAddressBook Is Nothing Then Exit Sub
            If TheAddressBook.theContacts Is Nothing Then Exit Sub
            ' set that all selected contact are set to private
            setSave = False
            For Each selectedRows As DataGridViewRow In DataGridContact.SelectedRows
                ' CLng throws on an id cell that is not numeric. The exception ends the loop
                ' before the Save below, so contacts already changed in this pass are not saved to
                ' disk.
                Dim contact As ClassContactView = TheAddressBook.theContacts.GetContact(CLng(selectedRows.Cells("id").Value))
                If contact IsNot Nothing Then
                    If Not contact.Contact.Personal Then
                        ' add private
                        contact.Contact.Personal = True
                        ' check if contact has been recorded
                        If Not TheAddressBook.theContacts.Import(contact, False) Then
                            AddError("AddressBookDlg- setting private value operation failed.|" & CStr(CLng(selectedRows.Cells("id").Value)), False, False, True, True, LogEventManagement.TypeOfLog.Error)
                        Else
                            ' The row colour depends on both flags: the combined reminder-private
                            ' colour when Reminder is also set, otherwise the private colour. The
                            ' ToArgb, ToString, CInt and FromArgb chain gives back the same ARGB
                            ' value.
                            setSave = True
                            ' set cell to grey
                            selectedRows.DefaultCellStyle.BackColor = Color.FromArgb(CInt(If(contact.Contact.Reminder, AddressBookGeneric.GetTableRemindPrivateColor().ToArgb().ToString(), AddressBookGeneric.GetTablePrivateColor().ToArgb().ToString())))
                        End If
                    End If
                End If
            Next
            ' check if a save is mandatory
            If setSave Then
                ' save database
                If Not TheAddressBook.theContacts.Save(Nothing) Then
                    AddError("AddressBookDlg- setting to private failed due saving Contact database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                End If
                ' recheck selected item to update view
                If Not ToolContactOptionHidePrivate.Checked Then
                    ' The table is read again only while private contacts are hidden, so the
                    ' rows made private leave it.
                    SetContactTable(False, Nothing, Nothing, True, False)
                End If
            End If

        Catch ex As Exception
            AddError("AddressBookDlg- setting Contact to private operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the private handler for the Reminder flag, using the reminder colour, or the
    ''' combined colour when the contact is already personal. Unlike the private handler, it never
    ''' reloads the table after saving, so rows only change colour.
    ''' </summary>
    Private Sub ToolContactOptionSetReminder_Click(sender As System.Object, e As System.EventArgs) Handles ToolContactOptionSetReminder.Click
        Dim setSave As Boolean
        Try
            Busy(Nothing, False, False)
            If TheAddressBook Is Nothing Then Exit Sub
            If TheAddressBook.theContacts Is Nothing Then Exit Sub
            ' set a reminder on all selected contacts
            setSave = False
            For Each selectedRows As DataGridViewRow In DataGridContact.SelectedRows
                Dim contact As ClassContactView = TheAddressBook.theContacts.GetContact(CLng(selectedRows.Cells("id").Value))
                If contact IsNot Nothing Then
                    If Not contact.Contact.Reminder Then
                        ' add reminder
                        contact.Contact.Reminder = True
                        ' check if contact has been recorded
                        If Not TheAddressBook.theContacts.Import(contact, False) Then
                            ' On a failed Import only the error is logged; the in-memory contact
                            ' keeps Reminder set to True.
                            AddError("AddressBookDlg- setting reminder value operation failed.|" & CStr(CLng(selectedRows.Cells("id").Value)), False, False, True, True, LogEventManagement.TypeOfLog.Error)
                        Else
                            setSave = True
                            ' set cell to orange 
                            selectedRows.DefaultCellStyle.BackColor = Color.FromArgb(CInt(If(contact.Contact.Personal, AddressBookGeneric.GetTableRemindPrivateColor().ToArgb().ToString(), AddressBookGeneric.GetTableRemindColor().ToArgb().ToString())))
                        End If
                    End If
                End If
            Next
            ' check if a save is mandatory
            If setSave Then
                ' save database
                If Not TheAddressBook.theContacts.Save(Nothing) Then
                    AddError("AddressBookDlg- setting to reminder failed due saving contact database operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.Error)
                End If
            End If

        Catch ex As Exception
            AddError("AddressBookDlg- setting Contact to reminder operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' The chart is redrawn from the metric list each time an item's selection changes.
    ''' </summary>
    Private Sub ListContactMetric_ItemSelectionChanged(sender As Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListContactMetric.ItemSelectionChanged
        Try
            DisplayChart(ListContactMetric, ChartContact)
        Catch ex As Exception
            AddError("AddressBookDlg- displaying Contact graph operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Hovering moves keyboard focus to the list, but only when it can take focus and does not
    ''' already have it.
    ''' </summary>
    Private Sub ListContactMetric_MouseHover(sender As System.Object, e As System.EventArgs) Handles ListContactMetric.MouseHover
        Try
            If Not ListContactMetric.Focused And ListContactMetric.CanFocus Then ListContactMetric.Focus()
        Catch ex As Exception
            AddError("AddressBookDlg- contact graph focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ListContactMetric_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListContactMetric.SelectedIndexChanged

    End Sub

    Private Sub ChartContact_Click(sender As System.Object, e As System.EventArgs) Handles ChartContact.Click

    End Sub

    ''' <summary>
    ''' Focuses the chart on hover under the same rule as the metric list.
    ''' </summary>
    Private Sub ChartContact_MouseHover(sender As System.Object, e As System.EventArgs) Handles ChartContact.MouseHover
        Try
            If Not ChartContact.Focused And ChartContact.CanFocus Then ChartContact.Focus()
        Catch ex As Exception
            AddError("AddressBookDlg- contact chart focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the checked categories under "Category" in the preferences before refreshing. With
    ''' forceReload the whole table is rebuilt through SetContactTable; otherwise only its content
    ''' is refilled through SetContactTableContent.
    ''' </summary>
    Private Sub SetContactCategory(Optional ByVal forceReload As Boolean = False)
        Try
            SetPreferencesCheck(ListCategoryContact.Name, ListCategoryContact, "Category", True)
            If forceReload Then
                SetContactTable(False, Nothing, Nothing, True, False)
            Else
                SetContactTableContent(Nothing, Nothing, True)
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- setting Contact category operation failed: " & forceReload & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the grid for the current category checks, reapplies the saved sort, and rewrites
    ''' the first column header as its base text, " : ", and the number of checked items. Example:
    ''' "Category : 2" with three items checked becomes "Category : 3". Splitting on " : " first
    ''' keeps counts from piling up over repeated calls.
    ''' </summary>
    Private Sub ContactCategoryCheck()
        Try
            Busy(LanguageMgnt.GetClassLabel("AddressBook", 9, Nothing, False), False, False)
            SetContactCategory(False)
            ReadSortConfDGV(DataGridContact, Nothing, False)
            ListCategoryContact.Columns(0).Text = Split(ListCategoryContact.Columns(0).Text, " : ")(0) & " : " & ListCategoryContact.CheckedItems.Count
        Catch ex As Exception
            AddError("AddressBookDlg- checking Contact categories operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Skipped while the form is loading, so restoring saved widths does not write them back.
    ''' Widths under 100 are raised to 100 before saving. That change raises this event again, but
    ''' the second pass finds 100 and stops.
    ''' </summary>
    Private Sub ListCategoryContact_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles ListCategoryContact.ColumnWidthChanged
        Try
            If Not FormIsLoading Then
                If ListCategoryContact.Columns(0).Width < 100 Then ListCategoryContact.Columns(0).Width = 100
                SetPreferencesSize(ListCategoryContact, "Category")
            End If
        Catch ex As Exception
            AddError("AddressBookDlg- recording Contact category column width operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Ignored while LOADING_DATABASE is set, so bulk check changes made by code cause one refresh
    ''' instead of one per item.
    ''' </summary>
    Private Sub ListCategoryContact_ItemChecked(sender As System.Object, e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListCategoryContact.ItemChecked
        Try
            If Not LOADING_DATABASE Then ContactCategoryCheck()
        Catch ex As Exception
            AddError("AddressBookDlg- checking Contact category operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the category list on hover under the same rule as the other lists.
    ''' </summary>
    Private Sub ListCategoryContact_MouseHover(sender As System.Object, e As System.EventArgs) Handles ListCategoryContact.MouseHover
        Try
            If Not ListCategoryContact.Focused And ListCategoryContact.CanFocus Then ListCategoryContact.Focus()
        Catch ex As Exception
            AddError("AddressBookDlg- contact category focus operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    Private Sub ListCategoryContact_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCategoryContact.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Returns False for an empty id or a grid with no columns. It looks for the id in the "id"
    ''' column: a matching row is selected, scrolled into view and reported as True. With no
    ''' matching row, it falls back to DisplayHtmlContact with displayPrivate and returns that
    ''' result.
    ''' </summary>
    Private Function DisplayHtmlContactFromSearch(ByVal theId As String, Optional ByVal displayPrivate As Boolean = True) As Boolean
        DisplayHtmlContactFromSearch = False
        Try
            If Len(theId) > 0 And DataGridContact.Columns.Count > 0 Then
                ' SearchRowFromColumn returns a row index, and any negative value is treated as
                ' not found.
                Dim rowsProduct As Integer = SearchRowFromColumn(theId, DataGridContact.Columns("id").Index, DataGridContact, True, True, True, -1)
                If rowsProduct >= 0 Then
                    DataGridContact.Rows(rowsProduct).Selected = True
                    If Not DataGridContact.Rows(rowsProduct).Displayed Then DataGridContact.FirstDisplayedScrollingRowIndex = rowsProduct
                    DisplayHtmlContactFromSearch = True
                Else
                    DisplayHtmlContactFromSearch = DisplayHtmlContact(theId, Nothing, displayPrivate)
                End If
            End If
        Catch ex As Exception
            ' The searched id is put in the error text, so a failed lookup can be traced to the
            ' contact.
            AddError("AddressBookDlg- displaying searched contact operation failed: " & theId & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Function

#End Region

End Class
