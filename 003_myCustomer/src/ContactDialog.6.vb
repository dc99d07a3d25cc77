' Handles user events for the contact editing dialog. It confirms phone-row deletion, title-cases
' name fields, cycles a gender icon, and picks nationality and category through a check-list
' dialog. It also toggles optional date fields, chooses a partner or company from the contact and
' company databases, and manages a colleagues grid. Database picks come back as a string array
' whose positions match the column ordinals of a returned DataSet table, so each picker looks up a
' column's ordinal before reading the array. Each handler traps exceptions and reports them
' through ErrorListMgnt.AddError, usually as a context text and the exception message joined by
' "|". The colleague tool buttons all act on the current DataGridColleague selection.
Imports LibraryGlobal
Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs only after a row has actually been removed (the deleting handler below did not cancel),
    ''' so the phone tool buttons are refreshed to match the remaining rows.
    ''' </summary>
    Private Sub DataGridPhone_UserDeletedRow(sender As Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridPhone.UserDeletedRow
        Try
            EnableToolBarPhone()
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleted phone row operation failed|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' Asks the user to confirm before a phone row leaves the grid; the empty Then branch means a
    ''' confirmed answer simply lets the deletion proceed.
    ''' </summary>
    Private Sub DataGridPhone_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DataGridPhone.UserDeletingRow
        Try
            If DialogMgnt.DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(MsgId.msgclearselected)) = True Then
            Else
                ' Cancelling the event keeps the row in the grid, and UserDeletedRow is then not
                ' raised.
                e.Cancel = True
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- deleting phone row operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' The GotFocus and LostFocus handlers of both name boxes apply the same rule, so text typed or
    ''' pasted is normalised both when entering and when leaving the field.
    ''' </summary>
    Private Sub TextSecondName_GotFocus(sender As Object, e As System.EventArgs) Handles TextSecondName.GotFocus
        Try
            ' Title-casing happens only when the "Firstname" preference in the "Global" section is
            ' on and the box is not empty. VB's And evaluates both sides, so the preference is
            ' read even for an empty box.
            If PreferencesMgnt.GetPreferences("Firstname", True, "Global") And Len(TextSecondName.Text) > 0 Then TextSecondName.Text = StringMgnt.TitleCase(TextSecondName.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- getting focus secondname value operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    Private Sub TextSecondName_LostFocus(sender As Object, e As System.EventArgs) Handles TextSecondName.LostFocus
        Try
            If PreferencesMgnt.GetPreferences("Firstname", True, "Global") And Len(TextSecondName.Text) > 0 Then TextSecondName.Text = StringMgnt.TitleCase(TextSecondName.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- losing focus firstname value operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    Private Sub TextSurname_GotFocus(sender As Object, e As System.EventArgs) Handles TextSurname.GotFocus
        Try
            ' The surname follows the same "Firstname" preference as the second name, so one
            ' setting governs capitalisation of both fields.
            If PreferencesMgnt.GetPreferences("Firstname", True, "Global") And Len(TextSurname.Text) > 0 Then TextSurname.Text = StringMgnt.TitleCase(TextSurname.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- getting focus surname value operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    Private Sub TextSurname_LostFocus(sender As Object, e As System.EventArgs) Handles TextSurname.LostFocus
        Try
            If PreferencesMgnt.GetPreferences("Firstname", True, "Global") And Len(TextSurname.Text) > 0 Then TextSurname.Text = StringMgnt.TitleCase(TextSurname.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- losing focus surname value operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' Cycles the gender icon through the image list on each double-click and wraps back to the
    ''' first image.
    ''' </summary>
    Private Sub LabelGender_DoubleClick(sender As Object, e As System.EventArgs) Handles LabelGenderType.DoubleClick
        Try
            ' Example with 3 images: index 0 becomes 1, 1 becomes 2, and at index 2 the test 3 < 3
            ' fails, so it wraps to 0.
            If LabelGenderType.ImageIndex + 1 < ImageListGender.Images.Count Then
                LabelGenderType.ImageIndex += 1
            Else
                LabelGenderType.ImageIndex = 0
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- clicking gender contact operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    Private Sub ButtonNationalitySelect_Click(sender As Object, e As System.EventArgs) Handles ButtonNationalitySelect.Click
        Try
            ' The collection is keyed by the plain nationality text, and each item stores that
            ' text plus "]#[" plus a flag. Entries already in the combo get True, and defaults
            ' added later get False.
            Dim myReturn As New Collection, myResultBoxInt As Integer = 0
            Dim myItem As String
            If myReturn Is Nothing Then
                ErrorListMgnt.AddError("ContactDialog- allocating category list operation failed.", True, False, True, True, LogEventManagement.TypeOfLog._Exception)
                Return
            End If

            ' Keys are checked before Add because a Collection throws on a duplicate key. A
            ' nationality present in both the combo list and the defaults therefore keeps its True
            ' flag.
            For Each myItem In ComboNationality.Items
                If myReturn.Contains(myItem.ToString) = False Then myReturn.Add(myItem.ToString & "]#[" & True, myItem.ToString)
            Next
            ' A value typed into the combo but not in its list is added too, so it appears flagged
            ' True in the check-list. For items "A" and "B" with text "C", the keys are A, B and
            ' C, each with item "...]#[True".
            If myReturn.Contains(ComboNationality.Text) = False And Len(ComboNationality.Text) > 0 Then myReturn.Add(ComboNationality.Text & "]#[" & True, ComboNationality.Text)
            ' The default nationalities are merged in afterwards with the suffix "]#[False".
            ' Entries already keyed by the combo values stay as they were.
            ListMgnt.ListToCollection(AddressBookMgnt.GetDefaultNationalities, myReturn, False, True, "]#[" & False)

            ' A result of -1 leaves the combo untouched; any other value means the collection,
            ' possibly edited by the dialog, is copied back.
            myResultBoxInt = DialogMgnt.DialogCheckList(myReturn, Nothing, LabelNationality.Text, False, False, True, True, Nothing, ComboNationality.Text)
            If myResultBoxInt <> -1 Then
                ' The combo is rebuilt from the collection's items in order. Because Text is
                ' reassigned on every pass, the box ends up showing the last entry unless the next
                ' check replaces it.
                ComboNationality.Items.Clear()
                For i = 1 To myReturn.Count
                    ComboNationality.Items.Add(myReturn.Item(i).ToString)
                    ComboNationality.Text = myReturn.Item(i).ToString
                Next
                ' When a key equal to the returned number exists, the text becomes the item at
                ' that 1-based position, since Item with an Integer indexes by position.
                If myReturn.Contains(myResultBoxInt.ToString) Then ComboNationality.Text = myReturn.Item(myResultBoxInt).ToString
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- getting nationality choice operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the nationality picker, but its third source is the address book's own contact
    ''' categories, with the built-in defaults used only when none are available.
    ''' </summary>
    Private Sub ButtonCategorySelect_Click(sender As Object, e As System.EventArgs) Handles ButtonCategorySelect.Click
        Try
            Dim myReturn As New Collection, myResultBoxInt As Integer = 0
            Dim myItem As String, myStr As String
            If myReturn Is Nothing Then
                ErrorListMgnt.AddError("ContactDialog- allocating category list operation failed.", True, False, True, True, LogEventManagement.TypeOfLog._Exception)
                Return
            End If

            For Each myItem In ComboCategory.Items
                If myReturn.Contains(myItem.ToString) = False Then myReturn.Add(myItem.ToString & "]#[" & True, myItem.ToString)
            Next
            If myReturn.Contains(ComboCategory.Text) = False And Len(ComboCategory.Text) > 0 Then myReturn.Add(ComboCategory.Text & "]#[" & True, ComboCategory.Text)

            ' The address book returns its categories as one ";"-separated string. An empty string
            ' or a missing address book falls back to the default contact categories, so the list
            ' is never built from nothing.
            If myAddressBook IsNot Nothing Then
                Dim myData As String = myAddressBook.GetCategories("Contact")
                If Len(myData) > 0 Then
                    For Each myCategory As String In Split(myData, ";")
                        ' Address-book categories are added unticked ("]#[False") and only when
                        ' not already keyed, so current combo values keep their True flag.
                        If myReturn.Contains(myCategory) = False Then myReturn.Add(myCategory & "]#[" & False, myCategory)
                    Next
                Else
                    ListMgnt.ListToCollection(AddressBookMgnt.GetDefaultContactCategories, myReturn, False, True, "]#[" & False)
                End If
            Else
                ListMgnt.ListToCollection(AddressBookMgnt.GetDefaultContactCategories, myReturn, False, True, "]#[" & False)
            End If

            myStr = Nothing
            ' A help link is built only when the French language is active; otherwise Nothing is
            ' passed and the dialog gets no link.
            If LanguageMgnt.isFrenchLanguage Then myStr = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL) & "/ContactManager/category.html#edit"
            ' acceptNewCategories is passed through to DialogCheckList in the same argument
            ' position that the nationality picker sets to True.
            myResultBoxInt = DialogMgnt.DialogCheckList(myReturn, Nothing, LabelCategory.Text, False, False, True, acceptNewCategories, Nothing, ComboCategory.Text, myStr)
            If myResultBoxInt <> -1 Then
                ComboCategory.Items.Clear()
                For i = 1 To myReturn.Count
                    ComboCategory.Items.Add(myReturn.Item(i).ToString)
                    ComboCategory.Text = myReturn.Item(i).ToString
                Next
                If myReturn.Contains(myResultBoxInt.ToString) Then ComboCategory.Text = myReturn.Item(myResultBoxInt).ToString
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- getting category choice operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' Each optional date picker is usable only while its checkbox is ticked, so an unticked box
    ''' leaves the date greyed out.
    ''' </summary>
    Private Sub CheckBirthday_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBirthday.CheckedChanged
        Try
            DateBirthday.Enabled = (CheckBirthday.Checked)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing birthday date operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    Private Sub CheckMariage_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckMariage.CheckedChanged
        Try
            DateMariage.Enabled = (CheckMariage.Checked)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing mariage date operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    Private Sub CheckDeath_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckDeath.CheckedChanged
        Try
            DateDeath.Enabled = (CheckDeath.Checked)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing death date operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    Private Sub CheckCelebration_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckCelebration.CheckedChanged
        Try
            DateCelebration.Enabled = (CheckCelebration.Checked)
            ' The celebration label and text box follow the date picker's enabled state, so all
            ' three switch together.
            LabelCelebration.Enabled = DateCelebration.Enabled : TextCelebration.Enabled = DateCelebration.Enabled
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- setting celebration operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    Private Sub ButtonSelectPartner_Click(sender As Object, e As System.EventArgs) Handles ButtonSelectPartner.Click
        ' Declared outside Try so the Finally block can release it whatever path is taken.
        Dim myResultSet As DataSet = Nothing
        Try
            ' Without the contact database the partner button is disabled for the rest of the
            ' dialog. The Finally block still runs NotBusy even on this early return.
            If theCustomers Is Nothing Then
                logIt("Unable to access to Contact database.")
                ButtonSelectPartner.Enabled = False : Return
            End If
            BusyMgnt.Busy(StatusInfoLabel, LabelPartner.Text & "...")
            ' The returned array holds the chosen row's values indexed by column ordinal of the
            ' "Contacts" table in myResultSet. An empty first element means nothing was chosen.
            Dim myPartner As String() = theCustomers.SelectContactFromTable(myResultSet, , LabelPartner.Text)
            BusyMgnt.Busy()
            If Len(myPartner(0)) > 0 Then
                ' The partner text is cleared first so the name is rebuilt only from the columns
                ' that exist.
                Dim j As Integer = 0 : TextPartner.Text = Nothing
                If myResultSet.Tables("Contacts").Columns.Contains("id") Then
                    j = myResultSet.Tables("Contacts").Columns("id").Ordinal
                    ' The contact id goes in the Tag, keeping the link to the record separate from
                    ' the displayed name.
                    TextPartner.Tag = myPartner(j).ToString
                End If
                If myResultSet.Tables("Contacts").Columns.Contains("Lastname") Then
                    j = myResultSet.Tables("Contacts").Columns("Lastname").Ordinal
                    TextPartner.Text = myPartner(j).ToString
                End If
                If myResultSet.Tables("Contacts").Columns.Contains("Firstname") Then
                    j = myResultSet.Tables("Contacts").Columns("Firstname").Ordinal
                    ' The first name is appended after the last name and the result is trimmed.
                    ' "Smith" and "Ann" give "Smith Ann"; with no last name, " Ann" trims to
                    ' "Ann".
                    TextPartner.Text &= " " & myPartner(j).ToString
                    TextPartner.Text = Trim(TextPartner.Text)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting partner operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        Finally
            myResultSet = Nothing
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the company box from a row picked in the company database. The display text is built
    ''' from the group and company names, and the row id is stored in the Tag.
    ''' </summary>
    Private Sub ButtonSelectCompany_Click(sender As Object, e As System.EventArgs) Handles ButtonSelectCompany.Click
        Dim myResultSet As DataSet = Nothing
        Try
            ' With no company database, both the import and select company buttons are disabled so
            ' the user cannot retry.
            If theCompanies Is Nothing Then
                ButtonImportCompany.Enabled = False : ButtonSelectCompany.Enabled = False
                logIt("Unable to import data from empty Company database.") : Return
            End If

            BusyMgnt.Busy()
            ' The array is indexed by the column ordinals of the "Companies" table returned in
            ' myResultSet, as with contacts.
            Dim myPartner As String() = theCompanies.SelectCompanyFromTable(myResultSet, False)
            BusyMgnt.Busy()

            If Len(myPartner(0)) > 0 Then
                Dim j As Integer = 0 : TextCompany.Text = Nothing
                If myResultSet.Tables("Companies").Columns.Contains("id") Then
                    j = myResultSet.Tables("Companies").Columns("id").Ordinal
                    TextCompany.Tag = myPartner(j).ToString
                End If
                If myResultSet.Tables("Companies").Columns.Contains("GroupName") Then
                    j = myResultSet.Tables("Companies").Columns("GroupName").Ordinal
                    TextCompany.Text = myPartner(j).ToString
                End If
                If myResultSet.Tables("Companies").Columns.Contains("CompanyName") Then
                    j = myResultSet.Tables("Companies").Columns("CompanyName").Ordinal
                    ' A "/" is inserted only when both parts are non-empty. "Group" and "Acme"
                    ' give "Group/Acme"; an empty group gives just "Acme"; an empty company name
                    ' leaves just the group.
                    If Len(TextCompany.Text) > 0 And Len(myPartner(j).ToString) > 0 Then TextCompany.Text &= "/"
                    TextCompany.Text &= myPartner(j).ToString
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- selecting company operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        Finally
            myResultSet = Nothing
            BusyMgnt.NotBusy()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the first selected colleague in display mode, looking up its contact id from the
    ''' grid's "id" column.
    ''' </summary>
    Private Sub DisplayRowColleague()
        Try
            logIt("Ask to display colleague.")
            ' Both a selection and an "id" column are required, so a grid without ids does nothing
            ' instead of guessing a cell.
            If DataGridColleague.SelectedRows.Count > 0 And DataGridColleague.Columns.Contains("id") Then
                ' The cell text is converted with CLng, so a non-numeric or empty id raises an
                ' exception that the Catch below logs.
                Dim myColleagueid As Long = CLng(DataGridColleague.SelectedRows(0).Cells(DataGridColleague.Columns("id").Index).Value.ToString)
                theCustomers.Display(myColleagueid, VbGUImgnt.displayDialogType.Display, myAddressBook, True, Nothing, True, Nothing)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- displaying selected colleague operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' Gathers the five colleague tool buttons that depend on the grid selection and lets
    ''' GridViewMgnt set their enabled state from DataGridColleague. The Add button is not in the
    ''' set.
    ''' </summary>
    Private Sub EnableToolBarColleague()
        Try
            Dim myTools As New Collection
            If myTools IsNot Nothing Then
                myTools.Add(ToolColleagueRemove) : myTools.Add(ToolColleagueDisplay)
                myTools.Add(ToolColleagueClear) : myTools.Add(ToolColleagueExport)
                myTools.Add(ToolColleaguePhone)

                GridViewMgnt.EnableToolButtonFromGrid(DataGridColleague, myTools)
                ' The collection only groups the buttons for this call, so it is emptied straight
                ' after use.
                myTools.Clear()
            End If
            myTools = Nothing
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- enabling Colleague row operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick a contact and appends it as a new colleague row. Each result column is
    ''' copied into the grid column with the same name when both exist.
    ''' </summary>
    Private Sub ToolColleagueAdd_Click(sender As Object, e As System.EventArgs) Handles ToolColleagueAdd.Click
        Dim myResultSet As DataSet = Nothing
        Dim myRowObject() As String
        Try
            If theCustomers Is Nothing Then
                ' This branch disables the partner button rather than a colleague tool, then
                ' returns; Finally still clears the busy state.
                ButtonSelectPartner.Enabled = False
                logIt("Unable to access to Contact database.")
                Return
            End If
            BusyMgnt.Busy(StatusInfoLabel, ToolColleagueLabel.Text & "...")

            ' Existing rows are deselected through GridViewMgnt before the new row is added.
            GridViewMgnt.UnselectedRowsToFalse(DataGridColleague)
            myRowObject = theCustomers.SelectContactFromTable(myResultSet, , ToolColleagueLabel.Text)
            BusyMgnt.Busy()
            If Len(myRowObject(0)) > 0 Then
                ' myRow has one slot per grid column, so each value lands at the grid column's own
                ' index whatever the order of the database columns.
                Dim j As Integer = 0, indexOfColumn As Integer = 0, myRow(DataGridColleague.Columns.Count - 1) As String

                If myResultSet.Tables("Contacts").Columns.Contains("id") Then
                    j = myResultSet.Tables("Contacts").Columns("id").Ordinal
                    If DataGridColleague.Columns.Contains("id") Then
                        indexOfColumn = DataGridColleague.Columns("id").Index
                        myRow(indexOfColumn) = myRowObject(j).ToString
                    End If
                End If
                If myResultSet.Tables("Contacts").Columns.Contains("changed") Then
                    j = myResultSet.Tables("Contacts").Columns("changed").Ordinal
                    If DataGridColleague.Columns.Contains("changed") Then
                        indexOfColumn = DataGridColleague.Columns("changed").Index
                        ' The change date is shown as a short date only when it parses as a date;
                        ' otherwise that cell stays empty.
                        If IsDate(myRowObject(j).ToString) Then myRow(indexOfColumn) = CDate(myRowObject(j).ToString).ToShortDateString
                    End If
                End If

                If myResultSet.Tables("Contacts").Columns.Contains("Lastname") Then
                    j = myResultSet.Tables("Contacts").Columns("Lastname").Ordinal
                    If DataGridColleague.Columns.Contains("Lastname") Then
                        indexOfColumn = DataGridColleague.Columns("Lastname").Index
                        myRow(indexOfColumn) = myRowObject(j).ToString
                    End If
                End If
                If myResultSet.Tables("Contacts").Columns.Contains("Firstname") Then
                    j = myResultSet.Tables("Contacts").Columns("Firstname").Ordinal
                    ' The first name is written into the "Lastname" grid column after the last
                    ' name, giving one combined "Last First" cell as in the partner box.
                    If DataGridColleague.Columns.Contains("Lastname") Then
                        indexOfColumn = DataGridColleague.Columns("Lastname").Index
                        myRow(indexOfColumn) &= " " & myRowObject(j).ToString
                        myRow(indexOfColumn) = Trim(myRow(indexOfColumn))
                    End If
                End If

                If myResultSet.Tables("Contacts").Columns.Contains("Phone") Then
                    j = myResultSet.Tables("Contacts").Columns("Phone").Ordinal
                    If DataGridColleague.Columns.Contains("Phone") Then
                        indexOfColumn = DataGridColleague.Columns("Phone").Index
                        myRow(indexOfColumn) = myRowObject(j).ToString
                    End If
                End If
                If myResultSet.Tables("Contacts").Columns.Contains("JobTitle") Then
                    j = myResultSet.Tables("Contacts").Columns("JobTitle").Ordinal
                    If DataGridColleague.Columns.Contains("JobTitle") Then
                        indexOfColumn = DataGridColleague.Columns("JobTitle").Index
                        myRow(indexOfColumn) = myRowObject(j).ToString
                    End If
                End If


                If myResultSet.Tables("Contacts").Columns.Contains("Email") Then
                    j = myResultSet.Tables("Contacts").Columns("Email").Ordinal
                    If DataGridColleague.Columns.Contains("Email") Then
                        indexOfColumn = DataGridColleague.Columns("Email").Index
                        myRow(indexOfColumn) = myRowObject(j).ToString
                    End If
                End If

                ' A negative result from AddRow is taken as failure and only logged; the dialog
                ' shows nothing more.
                If GridViewMgnt.AddRow(DataGridColleague, myRow) < 0 Then logIt("Unable to add new colleague line.")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- adding selected colleague operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        Finally
            myResultSet = Nothing
            BusyMgnt.NotBusy(StatusInfoLabel)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected colleagues from the grid after a confirmation listing their content.
    ''' With no selection, the remove and phone buttons are disabled instead.
    ''' </summary>
    Private Sub ToolColleagueRemove_Click(sender As Object, e As System.EventArgs) Handles ToolColleagueRemove.Click
        Try
            logIt("Ask to delete selected Colleague.")
            If DataGridColleague.SelectedRows.Count > 0 Then
                Dim myContent As String = GridViewMgnt.GetSelectedRowsContent(DataGridColleague)
                ' The prompt joins class label 33 of "Contact" with the selected rows' text, using
                ' the product name as the title.
                If DialogMgnt.DialogTrueFalse(LanguageMgnt.GetClassLabel("Contact", 33) & vbCrLf & myContent, Application.ProductName) Then
                    For Each MyRow As DataGridViewRow In DataGridColleague.SelectedRows : DataGridColleague.Rows.Remove(MyRow) : Next
                Else : logIt("Colleague deletion is cancelled.")
                End If
            Else : ToolColleagueRemove.Enabled = False : ToolColleaguePhone.Enabled = False
            End If
        Catch ex As Exception : ErrorListMgnt.AddError("ContactDialog- removing selected colleague(s) operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' In a single-line If the Return belongs to the Then, so the button is disabled only when no
    ''' row is selected.
    ''' </summary>
    Private Sub ToolColleagueDisplay_Click(sender As Object, e As System.EventArgs) Handles ToolColleagueDisplay.Click
        Try
            If DataGridColleague.SelectedRows.Count > 0 Then DisplayRowColleague() : Return
            ToolColleagueDisplay.Enabled = False
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- displaying selected colleague operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
    ''' <summary>
    ''' Dials the number in the third cell (index 2) of the first selected colleague row. The button
    ''' stays enabled afterwards only when that cell holds a number.
    ''' </summary>
    Private Sub ToolColleaguePhone_Click(sender As Object, e As System.EventArgs) Handles ToolColleaguePhone.Click
        Try
            ' The button is turned off first and switched back on only when a number is found, so
            ' an empty phone cell leaves it disabled.
            ToolColleaguePhone.Enabled = False
            If DataGridColleague.SelectedRows.Count <= 0 Then
                ' When only cells are selected, the row of the first selected cell is selected so
                ' SelectedRows(0) can be read below; with nothing selected the handler returns
                ' with the button off.
                If DataGridColleague.SelectedCells.Count > 0 Then
                    DataGridColleague.SelectedCells(0).OwningRow.Selected = True
                Else
                    Return
                End If
            End If
            ' Both the enable and the call sit inside the inner Then, so a Nothing or empty cell
            ' neither re-enables the button nor dials.
            If DataGridColleague.SelectedRows(0).Cells(2).Value IsNot Nothing Then If Len(DataGridColleague.SelectedRows(0).Cells(2).Value.ToString) > 0 Then ToolColleaguePhone.Enabled = True : AppMgnt.CallThisNumber(DataGridColleague.SelectedRows(0).Cells(2).Value.ToString, Nothing, True, Nothing)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- phoning to selected colleague operation failed.|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog._Exception)
        End Try
    End Sub
End Class
