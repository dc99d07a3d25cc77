' Holds the contact card's form logic: it registers the French and English title and message
' texts, applies the name capitalisation preferences, restores and saves the window layout,
' prepares the detail grids and invoice list on load, and manages the custom fields grid. Load
' reads the window size, splitter distance and default custom labels from preferences, and closing
' writes size and splitter distance back under the same keys, so both sides must stay paired. The
' lastname field decides whether OK can be used. The custom grid's toolbar state is recomputed
' through EnableToolBarCustom after edits and clears. Each non-empty method catches its errors and
' sends them to ErrorListMgnt instead of letting them propagate.
Imports LibraryGlobal
Imports LibraryGlobal.DateTimeMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryOfficeConverter
Imports LibraryTool.FileSystemMgnt
Imports Thought.vCards

Partial Public Class ContactDialog
    Inherits Form

#Region "Form subroutines"

#Region "Form Events"

    ''' <summary>
    ''' Set GUI labels with the current language.
    ''' </summary>
    ''' <param name="theFormName">Form name of GUI</param>
    ''' <param name="updateMsg">true to set Language Db memory to update mode, false : use default parameters</param>
    ''' <remarks></remarks>
    Private Sub SetLabelsGUI(theFormName As String, Optional updateMsg As Boolean = False)
        ' Holds the language name for the current block of registrations and is reassigned before
        ' each block, so every call in a block goes to the same language.
        Dim msgLang As String = Nothing

        Try
            logIt("Begin of setting default labels of Customer GUI: " & theFormName, False)

            ' Without a language object nothing can be registered, so the error is logged and no
            ' title or message is stored for this form.
            If currentLanguage Is Nothing Then
                ErrorListMgnt.AddError("ContactDialog- unable to set default labels of Contact GUI.|" & theFormName, False, False, True, True, TypeOfLog.Error)
                Exit Sub
            End If

            ' French is registered first and English second. Each message keeps the same numeric
            ' id in both languages, so a lookup by id returns the matching translation. Ids 1 to 4
            ' are dialog prompts and 10 to 35 are the title choices. Ids 5 to 9 are not used here.
            ' Every call passes updateMsg through unchanged.
            msgLang = "France"
            currentLanguage.SetFormTitle(theFormName, "Fiche Contact", msgLang, True, updateMsg)

            ' Message 1 is the prompt for clearing the address fields, 2 the prompt for picking a
            ' postal code when a city matches several, 3 the prompt for deleting an address, and 4
            ' the question after a successful Outlook export.
            currentLanguage.SetFormMessage(theFormName, 1, "Confirmez-vous l'initialisation des champs de saisie Adresse ?", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 2, "Plusieurs choix sont disponibles avec la Ville, sélectionnez le Code Postal à utiliser :", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 3, "Confirmez-vous la suppression de l'Adresse ?", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 4, "Export réussi.[BR]Souhaitez-vous afficher le résultat depuis Microsoft Outlook ?", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 10, "Dr.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 11, "M.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 12, "M. & Mme", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 13, "Maitre", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 14, "Me", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 15, "Mgr", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 16, "Mlle", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 17, "MM.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 18, "Mme", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 19, "P.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 20, "Pr.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 21, "Président", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 22, "Sr", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 23, "Vve", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 24, "Ir.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 25, "Ing.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 26, "S.A.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 27, "S.A.I.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 28, "S.A.R.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 29, "S.A.S.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 30, "S.E.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 31, "Frère", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 32, "Soeur", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 33, "Ministre", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 34, "Député", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 35, "Maire", msgLang, True, updateMsg)

            ' The English block must register the same ids as the French block. Otherwise a lookup
            ' in one language finds no text for an id that exists in the other.
            msgLang = "English"
            currentLanguage.SetFormTitle(theFormName, "Contact Card", msgLang, True, updateMsg)

            currentLanguage.SetFormMessage(theFormName, 1, "Do you confirm Address fields clearing?", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 2, "Several choices are found with the City name, please select one of them:", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 3, "Do you confirm Address deletion?", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 4, "Successful export.[BR]Do you want to display the result from Microsoft Outlook?", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 10, "Dr.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 11, "Mr", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 12, "Mr & Mrs", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 13, "Master", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 14, "Madam", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 15, "Ms", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 16, "Miss", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 17, "Leader", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 18, "Mrs", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 19, "Mx", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 20, "Prof.", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 21, "President", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 22, "Lord", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 23, "Sir", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 24, "Lady", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 25, "Mayor", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 26, "Prince", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 27, "Princess", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 28, "Dame", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 29, "Maid", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 30, "Don", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 31, "Brother", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 32, "Sister", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 33, "Minister", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 34, "Deputy", msgLang, True, updateMsg)
            currentLanguage.SetFormMessage(theFormName, 35, "Mayor", msgLang, True, updateMsg)
        Catch ex As Exception
            ' A failure partway through leaves only the messages registered before it. The Finally
            ' block still writes the end-of-labels log line.
            ErrorListMgnt.AddError("ContactDialog- init form labels.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally
            logIt("End of setting default labels of Customer GUI", False)
        End Try

    End Sub

    ''' <summary>
    ''' Applies both name formatting preferences in one pass, with the same rules the focus handlers
    ''' apply field by field.
    ''' </summary>
    Private Sub CheckUpperValue()
        Try
            ' Both options are read from the "Global" preference group with True in the second
            ' argument. Load uses that same slot for the current splitter value, so a missing
            ' preference here means the formatting is on.
            Dim isNameUpper As Boolean = GetPreferences("Lastname", True, "Global")
            Dim isFirstnameTitle As Boolean = GetPreferences("Firstname", True, "Global")

            ' The lastname is upper-cased only when it is non-empty, so "martin" becomes "MARTIN"
            ' and an empty field is left untouched.
            If isNameUpper And Len(TextLastname.Text) > 0 Then
                TextLastname.Text = TextLastname.Text.ToUpperInvariant
            End If

            ' Unlike the lastname, the three first-name style fields are title-cased even when
            ' they are empty. The check looks only at the Firstname preference.
            If isFirstnameTitle Then
                TextFirstname.Text = StringMgnt.TitleCase(TextFirstname.Text)
                TextSecondName.Text = StringMgnt.TitleCase(TextSecondName.Text)
                TextSurname.Text = StringMgnt.TitleCase(TextSurname.Text)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- checking upper contact option operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ComboTitle_Click(sender As Object, e As EventArgs) Handles ComboTitle.Click

    End Sub

    Private Sub TextFirstname_Click(sender As Object, e As EventArgs) Handles TextFirstname.Click

    End Sub

    ''' <summary>
    ''' On entry to the field, a non-empty first name is title-cased when the Firstname preference
    ''' is on. The same rule runs again on leaving the field.
    ''' </summary>
    Private Sub TextFirstname_GotFocus(sender As Object, e As EventArgs) Handles TextFirstname.GotFocus
        Try
            If GetPreferences("Firstname", True, "Global") And Len(TextFirstname.Text) > 0 Then
                TextFirstname.Text = StringMgnt.TitleCase(TextFirstname.Text)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- getting focus firstname value operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' This runs the same rule as on entry, so text typed while the field had focus is title-cased
    ''' when the user leaves it.
    ''' </summary>
    Private Sub TextFirstname_LostFocus(sender As Object, e As EventArgs) Handles TextFirstname.LostFocus
        Try
            If GetPreferences("Firstname", True, "Global") And Len(TextFirstname.Text) > 0 Then
                TextFirstname.Text = StringMgnt.TitleCase(TextFirstname.Text)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- losing focus firstname value operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' OK and the Outlook export share one rule: both are enabled only when the lastname has at
    ''' least one character. An empty lastname disables both.
    ''' </summary>
    Private Sub TextLastname_Click(sender As Object, e As EventArgs) Handles TextLastname.Click
        Try
            OK_Button.Enabled = If(Len(TextLastname.Text) > 0, True, False)
            OutlookLinkedExport.Enabled = OK_Button.Enabled
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- checking lastname value operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' On entry to the field, a non-empty lastname is upper-cased under the Lastname preference.
    ''' The leave handler repeats this so typed text is upper-cased as well.
    ''' </summary>
    Private Sub TextLastname_GotFocus(sender As Object, e As EventArgs) Handles TextLastname.GotFocus
        Try
            If GetPreferences("Lastname", True, "Global") And Len(TextLastname.Text) > 0 Then
                TextLastname.Text = TextLastname.Text.ToUpper
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- getting focus lastname value operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' On leaving the field, the typed lastname is upper-cased under the Lastname preference,
    ''' matching CheckUpperValue.
    ''' </summary>
    Private Sub TextLastname_LostFocus(sender As Object, e As EventArgs) Handles TextLastname.LostFocus
        Try
            If GetPreferences("Lastname", True, "Global") And Len(TextLastname.Text) > 0 Then
                TextLastname.Text = TextLastname.Text.ToUpper
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- losing focus lastname value operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Typing keeps OK in step with the lastname, so clearing the last character disables it at
    ''' once. This handler sets only OK. The Outlook export button changes only through the click
    ''' handler.
    ''' </summary>
    Private Sub TextLastname_TextChanged(sender As Object, e As EventArgs) Handles TextLastname.TextChanged
        Try
            OK_Button.Enabled = False
            If Len(TextLastname.Text) > 0 Then
                OK_Button.Enabled = True
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing lastname value operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ComboSuffixe_Click(sender As Object, e As EventArgs) Handles ComboSuffixe.Click

    End Sub

    ''' <summary>
    ''' Runs each time the dialog becomes the active window, not only on first display.
    ''' </summary>
    Private Sub ContactDialog_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' The default-value tool for custom fields needs at least one grid row to offer, so it
            ' is disabled when the grid has no rows.
            ToolCustomDefaultValue.Enabled = If(DataGridCustom.Rows.Count <= 0, False, True)

            ' Reset to default cursor position.
            TextFirstname.DeselectAll()
            TextLastname.DeselectAll()
            TextStreet.DeselectAll()
            TextZipCode.DeselectAll()
            TextCity.DeselectAll()
            TextNotes.DeselectAll()
            TextTags.DeselectAll()

            TextSecondName.DeselectAll()
            TextSurname.DeselectAll()
            TextCelebration.DeselectAll()
            TextPartner.DeselectAll()
            TextCompany.DeselectAll()
            TextJob.DeselectAll()

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- activating Contact dialog operation failed|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        Finally
            ' The Finally block runs even when the body fails. It syncs the error button with the
            ' error list's state and clears the busy indicator, which Load may have set while
            ' loading invoices.
            If ErrorListMgnt.theErrorList IsNot Nothing Then StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            BusyMgnt.NotBusy(False, False)
        End Try

    End Sub

    ''' <summary>
    ''' Checking when closing forms
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CustomerDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window size and the address splitter position. The splitter goes under the
        ' container's name in the "Global" group, the same key Load reads back.
        Try
            ' Enregistrer les préférences de dimensions de la fenêtre
            SaveFormSizePrefs(Me)
            SetPreferences(AddressContainer.Name, AddressContainer.SplitterDistance, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- closing Form operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    Private Sub CustomerDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The language-key check returns False when the labels cannot be reloaded. That case is
        ' only logged, and the form stays usable.
        Try
            ' If user is pressing Windows Language key then...
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e, False, False) Then logIt("Unable to reload Windows' Labels: " & Me.Name, False)

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- checking language display operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the layout first, then styles the grids, sizes the panels, seeds the custom grid
    ''' and prepares the invoice section. A failure at any step skips the steps after it.
    ''' </summary>
    Private Sub ContactDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Load Form size
            LoadFormSizePrefs(Me)
            ' The current splitter distance is passed as the fallback, so a first run keeps the
            ' designer value.
            AddressContainer.SplitterDistance = GetPreferences(AddressContainer.Name, AddressContainer.SplitterDistance, "Global")

            ' Setting Grid style
            SetGridViewStyle(DataGridEmail)
            SetGridViewStyle(DataGridPhone)
            SetGridViewStyle(DataGridColleague)
            SetGridViewStyle(DataGridCustom)
            SetGridViewStyle(DataGridHistory)
            SetGridViewStyle(DataGridLink)
            SetGridViewStyle(DataGridInvoice)

            ' Panel widths follow the right-hand panel. For example, with Panel2 600 wide and
            ' PanelEmail.Left at 8, the identity panel becomes 590 and the email panel 600 - (16 +
            ' 5) = 579, and the phone panel copies the email width.
            PanelIdentity.Width = AddressContainer.Panel2.Width - 10
            PanelEmail.Width = AddressContainer.Panel2.Width - (PanelEmail.Left * 2 + 5)
            PanelPhone.Width = PanelEmail.Width

            ' Selecting a partner needs the customer collection, so the button is hidden when
            ' theCustomers is not loaded.
            ButtonSelectPartner.Visible = If(theCustomers Is Nothing, False, True)

            CheckEmail.Visible = True
            ButtonInvoice.Visible = True

            ' The default labels are seeded only when the grid holds just its new-entry row. A
            ' card that already has custom rows is not overwritten.
            If DataGridCustom.RowCount <= 1 Then
                If DataGridCustom.Rows(0).IsNewRow Then
                    Dim ccustomAdded As Integer
                    ' Each label saved under "CustomsTableLine" in the "Contact" group becomes a
                    ' row with that label in the first cell and an empty value.
                    For Each cCustom As String In GetPreferencesColl("CustomsTableLine", "Contact")
                        ccustomAdded = DataGridCustom.Rows.Add()
                        DataGridCustom.Rows.Item(ccustomAdded).Cells(0).Value = cCustom
                        DataGridCustom.Rows.Item(ccustomAdded).Cells(1).Value = Nothing
                    Next
                End If
            End If

            ' The invoice grid always gets its default layout. It is filled with data only when
            ' the invoice collection exists.
            SetDefaultInvoiceTable(DataGridInvoice, False)
            If Not theInvoices Is Nothing Then
                ' Repaints the form before the busy indicator appears, so the dialog is drawn
                ' while the invoice data loads.
                Refresh()

                BusyMgnt.Busy(ButtonInvoice.Text & "...", False, False)

                ' When UpdateColumnsTable returns True, an "id" column is added to the invoice
                ' grid.
                If theInvoices.UpdateColumnsTable(DataGridInvoice, False) Then
                    AddColumn(DataGridInvoice, "id", Nothing, True, False, DataGridViewContentAlignment.MiddleLeft, False)
                End If

                ' The three type entries reuse labels of InvoiceDialog controls, so they follow
                ' that dialog's language texts.
                ToolInvoiceTypeList.Items.Add(LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelShipper", Nothing, False))
                ToolInvoiceTypeList.Items.Add(LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelRecipient", Nothing, False))
                ToolInvoiceTypeList.Items.Add(LanguageMgnt.GetControlLabel("InvoiceDialog", "LabelDelivry", Nothing, False))
                ' Items.Add returns the index of the added blank entry, so the list starts on that
                ' blank choice. The selection handler is then run once directly for it.
                ToolInvoiceTypeList.SelectedIndex = ToolInvoiceTypeList.Items.Add("")
                ToolInvoiceTypeList_SelectedIndexChanged(sender, e)
                ' The type list is enabled only for a positive currentId. With an id of zero or
                ' less it stays disabled while the add button is enabled.
                ToolInvoiceTypeList.Enabled = If(currentId > 0, True, False)
                ToolInvoiceAdd.Enabled = True
            End If

            ' Postal code lookup needs the zip data, so its button is disabled when theZipData is
            ' not loaded.
            ButtonDisplayZipcod.Enabled = If(theZipData Is Nothing, False, True)
            ComboSuffixe.SelectedIndex = 0

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- loading Form operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Collects the buttons whose state depends on the custom grid's content and lets
    ''' EnableToolButtonFromGrid set them from that grid. The collection is emptied and released
    ''' afterwards.
    ''' </summary>
    Private Sub EnableToolBarCustom()

        Try
            Dim listbuttons As Collection

            ' conditionnal item are set to disabled
            listbuttons = New Collection
            If Not listbuttons Is Nothing Then
                listbuttons.Add(ToolCustomClear)
                listbuttons.Add(ToolCustomExport)

                EnableToolButtonFromGrid(DataGridCustom, listbuttons)
                listbuttons.Clear()
            End If

            listbuttons = Nothing

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- enabling Custom buttons operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation with the custom section's label appended to the standard question. All
    ''' rows are removed only on a yes answer.
    ''' </summary>
    Private Sub ToolCustomClear_Click(sender As Object, e As EventArgs) Handles ToolCustomClear.Click
        Try
            ' Si contenu, alors proposer l'effacement à l'utilisateur
            If DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgsure, Nothing, False) & "[BR][BR][TAB]" & ToolCustomLabel.Text, Nothing) Then
                DataGridCustom.Rows.Clear()

                ' Setting Toolbar according to DataGrid rows quantity
                EnableToolBarCustom()
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- Custom clear list operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolCustomExport_Click(sender As Object, e As EventArgs) Handles ToolCustomExport.Click
        Try
            ' The file name is the first column's header followed by "Export". The user is asked
            ' whether to split cells before the export starts, and the answer is passed in.
            ExportGridToCSV(DataGridCustom, DataGridCustom.Columns(0).HeaderText & "Export", DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), False)

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- Custom export operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ToolCustomImport_Click(sender As Object, e As EventArgs) Handles ToolCustomImport.Click
        Try
            ' This mirrors the export: it uses the header plus "Import" as the name, the same
            ' split-cells question and a ";" separator.
            ImportGridFromCSV(DataGridCustom, DataGridCustom.Columns(0).HeaderText & "Import", DialogTrueFalse(currentLanguage.GetMessage(MsgId.msgdosplitcell, Nothing, False), Nothing), ";", False, True, True, False)

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- Custom import operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Offers the custom labels of the grid as columns of the Contacts list: the checked ones are
    ''' kept in customValueList, which the card's OK gives to the list.
    ''' </summary>
    Private Sub ToolCustomDefaultValue_Click(sender As Object, e As EventArgs) Handles ToolCustomDefaultValue.Click
        Try
            If customValueList Is Nothing Then customValueList = New Dictionary(Of String, Boolean)
            For Each row As DataGridViewRow In DataGridCustom.Rows
                ' Only labels not yet in the dictionary are added, as unchecked, so choices made
                ' in an earlier call are kept. Rows with an empty first cell are skipped, and a
                ' label repeated in the grid is added once.
                If row.Cells(0).Value IsNot Nothing AndAlso Not customValueList.ContainsKey(row.Cells(0).Value.ToString) Then customValueList.Add(row.Cells(0).Value.ToString, False)
            Next
            DialogMgnt.DialogCheckList(customValueList, Nothing, Nothing, False, False, True, Nothing, Nothing)
        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- setting default contact customs operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current custom labels as the defaults that Load seeds into an empty grid, under
    ''' "CustomsTableLine" in the "Contact" group. Only the labels are saved, not the values.
    ''' </summary>
    Private Sub ToolCustomDefaultLabel_Click(sender As Object, e As EventArgs) Handles ToolCustomDefaultLabel.Click
        Dim nameCol As Collection

        Try
            nameCol = New Collection
            For Each row As DataGridViewRow In DataGridCustom.Rows
                ' The new-entry row and rows with an empty label are skipped, so the saved list
                ' holds only labels the user entered.
                If Not row.IsNewRow Then
                    If row.Cells(0).Value IsNot Nothing Then nameCol.Add(row.Cells(0).Value.ToString)
                End If
            Next

            If nameCol IsNot Nothing Then
                SetPreferences("CustomsTableLine", nameCol, "Contact")
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- setting default contact customs fields operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    Private Sub DataGridCustom_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellContentClick

    End Sub

    ''' <summary>
    ''' Each cell edit re-evaluates the clear and export buttons, so they become available as soon
    ''' as the grid has content.
    ''' </summary>
    Private Sub DataGridCustom_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCustom.CellValueChanged
        Try
            EnableToolBarCustom()

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- changing Custon operation failed|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Grid data errors go to the shared DataErrorDGV handler instead of the default grid error
    ''' dialog. Any failure there is logged with the second flag False, as with the other
    ''' non-interactive failures in this file.
    ''' </summary>
    Private Sub DataGridCustom_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridCustom.DataError
        Try
            DataErrorDGV(CType(sender, DataGridView), e)

        Catch ex As Exception
            ErrorListMgnt.AddError("ContactDialog- custom table operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

#End Region

#End Region

End Class
