' Runs the product and service card dialog: it builds the form, loads labels and saved layout,
' validates the name, price and tax fields, and lets the user pick a category and manage a custom
' value grid. The constructor needs an optional address book; without one, status and category
' lists fall back to built-in defaults. Busy is set by the OK and Cancel handlers and cleared
' again by the Activated and KeyUp handlers. Window size and splitter position are saved on
' closing and read back on load under the container's name, so the layout is kept between
' openings.
Imports System.Windows.Forms
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.ListMgnt
Imports LibraryGlobal.HistoryView
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.LicenceKeyManagement

Partial Public Class ProductDialog
    Inherits System.Windows.Forms.Form

#Region "Fields"
    ' internal identifier
    Private InfoLabel As String = "ProductDlg"
    ''' <summary>
    ''' Passed to DialogCheckList in ButtonCategorySelect_Click as its permission to accept
    ''' categories typed by the user.
    ''' </summary>
    Public Property acceptNewCategories As Boolean = True

    ''' <summary>
    ''' Set once in the constructor; logIt writes nothing while it is False.
    ''' </summary>
    Private Property logActivity As Boolean = False

    Public Property linksPro As New Dictionary(Of String, ClassExternalLink)()

    Public Property customValueList As Dictionary(Of String, Boolean) = Nothing

    ''' <summary>
    ''' Assigned from the constructor argument and may stay Nothing; the status list and the
    ''' category picker then use default values instead.
    ''' </summary>
    Public Property myAddressBook As AddressBookManager = Nothing
#End Region

#Region "Dialog windows constructor"
    ' Class constructor to create this dialog.
    Public Sub New(Optional ByRef theMainDB As AddressBookManager = Nothing, Optional activateLog As Boolean = False, Optional forceLabels As Boolean = False, Optional backgroundColor As String = Nothing)

        ' Every failure while building the dialog goes to AddError, so the constructor never
        ' throws and the form may be left only partly set up.
        Try
            ' Designer function to initialize Dialog Windows component of Form
            InitializeComponent()

            ' Set before the first logIt call so that the creation message itself is written when
            ' logging is requested.
            logActivity = activateLog
            logIt("New Dialog object with activity to: " & activateLog)
            If forceLabels Then
                logIt("Force loading Labels from Form: " & Name)
                ' When labels are forced, the form's objects are registered before SetLabelsGUI
                ' runs with updateMsg equal to forceLabels, and ReadLabelWindow then applies the
                ' labels.
                If Not GetObjectForm(Me, components) Then
                    logIt("Unable to force current Form's labels loading: " & Name)
                End If
            End If
            ' set values of labels and messages
            SetLabelsGUI(Me.Name, forceLabels)

            If Not ReadLabelWindow(Me, components) Then
                logIt("Unable to read Window's labels and messages: " & Name)
            End If

            ' The color arrives as the decimal text of a signed ARGB integer; for example "-1" is
            ' 0xFFFFFFFF, opaque white. Nothing, or any empty string, keeps the designer colors.
            If Len(backgroundColor) > 0 Then
                Dim mycolor As Color = Color.FromArgb(CInt(backgroundColor))
                IdentityContainer.Panel1.BackColor = mycolor
                IdentityContainer.Panel2.BackColor = mycolor
                TabLink.BackColor = mycolor
                TabHistory.BackColor = mycolor
            End If

            ' add default value for Status
            ColActionStatus.Items.Clear()
            ' Status choices come from the address book's history status list when one is given;
            ' otherwise GetDefaultHistoryStatus fills the column. The list is cleared first so the
            ' designer items are never mixed in.
            myAddressBook = theMainDB
            If myAddressBook IsNot Nothing Then
                For Each denomination As String In myAddressBook.GetStatusHistoryList(True).Values
                    ColActionStatus.Items.Add(denomination)
                Next denomination
            Else
                ' if database not available then get default values
                For Each denomination As String In GetDefaultHistoryStatus()
                    ColActionStatus.Items.Add(denomination)
                Next denomination
            End If

            ' Both the creation and change labels start at the same moment: Text holds the
            ' formatted string and Tag the DateTime value, so later code can read the date without
            ' parsing.
            LabelDateCreate.Text = Format(Now, GetMessage(29))
            LabelDateCreate.Tag = Now
            LabelDateChange.Text = LabelDateCreate.Text
            LabelDateChange.Tag = LabelDateCreate.Tag

        Catch excep As Exception
            AddError(InfoLabel + "- unable to create new Company dialog.|" + excep.Message, False, False, True, True)
        End Try

    End Sub
#End Region

#Region "Log Tool"
    ''' <summary>
    ''' Every log line is tagged with InfoLabel; a failure while writing is reported through
    ''' AddError rather than thrown.
    ''' </summary>
    Private Sub logIt(theInformation As String)
        Try
            If logActivity Then
                WriteTheLog(theInformation, InfoLabel)
            End If
        Catch excep As Exception
            AddError(InfoLabel + "- unable to log information: " + theInformation + "|" + excep.Message, False, False, True, True)
        End Try
    End Sub
#End Region

#Region "Language Tool"
    ' set labels of the form when language defined : based CSV file reading
    Private Sub SetLabelsGUI(theFormName As String, Optional updateMsg As Boolean = False)
        ' Kept outside the Try so the Catch can report which language was being registered when
        ' the error happened.
        Dim language As String = Nothing

        Try
            logIt("Begin of setting default labels of Company GUI")
            ' manage current language definition
            If currentLanguage Is Nothing Then
                ' With no language manager loaded the titles cannot be set; the error is recorded
                ' and the Finally block still logs the end.
                AddError(InfoLabel + "- unable to set default labels of Company GUI.|" + theFormName, False, False, True, True)
                Return
            End If

            language = "France"
            ' The French and English titles are registered in turn for the same form name, each
            ' with the updateMsg flag given by the caller.
            currentLanguage.SetFormTitle(theFormName, "Fiche Produit et Service", language, True, updateMsg)

            language = "English"
            currentLanguage.SetFormTitle(theFormName, "Product and Service Card", language, True, updateMsg)

        Catch excep As Exception
            AddError(InfoLabel + "- initializing form labels operation failed: " + language + "|" + excep.Message, False, False, True, True)
        Finally

            logIt("End of setting default labels of Customer GUI")
        End Try

    End Sub
#End Region

#Region "Buttons and actions management"
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Try
            ' format currency if applicable
            If Not IsNumeric(TextPrice.Text) Then TextPrice.Text = "0"
            TextPrice.Text = FormatCurrency(CDec(TextPrice.Text))

            ' format VAT %
            If Not IsNumeric(TextTax.Text) Then TextTax.Text = "0"
            TextTax.Text = FormatNumber(CDec(TextTax.Text), 2)

            ' Both the product name and the price must be non-empty; because the price has just
            ' been formatted, an empty product name is the case that reaches this branch, and it
            ' disables OK and keeps the dialog open.
            If (Len(TextProduct.Text) <= 0) Or (Len(TextPrice.Text) <= 0) Then
                OK_Button.Enabled = False
                Return
            End If
            ' wait window
            Busy()

            logIt("Validate window content and close it.")

            ' close window now
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Catch excep As Exception
            AddError(InfoLabel + "- validating dialog operation failed|" + excep.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Try
            ' wait window
            Busy()

            logIt("Cancel window content and close it.")
            ' close window now
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch excep As Exception
            AddError(InfoLabel + "- cancelling dialog operation failed|" + excep.Message, True, False, True, True)
        End Try
    End Sub

    ' OK and Cancel each in its own place on the bar under Mono too.
    Private Sub ToolBarCommand_Layout(sender As Object, e As LayoutEventArgs) Handles ToolBarCommand.Layout
        StackRightItems(ToolBarCommand)
    End Sub

    Private Sub ProductDialog_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            If Not theErrorList Is Nothing Then
                ' The error button is enabled according to the error list's state each time the
                ' dialog becomes active.
                StatusInfoErrorButton.Enabled = theErrorList.stateErrorList()
            End If
        Catch excep As Exception
            AddError(InfoLabel + "- activating company dialog operation failed|" + excep.Message, True, False, True, True)
        Finally
            ' finish activating
            NotBusy()
        End Try
    End Sub

    Private Sub ProductDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Saves the window size and the splitter distance under IdentityContainer's name; the
            ' Load handler reads the same key back.
            SaveFormSizePrefs(Me)
            SetPreferences(IdentityContainer.Name, IdentityContainer.SplitterDistance)
        Catch excep As Exception
            AddError(InfoLabel + "- closing Form operation failed.|" + excep.Message, True, False, True, True)
        End Try

    End Sub

    Private Sub ProductDialog_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            ' Key releases are passed to the language helper, which may reload the window's
            ' labels; NotBusy then clears any wait state left behind.
            If Not CheckDisplayLanguageKeyPress(Me, components, e) Then
                logIt("Unable to reload Windows' Labels: " & Name)
            End If
        Catch excep As Exception
            AddError(InfoLabel + "- checking language access operation failed|" + excep.Message, True, False, True, True)
        Finally
            NotBusy()
        End Try
    End Sub


    Private Sub ProductDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            LoadFormSizePrefs(Me)
            SetGridViewStyle(DataGridCustom)
            SetGridViewStyle(DataGridHistory)
            SetGridViewStyle(DataGridLink)

            ' define splitter value
            IdentityContainer.SplitterDistance = GetPreferences(IdentityContainer.Name, IdentityContainer.SplitterDistance)

            If currentLicence IsNot Nothing Then
                Dim currentNone As Boolean = currentLicence.IsNone
                Dim currentPro As Boolean = currentLicence.IsProfessional
                Dim currentEnt As Boolean = currentLicence.IsEnterprise
                ' This specific product without history or link in any license
                If currentNone AndAlso (currentLicence.AppEditionIndex = EditionIndex.ECRMContact) Then
                    currentEnt = False
                End If
                ButtonHistory.Visible = currentEnt
                ButtonLink.Visible = currentEnt
            End If

            ' A grid holding only its new-row placeholder is seeded with one row per label name
            ' from the "CustomsTableLine" preference collection; column 0 holds the label and
            ' column 1 starts empty.
            If DataGridCustom.RowCount <= 1 Then
                If DataGridCustom.Rows(0).IsNewRow Then
                    ' set label column values
                    For Each labelName As String In GetPreferencesColl("CustomsTableLine", "Contact")
                        Dim row As Integer = DataGridCustom.Rows.Add
                        DataGridCustom.Rows(row).Cells(0).Value = labelName
                        DataGridCustom.Rows(row).Cells(1).Value = Nothing
                    Next labelName
                End If
            End If

        Catch excep As Exception
            AddError(InfoLabel + "- loading company dialog operation failed|" + excep.Message, True, False, True, True)
        End Try

    End Sub

    Private Sub ButtonIdentity_Click(sender As Object, e As EventArgs) Handles ButtonIdentity.Click
        Try
            ' The three tab buttons work like a radio group: the button for the tab shown is
            ' disabled and the other two are enabled.
            TabProduct.SelectedTab = TabIdenty
            ButtonIdentity.Enabled = False
            ButtonHistory.Enabled = True
            ButtonLink.Enabled = True
        Catch excep As Exception
            AddError(InfoLabel + "- selecting identity tab operation failed.|" + excep.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub ButtonHistory_Click(sender As Object, e As EventArgs) Handles ButtonHistory.Click
        Try
            TabProduct.SelectedTab = TabHistory
            ButtonIdentity.Enabled = True
            ButtonHistory.Enabled = False
            ButtonLink.Enabled = True
        Catch excep As Exception
            AddError(InfoLabel + "- selecting history tab operation failed.|" + excep.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub ButtonLink_Click(sender As Object, e As EventArgs) Handles ButtonLink.Click
        Try
            TabProduct.SelectedTab = TabLink
            ButtonIdentity.Enabled = True
            ButtonHistory.Enabled = True
            ButtonLink.Enabled = False
        Catch excep As Exception
            AddError(InfoLabel + "- selecting link tab operation failed.|" + excep.Message, False, False, True, True)
        End Try
    End Sub
    Private Sub TextProduct_TextChanged(sender As Object, e As EventArgs) Handles TextProduct.TextChanged
        Try
            ' OK is enabled when the joined name and price text is non-empty, so one non-empty
            ' field is enough here; OK_Button_Click then requires both.
            OK_Button.Enabled = Len(TextProduct.Text + TextPrice.Text) > 0
        Catch excep As Exception
            AddError(InfoLabel + "- checking product name value operation failed.|" + excep.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub TextProduct_Click(sender As Object, e As EventArgs) Handles TextProduct.Click
    End Sub

    Private Sub TextPrice_TextChanged(sender As Object, e As EventArgs) Handles TextPrice.TextChanged
        Try
            ' Replacing bad text with "0" raises TextChanged again; "0" is numeric, so the nested
            ' call leaves the text alone and the chain stops after one level.
            If Not IsNumeric(TextPrice.Text) Then
                TextPrice.Text = "0"
                TextPrice.Text = CDec(TextPrice.Text).ToString
            End If
            OK_Button.Enabled = Len(TextProduct.Text + TextPrice.Text) > 0
        Catch excep As Exception
            AddError(InfoLabel + "- changing price value operation failed.|" + excep.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub TextPrice_Click(sender As Object, e As EventArgs) Handles TextPrice.Click
    End Sub

    Private Sub TextVAT_TextChanged(sender As Object, e As EventArgs) Handles TextTax.TextChanged
        Try
            ' As with the price, "0" is numeric, so the text set here raises TextChanged again but
            ' passes the check; it ends as zero formatted with two decimals, such as "0.00" or
            ' "0,00" depending on the culture.
            If Not IsNumeric(TextTax.Text) Then
                TextTax.Text = "0"
                TextTax.Text = FormatNumber(CDec(TextTax.Text), 2)
            End If
        Catch excep As Exception
            AddError(InfoLabel + "- changing VAT value operation failed.|" + excep.Message, False, False, True, True)
        End Try
    End Sub

    Private Sub TextVAT_Click(sender As Object, e As EventArgs) Handles TextTax.Click
    End Sub

    Private Sub ButtonCategorySelect_Click(sender As Object, e As EventArgs) Handles ButtonCategorySelect.Click
        Try
            ' Each entry is stored as "name]#[flag" under the name as its key, so Contains on a
            ' name skips duplicates and the first source to add a name fixes its flag.
            Dim userCategoryFull As New Collection()
            Dim defaultIndex As Integer = 0

            ' check if the table of category is well instanciated
            If userCategoryFull Is Nothing Then
                AddError(InfoLabel + "- allocating category list operation failed.", True, False, True, True)
                Return
            End If

            ' Names already in the combo, and the typed text, get the flag True; names that come
            ' only from the database or defaults get False. For example, with "Food" in the combo
            ' and database categories "Food;Tools", the result is Food]#[True and Tools]#[False.
            For Each thecategory As String In ComboCategory.Items
                If Not userCategoryFull.Contains(thecategory.ToString) Then
                    userCategoryFull.Add(thecategory.ToString & "]#[" & True, thecategory.ToString)
                End If
            Next
            If Not userCategoryFull.Contains(ComboCategory.Text) And Len(ComboCategory.Text) > 0 Then
                userCategoryFull.Add(ComboCategory.Text & "]#[" & True, ComboCategory.Text)
            End If

            ' manage default value from database
            If myAddressBook IsNot Nothing Then
                Dim defaultCategories As String = myAddressBook.GetCategories("Product")
                If Len(defaultCategories) > 0 Then
                    ' The database keeps product categories as a single string separated by
                    ' semicolons.
                    For Each category As String In Split(defaultCategories, ";")
                        If Not userCategoryFull.Contains(category) Then
                            userCategoryFull.Add(category & "]#[" & False, category)
                        End If
                    Next
                Else
                    ' get the default category values if not defined in database
                    ListToCollection(AddressBookMgnt.GetDefaultProductCategories, userCategoryFull, False, , "]#[" & False)
                End If
            Else
                ' get the default category values if no database
                ListToCollection(AddressBookMgnt.GetDefaultProductCategories, userCategoryFull, False, , "]#[" & False)
            End If

            Dim docURL As String = Nothing
            ' A help page address is built only for French; in other languages docURL stays
            ' Nothing.
            If isFrenchLanguage() Then
                docURL = "https://" + GetMessage(eMsg.ProjectURL) + "/ContactManager/category.html#edit"
            End If

            'manage default order list
            defaultIndex = DialogCheckList(userCategoryFull, , LabelCategory.Text, False, False, True, acceptNewCategories, , ComboCategory.Text, docURL)
            ' A result of -1 leaves the combo box unchanged. Otherwise the combo is rebuilt from
            ' the collection; each pass also sets the text, so it ends on the last entry unless
            ' the returned index matches a key in the collection.
            If Not (defaultIndex = -1) Then
                ComboCategory.Items.Clear()
                For i As Integer = 1 To userCategoryFull.Count Step 1
                    ComboCategory.Items.Add(userCategoryFull.Item(i).ToString)
                    ComboCategory.Text = userCategoryFull.Item(i).ToString
                Next
                If userCategoryFull.Contains(defaultIndex.ToString) Then
                    ComboCategory.Text = userCategoryFull.Item(defaultIndex).ToString
                End If
            End If

        Catch excep As Exception
            AddError(InfoLabel + "- getting category choice operation failed.|" + excep.Message, True, False, True, True)
        End Try
    End Sub

#Region "Custom"
    Private Sub EnableToolBarCustom()
        Try
            Dim toolCollection As New Collection()
            ' Clear and Export are handed to EnableToolButtonFromGrid with DataGridCustom, which
            ' sets their state from the grid; Import is not in the list and keeps its state.
            If toolCollection IsNot Nothing Then
                toolCollection.Add(ButtonCustomClear)
                toolCollection.Add(ButtonCustomExport)

                EnableToolButtonFromGrid(DataGridCustom, toolCollection)
                toolCollection.Clear()
            End If
            toolCollection = Nothing
        Catch excep As Exception
            AddError(InfoLabel + "- enabling Custom buttons operation failed.|" + excep.Message, True, False, True, True)
        End Try
    End Sub

    Private Sub ToolCustomClear_Click(sender As Object, e As EventArgs) Handles ButtonCustomClear.Click
        Try
            ' The grid is cleared only after the user confirms; the message joins the confirmation
            ' text and the toolbar label with the dialog helper's [BR] and [TAB] codes, and the
            ' toolbar state is refreshed afterwards.
            If DialogTrueFalse(currentLanguage.GetMessage(LibraryGlobal.MsgId.msgsure) + "[BR][BR][TAB]" + ToolCustomLabel.Text) Then
                DataGridCustom.Rows.Clear()
                EnableToolBarCustom()
            End If

        Catch excep As Exception
            AddError(InfoLabel + "- Custom clear list operation failed.|" + excep.Message, True, False, True, True)
        End Try

    End Sub

    Private Sub ToolCustomExport_Click(sender As Object, e As EventArgs) Handles ButtonCustomExport.Click
        Try
            ' manage export of custom list to a CSV file
            Dim defaultNewFile As Boolean = DialogTrueFalse(currentLanguage.GetMessage(LibraryGlobal.MsgId.msgdosplitcell))

            ExportGridToCSV(DataGridCustom, "CustomExport", defaultNewFile)
        Catch excep As Exception
            AddError(InfoLabel + "- Custom export operation failed.|" + excep.Message, True, False, True, True)
        End Try

    End Sub

    Private Sub ToolCustomImport_Click(sender As Object, e As EventArgs) Handles ButtonCustomImport.Click
        Try
            ' manage import of custom list from a CSV file
            Dim defaultNewFile As Boolean = DialogTrueFalse(currentLanguage.GetMessage(LibraryGlobal.MsgId.msgdosplitcell))

            ' add the Customs to the list
            ImportGridFromCSV(DataGridCustom, "CustomImport", defaultNewFile)
        Catch excep As Exception
            AddError(InfoLabel + "- Custom import operation failed.|" + excep.Message, True, False, True, True)
        End Try

    End Sub
#End Region

#End Region

End Class
