' Provides the company editing dialog's event handling: loading and saving form layout, picking a
' group from the company list, choosing categories, validating before close, managing the phone
' grid, and keeping per-type addresses. Addresses live in the shared addressList dictionary keyed
' by address-type label; SetAddress copies the street, zip, city, state and country fields into an
' entry, DisplayAddressContact copies an entry back into the fields, and RemoveAddress drops one.
' Closing with OK goes through CheckBeforeValidate, and DialogResult is set only when it returns
' True. Several handlers call BusyMgnt.Busy without clearing it, and Activated and KeyUp call
' NotBusy in their Finally blocks.
Imports LibraryGlobal
Imports Thought.vCards

Partial Public Class CompanyDialog
    Inherits Form

    '----- Enable button graphics tool
    Private Function EnableToolButtonFromGrid(ByVal theGrid As DataGridView, ByVal theCollButtons As Collection) As Boolean
        ' The result starts False and becomes True as soon as any cell in the grid holds a value;
        ' that result then drives every button's Enabled state.
        EnableToolButtonFromGrid = False

        Try
            logIt("Enabling or not buttons of graphical tool bar from grid content")

            ' Jumping to Done returns False and leaves the buttons' Enabled state unchanged.
            If theGrid Is Nothing Or theCollButtons Is Nothing Then GoTo Done

            'check if any record from grid
            Dim iRow As Integer
            ' Stops at the first non-Nothing cell; a grid whose cells all hold Nothing leaves the
            ' result False, which disables the buttons.
            For iRow = 0 To theGrid.Rows.Count - 1

                Dim iCol As Integer
                For iCol = 0 To theGrid.Rows(iRow).Cells.Count - 1
                    If theGrid.Rows(iRow).Cells(iCol).Value IsNot Nothing Then
                        EnableToolButtonFromGrid = True
                        ' This Exit For leaves only the column loop, so the check after the inner
                        ' loop is needed to stop the row loop as well.
                        Exit For
                    End If
                Next

                If EnableToolButtonFromGrid Then Exit For
            Next

            'set tool bar buttons
            For iRow = 1 To theCollButtons.Count
                ' VB Collection indexes start at 1; an item that is not a ToolStripButton makes
                ' the cast throw, so the buttons after it keep their previous state.
                CTypeDynamic(Of ToolStripButton)(theCollButtons(iRow)).Enabled = EnableToolButtonFromGrid
            Next

        Catch ex As Exception
            ' The logged message includes the result computed before the failure.
            ErrorListMgnt.AddError(InfoLabel + "- enable buttons list operation failed: " & EnableToolButtonFromGrid & "|" & ex.Message)
        End Try
Done:
    End Function

    '----- List company
    Private Sub ButtonListCompanyPro_Click(sender As Object, e As EventArgs) Handles ButtonListCompany.Click
        Try
            BusyMgnt.Busy()
            ' With no company store, the list button is disabled so it cannot be clicked again;
            ' the Finally block still clears the busy state.
            If theCompanies Is Nothing Then
                logIt("Unable to access to Contact database")
                ButtonListCompany.Enabled = False
                Exit Sub
            End If
            Dim datasetGrid As New DataSet
            ' GetTable fills the DataSet, and the code expects a table named "Companies".
            If theCompanies.GetTable(datasetGrid) Then

                'clean up the table content
                If datasetGrid.Tables("Companies").Columns.Contains("Rank") Then datasetGrid.Tables("Companies").Columns.Remove("Rank")
                ' Columns are removed before display, so the ordinals read below match the trimmed
                ' table that DialogDGV shows and returns.
                If datasetGrid.Tables("Companies").Columns.Contains("Notes") Then datasetGrid.Tables("Companies").Columns.Remove("Notes")

                ' display grid
                If datasetGrid.Tables("Companies").Columns.Contains("Category") Then datasetGrid.Tables("Companies").Columns.Remove("Category")
                ' DialogDGV returns the chosen row as its field values joined by "]|[", so each
                ' array slot lines up with a column ordinal.
                Dim theLines() As String = Split(GridViewMgnt.DialogDGV(datasetGrid.Tables("Companies")), "]|[")

                ' An empty first field means no row to use, so the group fields are left as they
                ' were.
                If Len(theLines(0)) > 0 Then
                    Dim theSearchIndex As Integer = 0

                    ' Text is cleared first, so if the table has an id but no GroupName column,
                    ' the Tag is set and the text stays empty.
                    TextGroup.Text = vbNullString
                    If datasetGrid.Tables("Companies").Columns.Contains("id") Then
                        theSearchIndex = datasetGrid.Tables("Companies").Columns("id").Ordinal
                        ' For example, with id at ordinal 0 and GroupName at ordinal 1, the result
                        ' "7]|[Acme" sets Tag to "7" and Text to "Acme".
                        TextGroup.Tag = theLines(theSearchIndex).ToString
                    End If
                    If datasetGrid.Tables("Companies").Columns.Contains("GroupName") Then
                        theSearchIndex = datasetGrid.Tables("Companies").Columns("GroupName").Ordinal
                        TextGroup.Text = theLines(theSearchIndex).ToString
                    End If

                End If
            End If

            datasetGrid = Nothing
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- selecting group name operation failed." & "|" & ex.Message)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub

    '----- Event categories
    Private Sub ButtonCategorySelect_Click(sender As Object, e As EventArgs) Handles ButtonCategorySelect.Click
        Try
            ' Keys are category names; each value is the name, then "]#[", then True for
            ' categories already in use or False for suggestions, which marks the checked state
            ' passed to the check-list dialog.
            Dim theTempCategory As New Collection
            Dim IndexSelection As Integer = 0
            Dim i As Integer = 0
            Dim i2 As Integer = 0

            'build current list
            For i = 0 To (ComboCategory.Items.Count - 1)
                ' Collection.Contains checks keys, so a duplicate combo item is skipped rather
                ' than raising a duplicate-key error.
                If Not theTempCategory.Contains(ComboCategory.Items(i).ToString) Then theTempCategory.Add(ComboCategory.Items(i).ToString & "]#[" & True, ComboCategory.Items(i).ToString)
            Next
            ' Text typed in the combo but not yet in its list is also added as checked; an empty
            ' text is ignored.
            If Not theTempCategory.Contains(ComboCategory.Text) And Len(ComboCategory.Text) > 0 Then theTempCategory.Add(ComboCategory.Text & "]#[" & True, ComboCategory.Text)

            'get category listing from phone book
            If myAddressBook IsNot Nothing Then
                ' Address book categories arrive as one semicolon-separated string and are added
                ' unchecked unless already present.
                Dim theCategoryList As String = myAddressBook.GetCategories("Company")
                If Len(theCategoryList) > 0 Then
                    For Each cat As String In Split(theCategoryList, ";")
                        If Not theTempCategory.Contains(cat) Then theTempCategory.Add(cat & "]#[" & False, cat)
                    Next
                Else
                    ' With no categories from the address book, the built-in defaults are added
                    ' unchecked with the same "]#[False" suffix.
                    ListMgnt.ListToCollection(AddressBookMgnt.GetDefaultCompanyCategories, theTempCategory, False, True, "]#[" & False)
                End If
            Else
                ListMgnt.ListToCollection(AddressBookMgnt.GetDefaultCompanyCategories, theTempCategory, False, True, "]#[" & False)
            End If

            Dim urlData As String = vbNullString
            ' A help link is passed only when the interface language is French; otherwise the link
            ' argument stays empty.
            If LanguageMgnt.isFrenchLanguage = True Then urlData = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL) & "/ContactManager/category.html#edit"
            ' DialogCheckList works on theTempCategory, and a return of -1 leaves the combo
            ' untouched.
            IndexSelection = DialogMgnt.DialogCheckList(theTempCategory, , LabelCategory.Text, , , True, acceptNewCategories, , ComboCategory.Text, urlData)

            'refresh list
            If IndexSelection <> -1 Then

                'update category list to filter
                ComboCategory.Items.Clear()
                ' Text is set to each item in turn, so it ends on the last entry unless the check
                ' below replaces it.
                For i2 = 1 To theTempCategory.Count
                    ComboCategory.Items.Add(theTempCategory(i2).ToString)
                    ComboCategory.Text = theTempCategory(i2).ToString
                Next

                ' Contains looks for a key equal to the index as text, while the Integer index
                ' then reads by position; for example, 3 changes Text only if some key is "3", and
                ' then takes the third item.
                If theTempCategory.Contains(IndexSelection.ToString) Then ComboCategory.Text = theTempCategory(IndexSelection).ToString
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- getting category choice operation failed." & "|" & ex.Message)
        End Try
    End Sub

    '----- Clean up data before validating
    Private Function CheckBeforeValidate() As Boolean
        'default value
        CheckBeforeValidate = False

        Try
            '----- ask to close working window
            logIt("Validate company window content and close it.")

            '----- update zipcode database
            If theZipData IsNot Nothing AndAlso Len(TextZipCode.Text) > 0 And Len(TextCity.Text) > 0 Then
                Dim isKnown As Object = theZipData.GetIt(TextZipCode.Text, ZipCodeMgnt.ZipType.ZipCode, ZipCodeMgnt.ZipType.City)
                ' An unknown zip code is saved with the typed city, state and country, so later
                ' lookups can find it.
                If isKnown Is Nothing Then theZipData.SetIt(TextZipCode.Text, TextCity.Text, ComboState.Text, ComboCountry.Text)
            End If

            '----- finish edit grid
            DataGridPhone.EndEdit()
            ' EndEdit commits cells still being edited, so values typed but not yet committed are
            ' in the grids when the dialog returns.
            DataGridColleague.EndEdit()
            DataGridCustom.EndEdit()
            DataGridHistory.EndEdit()

            '----- ask question if address has no type
            If CheckAddressBefore And Len(ComboAddressType.Text) <= 0 AndAlso Len(TextStreet.Text & TextZipCode.Text & TextCity.Text) > 0 Then
                ' Any answer other than Yes, including Cancel, stops validation: askBillExchange
                ' is cleared, focus moves to the address type combo, and the function returns
                ' False.
                If LibraryGlobal.DialogMgnt.DialogYesNo(LanguageMgnt.GetClassLabel("AddressBook", 40) & vbNewLine & vbNewLine & LanguageMgnt.GetClassLabel("AddressBook", 41), , MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                    askBillExchange = Nothing
                    ComboAddressType.Focus()
                    GoTo Done
                End If
            End If

            'save form properties
            CheckBeforeValidate = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- checking company content operation failed." & "|" & ex.Message)
        End Try
Done:
    End Function

    '----- event ok button
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Try
            BusyMgnt.Busy()

            If CheckBeforeValidate() Then
                ' Setting DialogResult closes the modally shown form with OK.
                DialogResult = DialogResult.OK
            Else
                ' When validation fails, the busy state is cleared here and the form stays open
                ' for correction.
                BusyMgnt.NotBusy()
                Exit Sub
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- validating dialog operation failed" & "|" & ex.Message)
        End Try
    End Sub

    '----- Event cancel button
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Try
            BusyMgnt.Busy()
            logIt("Cancel window content and close it.")

            'abort validation
            askBillExchange = Nothing
            ' Clearing askBillExchange before setting Cancel discards any pending bill exchange
            ' choice.
            DialogResult = DialogResult.Cancel

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- cancelling dialog operation failed" & "|" & ex.Message)
        End Try
    End Sub

    '----- Event open company dialog
    Private Sub CompanyDialog_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            'define customs button behaviors
            ButtonCustomDefaultValue.Enabled = (DataGridCustom.Rows.Count > 0)

            'define deselect field
            TextGroup.DeselectAll()
            ' Deselecting stops the text boxes from showing highlighted content each time the
            ' dialog is activated.
            TextCompany.DeselectAll()
            TextStreet.DeselectAll()
            TextZipCode.DeselectAll()
            TextCity.DeselectAll()
            TextNotes.DeselectAll()
            TextTags.DeselectAll()

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- activating Company dialog operation failed" & "|" & ex.Message)
        Finally
            ' The error button follows the shared error list state; this Finally also clears busy
            ' states set by Load, OK and Cancel.
            If ErrorListMgnt.theErrorList IsNot Nothing Then StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            BusyMgnt.NotBusy()
        End Try
    End Sub

    '----- Event close Company dialog
    Private Sub CompanyDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The splitter distance is saved under the container's name, the same key Load uses to
        ' restore it.
        Try

            'save form properties
            PreferencesMgnt.SaveFormSizePrefs(Me)

            'save panel settings
            PreferencesMgnt.SetPreferences(AddressContainer.Name, AddressContainer.SplitterDistance)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- closing Form operation failed." & "|" & ex.Message)
        End Try
    End Sub

    '----- Write company with language catched by default
    Private Sub CompanyDialog_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try

            ' Language checking handles the key press; a False result only writes a log entry.
            If LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e) = False Then logIt("Unable to reload Windows' Labels: " & Me.Name)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- checking language access operation failed" & "|" & ex.Message)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub

    '----- Load company dialog
    Private Sub CompanyDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'load form properties
            PreferencesMgnt.LoadFormSizePrefs(Me)

            'load grid defaults
            GridViewMgnt.SetGridViewStyle(DataGridPhone)
            ' Each grid gets the shared style before any rows are added below.
            GridViewMgnt.SetGridViewStyle(DataGridColleague)
            GridViewMgnt.SetGridViewStyle(DataGridCustom)
            GridViewMgnt.SetGridViewStyle(DataGridHistory)
            GridViewMgnt.SetGridViewStyle(DataGridInvoice)

            'panel settings
            AddressContainer.SplitterDistance = PreferencesMgnt.GetPreferences(AddressContainer.Name, AddressContainer.SplitterDistance)

            ' The preference lookup passes the current splitter distance as the default when
            ' nothing is saved.
            CheckEmail.Visible = True

            'display invoice button
            ButtonInvoice.Visible = True

            'add default values in custom field
            If DataGridCustom.RowCount <= 1 AndAlso DataGridCustom.Rows(0).IsNewRow Then

                'load customs from config file
                For Each theCustomFromPrefs As String In PreferencesMgnt.GetPreferencesColl("CustomsTableLine", "Company")
                    ' Preference entries fill only the name column; the value cell is left empty.
                    Dim newIndex As Integer = DataGridCustom.Rows.Add()
                    DataGridCustom.Rows(newIndex).Cells(0).Value = theCustomFromPrefs
                    DataGridCustom.Rows(newIndex).Cells(1).Value = Nothing
                Next

                'load customs from default hard coded
                If DataGridCustom.RowCount <= 1 AndAlso DataGridCustom.Rows(0).IsNewRow Then
                    ' Only when preferences added nothing are the twelve "Company" class labels 30
                    ' to 41 used; each becomes a row whose first cell holds the label and whose
                    ' other two cells are empty.
                    Dim DefaultWording() As String = {vbNullString, vbNullString, vbNullString}
                    For wordIndex As Integer = 30 To 41
                        DefaultWording(0) = LanguageMgnt.GetClassLabel("Company", wordIndex)
                        DefaultWording(1) = Nothing
                        ' Labels that are empty or equal to "unkown" are skipped.
                        If Len(DefaultWording(0)) > 0 And DefaultWording(0) <> "unkown" Then DataGridCustom.Rows.Add(DefaultWording)
                    Next
                End If

            End If

            'set default invoice table
            AddressBookMgnt.SetDefaultInvoiceTable(DataGridInvoice)

            'update invoice if needed
            If theInvoices IsNot Nothing Then

                'refresh display
                Me.Refresh()

                'lock write database
                BusyMgnt.Busy(ButtonInvoice.Text & "...")

                'update invoice table
                If theInvoices.UpdateColumnsTable(DataGridInvoice) Then GridViewMgnt.AddColumn(DataGridInvoice, "id", Nothing, True) Else AddressBookMgnt.SetDefaultInvoiceTable(DataGridInvoice)

                'List invoice type
                ToolInvoiceTypeList.Items.Add(LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelShipper"))
                ToolInvoiceTypeList.Items.Add(LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelRecipient"))
                ToolInvoiceTypeList.Items.Add(LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelDelivry"))
                ' Items.Add returns the new index, so the blank entry is both appended and
                ' selected; the handler is then called directly to apply that selection.
                ToolInvoiceTypeList.SelectedIndex = ToolInvoiceTypeList.Items.Add("")
                ToolInvoiceTypeList_SelectedIndexChanged(sender, e)

                'enable type button
                ToolInvoiceTypeList.Enabled = (currentId > 0)

                'enable add button
                ToolInvoiceAdd.Enabled = True
            End If

            'enable display zipcode button
            ButtonDisplayZipcod.Enabled = theZipData IsNot Nothing
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- loading company dialog operation failed" & "|" & ex.Message)
        End Try
    End Sub

    '----- refresh button command depending grid company content
    Private Sub EnableGridPhone()
        Try
            logIt("Enabling or not buttons from phone grid content")

            'build button collection
            Dim theButtonList As New Collection
            ' The three buttons are passed to GridViewMgnt.EnableToolButtonFromGrid, which sets
            ' their state from the phone grid's content.
            theButtonList.Add(ButtonPhoneClear)
            theButtonList.Add(ButtonPhoneExport)
            theButtonList.Add(ButtonPhoneCall)
            GridViewMgnt.EnableToolButtonFromGrid(DataGridPhone, theButtonList)
            theButtonList.Clear()

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- enable phone grid operation failed: |" & ex.Message)
        End Try
    End Sub

    '----- Event clear button on phone
    Private Sub ButtonPhoneClear_Click(sender As Object, e As EventArgs) Handles ButtonPhoneClear.Click
        Try
            logIt("Ask to clear grid phone content")
            ' The "[BR]" and "[TAB]" tokens are layout markers in the confirmation text; clearing
            ' the rows raises RowsRemoved, which updates the phone count.
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgsure) & "[BR][BR][TAB]" & LabelPhone.Text) = True Then DataGridPhone.Rows.Clear()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- clearing company phone list operation failed." & "|" & ex.Message)
        End Try
    End Sub

    '----- Event export button on phone
    Private Sub ButtonPhoneExport_Click(sender As Object, e As EventArgs) Handles ButtonPhoneExport.Click
        Try
            ' The split-cells question is asked before the export starts because its answer is an
            ' argument to the export call.
            GridViewMgnt.ExportGridToCSV(DataGridPhone, "CompanyPhoneExport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell)))
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- exporting phone data operation failed." & "|" & ex.Message)
        End Try
    End Sub

    '----- Event import button on phone
    Private Sub ButtonPhoneImport_Click(sender As Object, e As EventArgs) Handles ButtonPhoneImport.Click
        Try
            ' As with export, the split-cells answer is taken first and passed to the import.
            GridViewMgnt.ImportGridFromCSV(DataGridPhone, "CompanyPhoneImport", DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgdosplitcell)))
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- importing phone data operation failed." & "|" & ex.Message)
        End Try
    End Sub

    '----- Launch tool to call user on phone call button content
    Private Sub ButtonPhoneCall_Click(sender As Object, e As EventArgs) Handles ButtonPhoneCall.Click
        Try
            'check if grid and row are selected
            If DataGridPhone.SelectedRows.Count <= 0 Then
                ' If no whole row is selected, the row that owns the first selected cell is
                ' selected, so SelectedRows(0) below has a row to read.
                If DataGridPhone.SelectedCells.Count > 0 Then
                    DataGridPhone.SelectedCells(0).OwningRow.Selected = True
                Else
                    Exit Sub
                End If
            End If
            ' The number is read from the first column; an empty or Nothing cell ends the handler
            ' without dialing.
            If DataGridPhone.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub
            If Len(DataGridPhone.SelectedRows(0).Cells(0).Value.ToString) <= 0 Then Exit Sub

            'call
            AppMgnt.CallThisNumber(DataGridPhone.SelectedRows(0).Cells(0).Value.ToString, Nothing, True, Nothing)

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- launching phone dial tool operation failed." & "|" & ex.Message)
        End Try
    End Sub

    '----- Event on end changing value in phone grid
    Private Sub DataGridPhone_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridPhone.CellEndEdit
        Try
            EnableGridPhone()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- editing phone cell operation failed" & "|" & ex.Message)
        End Try
    End Sub

    '----- Event on click in phone grid cell content
    Private Sub DataGridPhone_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridPhone.CellContentClick
    End Sub

    '----- Event if grid phone cell value is not listed
    Private Sub DataGridPhone_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridPhone.DataError
        Try
            GridViewMgnt.DataErrorDGV(sender, e)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- phone table operation failed." & "|" & ex.Message, False)
        End Try
    End Sub

    '----- Event on add new row phone grid
    Private Sub DataGridPhone_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridPhone.RowsAdded
        Try
            ' Subtracting one leaves out the new-entry row; for example, three phones plus the new
            ' row give RowCount 4, shown as 3.
            ToolPhoneCount.Text = DataGridPhone.RowCount - 1
            EnableGridPhone()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- adding phone row operation failed" & "|" & ex.Message)
        End Try
    End Sub

    '----- Event on remove row phone grid
    Private Sub DataGridPhone_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridPhone.RowsRemoved
        Try
            ' Uses the same minus-one count as RowsAdded, so clearing or removing rows keeps the
            ' counter correct.
            ToolPhoneCount.Text = DataGridPhone.RowCount - 1
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- removing phone row operation failed" & "|" & ex.Message)
        End Try
    End Sub

    '----- Event on user deleted row phone grid
    Private Sub DataGridPhone_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridPhone.UserDeletedRow
        Try
            ' Buttons are refreshed only after a user deletion; RowsRemoved updates just the
            ' count.
            EnableGridPhone()
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- deleting phone row operation failed" & "|" & ex.Message)
        End Try
    End Sub

    '----- Setup address
    Private Function SetAddress(ByVal AddressLabel As String) As Boolean
        SetAddress = False
        Try
            ' And evaluates both sides, which is harmless here; an empty label does nothing and
            ' returns False.
            If addressList IsNot Nothing And Len(AddressLabel) > 0 Then

                'add type to address list
                If Not addressList.ContainsKey(AddressLabel) Then addressList.Add(AddressLabel, New ClassPersonMgnt.ClassStreetView(logActivity, False))

                'add content to address list
                If addressList.ContainsKey(AddressLabel) Then
                    addressList(AddressLabel).Street = TextStreet.Text
                    addressList(AddressLabel).Zipcode = TextZipCode.Text
                    addressList(AddressLabel).City = TextCity.Text
                    addressList(AddressLabel).State = ComboState.Text
                    addressList(AddressLabel).Country = ComboCountry.Text

                    'else remove type to address list
                    If Len(Trim(TextStreet.Text & TextZipCode.Text & TextCity.Text)) <= 0 Then
                        ' When street, zip code and city are all blank after trimming, the entry
                        ' is removed; state or country alone does not keep it, and the result
                        ' stays False.
                        addressList.Remove(AddressLabel)
                    Else
                        ' True means the address for this type is stored with content; for
                        ' example, a city only is kept.
                        SetAddress = True
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- setting address content operation failed." & "|" & ex.Message, True)
        End Try
    End Function

    '----- Remove address
    Public Sub RemoveAddress(ByVal AddressLabel As String)
        Try
            If addressList IsNot Nothing And Len(AddressLabel) > 0 Then

                'remove type to address list
                If addressList.ContainsKey(AddressLabel) Then addressList.Remove(AddressLabel)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- removing address and fields operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    '----- Display address type
    Private Sub DisplayAddressContact(ByVal AddressLabel As String)
        Try
            If addressList IsNot Nothing And Len(AddressLabel) > 0 Then

                'add contact to address list
                If Not addressList.ContainsKey(AddressLabel) Then addressList.Add(AddressLabel, New ClassPersonMgnt.ClassStreetView(logActivity, False))

                'add content to address list
                If addressList.ContainsKey(AddressLabel) Then
                    TextStreet.Text = addressList(AddressLabel).Street
                    TextZipCode.Text = addressList(AddressLabel).Zipcode
                    TextCity.Text = addressList(AddressLabel).City
                    ComboState.Text = addressList(AddressLabel).State
                    ComboCountry.Text = addressList(AddressLabel).Country
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel + "- displaying address type operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

End Class
