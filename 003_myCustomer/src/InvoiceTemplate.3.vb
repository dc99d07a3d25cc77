' Provides a dialog that maps invoice entries to Excel template cells and stores that mapping as
' preferences. Each entry has a check state, a column text that must pass a letter test and, for
' most entries, a row text that must be a positive number. Failing boxes turn orange. The
' directExport flag decides whether the destination is an existing Excel file or a folder. It also
' decides which keys the paths are stored under and what OK writes to theAppPrefs. Save and Load
' move the whole mapping to and from a separate .txt preferences file, and the form size is
' restored on load and stored on close.
Imports System.IO
Imports LibraryGlobal
Imports LibraryGlobal.ConstantsGlobal
Imports LibraryGlobal.RegExMgnt
Imports LibraryGlobal.DrawingMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.FileSystemLib

Partial Public Class InvoiceTemplate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every template setting into thePrefs, keyed by each control's Name. It serves both
    ''' ButtonOK_Click (application preferences) and ButtonSave_Click (a standalone values file). An
    ''' exception in any SetOption skips all remaining writes, and only one error is logged.
    ''' </summary>
    Private Sub SaveTemplateValues(ByRef thePrefs As ClassPreferences)
        Try
            If thePrefs Is Nothing Then Return
            ' The two paths are stored under swapped keys depending on the mode. In direct export
            ' the template path goes under ButtonSelectTemplate's name and the destination under
            ' TextDestinationFile's name. Otherwise they go under TextTemplateFile's and
            ' ButtonSelectDestination's names.
            If directExport Then
                thePrefs.SetOption(ButtonSelectTemplate.Name, TextTemplateFile.Text, InfoLabel)
                thePrefs.SetOption(TextDestinationFile.Name, TextDestinationFile.Text, InfoLabel)
            Else
                thePrefs.SetOption(TextTemplateFile.Name, TextTemplateFile.Text, InfoLabel)
                thePrefs.SetOption(ButtonSelectDestination.Name, TextDestinationFile.Text, InfoLabel)
            End If
            ' From here most entries are a triple of check state, column text and row text. They
            ' are written exactly as typed, so values currently flagged orange are saved too.
            thePrefs.SetOption(CheckConvertToPdf.Name, CheckConvertToPdf.Checked, InfoLabel)
            thePrefs.SetOption(CheckDate.Name, CheckDate.Checked, InfoLabel)
            thePrefs.SetOption(TextColDate.Name, TextColDate.Text, InfoLabel)
            thePrefs.SetOption(TextRowDate.Name, TextRowDate.Text, InfoLabel)
            thePrefs.SetOption(CheckNotes.Name, CheckNotes.Checked, InfoLabel)
            thePrefs.SetOption(TextColNotes.Name, TextColNotes.Text, InfoLabel)
            thePrefs.SetOption(TextRowNotes.Name, TextRowNotes.Text, InfoLabel)
            thePrefs.SetOption(CheckType.Name, CheckType.Checked, InfoLabel)
            thePrefs.SetOption(TextColType.Name, TextColType.Text, InfoLabel)
            thePrefs.SetOption(TextRowType.Name, TextRowType.Text, InfoLabel)
            thePrefs.SetOption(CheckTitle.Name, CheckTitle.Checked, InfoLabel)
            thePrefs.SetOption(TextColTitle.Name, TextColTitle.Text, InfoLabel)
            thePrefs.SetOption(TextRowTitle.Name, TextRowTitle.Text, InfoLabel)
            thePrefs.SetOption(CheckNumber.Name, CheckNumber.Checked, InfoLabel)
            thePrefs.SetOption(TextColNumber.Name, TextColNumber.Text, InfoLabel)
            thePrefs.SetOption(TextRowNumber.Name, TextRowNumber.Text, InfoLabel)
            thePrefs.SetOption(CheckReference.Name, CheckReference.Checked, InfoLabel)
            thePrefs.SetOption(TextColReference.Name, TextColReference.Text, InfoLabel)
            thePrefs.SetOption(TextRowReference.Name, TextRowReference.Text, InfoLabel)
            thePrefs.SetOption(CheckShipper.Name, CheckShipper.Checked, InfoLabel)
            thePrefs.SetOption(TextColShipper.Name, TextColShipper.Text, InfoLabel)
            thePrefs.SetOption(TextRowShipper.Name, TextRowShipper.Text, InfoLabel)
            thePrefs.SetOption(CheckRecipient.Name, CheckRecipient.Checked, InfoLabel)
            thePrefs.SetOption(TextColRecipient.Name, TextColRecipient.Text, InfoLabel)
            thePrefs.SetOption(TextRowRecipient.Name, TextRowRecipient.Text, InfoLabel)
            thePrefs.SetOption(CheckDelivry.Name, CheckDelivry.Checked, InfoLabel)
            thePrefs.SetOption(TextColDelivry.Name, TextColDelivry.Text, InfoLabel)
            thePrefs.SetOption(TextRowDelivry.Name, TextRowDelivry.Text, InfoLabel)
            ' Product entries store only a check state and a column text. No row is written for
            ' them; the start and end product rows are written separately below.
            thePrefs.SetOption(CheckColProductRef.Name, CheckColProductRef.Checked, InfoLabel)
            thePrefs.SetOption(TextColProductRef.Name, TextColProductRef.Text, InfoLabel)
            thePrefs.SetOption(CheckColProductCode.Name, CheckColProductCode.Checked, InfoLabel)
            thePrefs.SetOption(TextColProductCode.Name, TextColProductCode.Text, InfoLabel)
            thePrefs.SetOption(CheckColProductDesignation.Name, CheckColProductDesignation.Checked, InfoLabel)
            thePrefs.SetOption(TextColProductDesignation.Name, TextColProductDesignation.Text, InfoLabel)
            thePrefs.SetOption(CheckColProductPrice.Name, CheckColProductPrice.Checked, InfoLabel)
            thePrefs.SetOption(TextColProductPrice.Name, TextColProductPrice.Text, InfoLabel)
            thePrefs.SetOption(CheckColProductQuantity.Name, CheckColProductQuantity.Checked, InfoLabel)
            thePrefs.SetOption(TextColProductQuantity.Name, TextColProductQuantity.Text, InfoLabel)
            thePrefs.SetOption(CheckColProductDiscount.Name, CheckColProductDiscount.Checked, InfoLabel)
            thePrefs.SetOption(TextColProductDiscount.Name, TextColProductDiscount.Text, InfoLabel)
            thePrefs.SetOption(CheckColProductTax.Name, CheckColProductTax.Checked, InfoLabel)
            thePrefs.SetOption(TextColProductTax.Name, TextColProductTax.Text, InfoLabel)
            thePrefs.SetOption(CheckColProductDescription.Name, CheckColProductDescription.Checked, InfoLabel)
            thePrefs.SetOption(TextColProductDescription.Name, TextColProductDescription.Text, InfoLabel)
            ' The start and end product entries store a check state and a row text but no column.
            thePrefs.SetOption(CheckStartProduct.Name, CheckStartProduct.Checked, InfoLabel)
            thePrefs.SetOption(TextRowProductStart.Name, TextRowProductStart.Text, InfoLabel)
            thePrefs.SetOption(CheckEndProduct.Name, CheckEndProduct.Checked, InfoLabel)
            thePrefs.SetOption(TextRowProductEnd.Name, TextRowProductEnd.Text, InfoLabel)
            thePrefs.SetOption(CheckVAT1.Name, CheckVAT1.Checked, InfoLabel)
            thePrefs.SetOption(TextColVAT1.Name, TextColVAT1.Text, InfoLabel)
            thePrefs.SetOption(TextRowVAT1.Name, TextRowVAT1.Text, InfoLabel)
            thePrefs.SetOption(CheckVAT2.Name, CheckVAT2.Checked, InfoLabel)
            thePrefs.SetOption(TextColVAT2.Name, TextColVAT2.Text, InfoLabel)
            thePrefs.SetOption(TextRowVAT2.Name, TextRowVAT2.Text, InfoLabel)
            thePrefs.SetOption(CheckVAT3.Name, CheckVAT3.Checked, InfoLabel)
            thePrefs.SetOption(TextColVAT3.Name, TextColVAT3.Text, InfoLabel)
            thePrefs.SetOption(TextRowVAT3.Name, TextRowVAT3.Text, InfoLabel)
            thePrefs.SetOption(CheckInsurrance.Name, CheckInsurrance.Checked, InfoLabel)
            thePrefs.SetOption(TextColInsurrance.Name, TextColInsurrance.Text, InfoLabel)
            thePrefs.SetOption(TextRowInsurrance.Name, TextRowInsurrance.Text, InfoLabel)
            thePrefs.SetOption(CheckDelivryCost.Name, CheckDelivryCost.Checked, InfoLabel)
            thePrefs.SetOption(TextColDelivryCost.Name, TextColDelivryCost.Text, InfoLabel)
            thePrefs.SetOption(TextRowDelivryCost.Name, TextRowDelivryCost.Text, InfoLabel)
            thePrefs.SetOption(CheckDelivryTax.Name, CheckDelivryTax.Checked, InfoLabel)
            thePrefs.SetOption(TextColDelivryTax.Name, TextColDelivryTax.Text, InfoLabel)
            thePrefs.SetOption(TextRowDelivryTax.Name, TextRowDelivryTax.Text, InfoLabel)
            thePrefs.SetOption(CheckCost.Name, CheckCost.Checked, InfoLabel)
            thePrefs.SetOption(TextColCost.Name, TextColCost.Text, InfoLabel)
            thePrefs.SetOption(TextRowCost.Name, TextRowCost.Text, InfoLabel)
            thePrefs.SetOption(CheckDeposit.Name, CheckDeposit.Checked, InfoLabel)
            thePrefs.SetOption(TextColDeposit.Name, TextColDeposit.Text, InfoLabel)
            thePrefs.SetOption(TextRowDeposit.Name, TextRowDeposit.Text, InfoLabel)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- saving Template preferences operation failed.|" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Only the form size is stored on close. Field values are written only by OK or Save, so
    ''' closing any other way discards edits.
    ''' </summary>
    Private Sub InvoiceTemplate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveFormSizePrefs(Me)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- closing Template window operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every key release is passed to LanguageMgnt, which decides whether it is a language reload
    ''' request. A False result is logged with the form name. The Finally block clears the busy
    ''' state even when the call throws.
    ''' </summary>
    Private Sub InvoiceTemplate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If Not LanguageMgnt.CheckDisplayLanguageKeyPress(Me, components, e) Then logIt("Unable to reload Windows' Labels: " & Me.Name)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- opening language window operation failed.|" & ex.Message)
        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' directExport picks the variant of the window. In folder mode the destination button gets a
    ''' folder image; in direct export mode the OK caption is replaced by message 38.
    ''' </summary>
    Private Sub InvoiceTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadFormSizePrefs(Me)
            If directExport = False Then
                ButtonSelectDestination.Image = My.Resources.folder
            Else
                ButtonOK.Text = LanguageMgnt.GetMessage(38)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- loading Template window operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Try
            ' A missing Tag disables the help button, so it cannot be clicked again for this form
            ' instance. Otherwise the Tag text is opened with its default handler.
            If ButtonHelp.Tag Is Nothing Then ButtonHelp.Enabled = False : Exit Sub
            AppMgnt.OpenWithDefaultHandler(ButtonHelp.Tag.ToString)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- accessing to help window operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In direct export mode only the path of the loaded values file is stored, under
    ''' LabelFileTemplate's name, and not the individual mappings. Otherwise the full mapping is
    ''' written. If an exception occurs first, DialogResult is never set and the dialog stays open.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Try
            If directExport Then
                theAppPrefs.SetOption(LabelFileTemplate.Name, LabelFileTemplate.Text, InfoLabel)
            Else
                SaveTemplateValues(theAppPrefs)
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- validating window dialog operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel saves nothing; any values typed since opening are dropped.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- canceling window dialog operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the two paths and colors each box orange when it fails. The template must be an
    ''' existing file. The destination must be an existing file in direct export mode and an
    ''' existing directory otherwise. It stops at the first failure, so a bad template leaves the
    ''' destination's color unchanged. An exception also yields False.
    ''' </summary>
    Private Function CheckOk() As Boolean
        CheckOk = False
        Try
            ' In a single-line If, everything after Else belongs to the Else branch. So Return
            ' False runs only when the file is missing.
            If IO.File.Exists(TextTemplateFile.Text) Then TextTemplateFile.BackColor = SystemColors.Window Else TextTemplateFile.BackColor = Color.Orange : Return False
            If directExport Then
                If IO.File.Exists(TextDestinationFile.Text) Then TextDestinationFile.BackColor = SystemColors.Window Else TextDestinationFile.BackColor = Color.Orange : Return False
            Else
                If IO.Directory.Exists(TextDestinationFile.Text) Then TextDestinationFile.BackColor = SystemColors.Window Else TextDestinationFile.BackColor = Color.Orange : Return False
            End If
            CheckOk = True
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- testing main template values operation failed.|" & ex.Message)
        End Try
    End Function

    Private Sub TextTemplateFile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextTemplateFile.LinkClicked
        Try
            logIt("Launching MS Excel on external template file: " & TextTemplateFile.Text)
            ' TextTemplateFile is a link label, and OpenWithDefaultHandler opens the path with its
            ' associated program. An empty path is logged above but nothing is opened.
            If Len(TextTemplateFile.Text) <= 0 Then Exit Sub
            ' The link is marked visited before opening, so it shows as visited even if opening
            ' then throws.
            TextTemplateFile.LinkVisited = True
            AppMgnt.OpenWithDefaultHandler(TextTemplateFile.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- opening MS Excel template operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub TextTemplateFile_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextTemplateFile.TextChanged
        Try
            ' CheckOk tests both paths on every edit, so OK stays enabled only while both are
            ' valid. The tooltip mirrors the full path text.
            ButtonOK.Enabled = CheckOk()
            ToolTipLanguage.SetToolTip(TextTemplateFile, TextTemplateFile.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- testing MS Excel template operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonSelectTemplate_Click(sender As Object, e As EventArgs) Handles ButtonSelectTemplate.Click
        Try
            Dim aNewFile As String = ""
            ' The proposed name is the LabelTemplateInvoice text plus .xlsx. It is replaced by the
            ' current template path when that file exists.
            aNewFile = LabelTemplateInvoice.Text & ".xlsx"
            If IO.File.Exists(TextTemplateFile.Text) Then aNewFile = TextTemplateFile.Text
            aNewFile = DialogFileOpen(LanguageMgnt.GetMessage(115), "xlsx", aNewFile, LanguageMgnt.GetMessage(5))
            ' An empty result leaves the current path as it is. Assigning a new path raises
            ' TextChanged, which re-runs CheckOk.
            If Len(aNewFile) <= 0 Then Exit Sub
            TextTemplateFile.Text = aNewFile
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- selecting MS Excel template operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub TextDestinationFile_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles TextDestinationFile.LinkClicked
        Try
            logIt("Opening template destination: " & TextDestinationFile.Text)
            ' An empty destination is logged but not opened. Otherwise the file or folder is
            ' opened with its default handler.
            If Len(TextDestinationFile.Text) <= 0 Then Exit Sub
            TextDestinationFile.LinkVisited = True
            AppMgnt.OpenWithDefaultHandler(TextDestinationFile.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- opening Template destination operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub TextDestinationFile_TextChanged1(sender As Object, e As EventArgs) Handles TextDestinationFile.TextChanged
        Try
            ' Destination edits re-run the same two-path check as template edits, so either box
            ' can disable OK.
            ButtonOK.Enabled = CheckOk()
            ToolTipLanguage.SetToolTip(TextDestinationFile, TextDestinationFile.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- testing MS Excel destination operation failed.|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonSelectDestination_Click(sender As Object, e As EventArgs) Handles ButtonSelectDestination.Click
        Try
            ' In direct export mode a save dialog starts from the current destination file if it
            ' exists, else from cDefaultExcelDestinationFile. In folder mode a folder picker
            ' rooted at the Desktop starts from the current folder, falling back to
            ' defaultMainDir. Empty results change nothing.
            If directExport Then
                Dim aNewFile As String = cDefaultExcelDestinationFile
                If IO.File.Exists(TextDestinationFile.Text) Then aNewFile = TextDestinationFile.Text
                aNewFile = DialogFileSave(LanguageMgnt.GetMessage(115), "xlsx", aNewFile, LanguageMgnt.GetMessage(5))
                If Len(aNewFile) <= 0 Then Exit Sub
                TextDestinationFile.Text = aNewFile
            Else
                Dim aDir As String = TextDestinationFile.Text
                If Not IO.Directory.Exists(aDir) Then aDir = defaultMainDir
                aDir = DialogFolderSelect(LabelDestination.Text, Environment.SpecialFolder.Desktop, aDir, True, logActivity)
                If Len(aDir) <= 0 Then Exit Sub
                TextDestinationFile.Text = aDir
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- selecting Invoice destination operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Used for row boxes. It first resets the color, so a corrected value clears the orange.
    ''' Disabled boxes are never flagged. Non-numeric text is flagged, and so is anything CInt
    ''' rounds to zero or below. Examples: "12" passes, while "abc", "-3" and "0.4" (CInt gives 0)
    ''' turn orange.
    ''' </summary>
    Private Sub CheckNumeric(ByRef theText As TextBox)
        Try
            If theText Is Nothing Then Exit Sub
            theText.BackColor = SystemColors.Window
            If theText.Enabled = False Then Exit Sub
            If IsNumeric(theText.Text) = False Then theText.BackColor = Color.Orange : Exit Sub
            ' Text that is numeric but beyond Integer range makes CInt throw. The error is logged
            ' and the box keeps the normal color set above.
            If CInt(theText.Text) <= 0 Then theText.BackColor = Color.Orange : Exit Sub
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- checking numeric value operation failed.|" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Used for column boxes. After the same reset and disabled-box rule, the box turns orange
    ''' whenever StringMgnt.IsLetter returns False for its text.
    ''' </summary>
    Private Sub CheckLetter(ByRef theText As TextBox)
        Try
            If theText Is Nothing Then Exit Sub
            theText.BackColor = SystemColors.Window
            If theText.Enabled = False Then Exit Sub
            If StringMgnt.IsLetter(theText.Text) = False Then theText.BackColor = Color.Orange
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- checking letter value operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves each row box listed here. It casts the sender so the numeric test colors
    ''' the box that changed.
    ''' </summary>
    Private Sub TextRow_TextChanged(sender As Object, e As EventArgs) Handles TextRowShipper.TextChanged, TextRowRecipient.TextChanged, TextRowDelivry.TextChanged, TextRowProductStart.TextChanged, TextRowDate.TextChanged, TextRowNumber.TextChanged, TextRowType.TextChanged, TextRowTitle.TextChanged, TextRowReference.TextChanged, TextRowNotes.TextChanged, TextRowDeposit.TextChanged, TextRowProductEnd.TextChanged, TextRowCost.TextChanged, TextRowDelivryCost.TextChanged, TextRowInsurrance.TextChanged, TextRowVAT3.TextChanged, TextRowVAT2.TextChanged, TextRowVAT1.TextChanged
        Try
            Dim aText As TextBox = CType(sender, TextBox)
            CheckNumeric(aText)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- testing row value operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves each column box listed here, applying the letter test to the box that
    ''' changed.
    ''' </summary>
    Private Sub TextColDate_TextChanged(sender As Object, e As EventArgs) Handles TextColShipper.TextChanged, TextColRecipient.TextChanged, TextColDelivry.TextChanged, TextColDate.TextChanged, TextColNumber.TextChanged, TextColType.TextChanged, TextColTitle.TextChanged, TextColReference.TextChanged, TextColNotes.TextChanged, TextColDeposit.TextChanged, TextColProductRef.TextChanged, TextColProductDesignation.TextChanged, TextColProductCode.TextChanged, TextColProductPrice.TextChanged, TextColProductQuantity.TextChanged, TextColProductDiscount.TextChanged, TextColProductTax.TextChanged, TextColProductDescription.TextChanged, TextColCost.TextChanged, TextColDelivryCost.TextChanged, TextColInsurrance.TextChanged, TextColVAT3.TextChanged, TextColVAT2.TextChanged, TextColVAT1.TextChanged
        Try
            Dim aText As TextBox = CType(sender, TextBox)
            CheckLetter(aText)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- testing column value operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved values file into the form and returns True on success. A missing file returns
    ''' False and leaves the form untouched.
    ''' </summary>
    Private Function SetTemplateValuesFile(ByVal theFile As String, Optional theTemplateFile As String = Nothing) As Boolean
        SetTemplateValuesFile = False
        Dim aPrefs As ClassPreferences = Nothing
        Try
            If Not IO.File.Exists(theFile) Then Exit Function
            aPrefs = New ClassPreferences(theFile, logActivity)
            If aPrefs Is Nothing Then ErrorListMgnt.AddError("InvoiceTemplate- allocating template object operation failed. Unable to load template values.|" & theFile, True) : Exit Function
            ' Both paths are cleared before loading so stale paths cannot survive. Each clear
            ' raises TextChanged and disables OK until valid paths return.
            TextTemplateFile.Text = Nothing
            TextDestinationFile.Text = Nothing

            LabelFileTemplate.Text = theFile
            OpenTemplateValues(aPrefs, theTemplateFile)
            ' If the stored template is missing, its file name is joined to the folder of the
            ' values file. This way a values file moved together with its template still finds it.
            Dim aPath As String = CheckPath(Path.GetDirectoryName(theFile))
            Dim aFile As String = Path.GetFileName(TextTemplateFile.Text)
            If Not IO.File.Exists(CheckPath(Path.GetDirectoryName(TextTemplateFile.Text)) & aFile) Then TextTemplateFile.Text = aPath & aFile
            ' A missing destination keeps only its last path segment and joins it to
            ' defaultMainDir, if that folder exists. In folder mode the destination is a
            ' directory, so File.Exists is False and the folder's own name is treated as that
            ' segment.
            If Not IO.File.Exists(CheckPath(Path.GetDirectoryName(TextDestinationFile.Text)) & Path.GetFileName(TextDestinationFile.Text)) Then
                aFile = Path.GetFileName(TextDestinationFile.Text)
                If Len(aFile) > 0 And IO.Directory.Exists(defaultMainDir) Then TextDestinationFile.Text = defaultMainDir & aFile
            End If
            SetTemplateValuesFile = True
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- loading template values operation failed: " & theFile & "|" & ex.Message)
        Finally
            ' Setting the variable to Nothing only drops this local reference to the preferences
            ' object.
            If aPrefs IsNot Nothing Then aPrefs = Nothing
        End Try
    End Function

    Private Sub ButtonLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoad.Click
        ' aDefaultFile keeps the destination from before loading, so it can be restored if the
        ' loaded file leaves the destination empty.
        Dim aFile As String = LabelFileTemplate.Text
        Dim aDir As String = TextDestinationFile.Text
        Dim aDefaultFile As String = TextDestinationFile.Text
        Try
            ' This chooses where the open dialog starts. With no values file loaded, the
            ' template's name and folder are used. If there is no template either,
            ' ExcelTemplate.txt is proposed in the destination folder, falling back to
            ' defaultMainDir and then to the Documents folder.
            If Len(aFile) <= 0 And Len(TextTemplateFile.Text) > 0 Then
                aFile = Path.GetFileName(TextTemplateFile.Text)
                aDir = CheckPath(Path.GetDirectoryName(TextTemplateFile.Text))
            ElseIf Len(aFile) <= 0 Then
                aFile = "ExcelTemplate.txt"
                If Not IO.Directory.Exists(aDir) Then
                    aDir = defaultMainDir
                    If Not IO.Directory.Exists(aDir) Then aDir = CheckPath(AppMgnt.GetDocumentsPath)
                End If
            End If
            ' The proposed name is the text StrBefore returns for the dot, followed by .txt, so a
            ' template name becomes a values file name.
            Dim aNewFile As String = DialogFileOpen(LanguageMgnt.GetMessage(20), "txt", aDir & StringMgnt.StrBefore(aFile, ".") & ".txt", LanguageMgnt.GetMessage(16))
            ' The result is ignored. A cancelled dialog or a nonexistent file makes
            ' SetTemplateValuesFile exit before changing anything.
            SetTemplateValuesFile(aNewFile)
            If Len(TextDestinationFile.Text) <= 0 Then
                TextDestinationFile.Text = aDefaultFile
                ' In folder mode, a restored destination that is not an existing directory is
                ' replaced by the dialog's start folder.
                If directExport = False Then
                    If Not IO.Directory.Exists(TextDestinationFile.Text) Then TextDestinationFile.Text = aDir
                Else
                    ' In direct export mode the destination becomes its own folder. aDir is cut to
                    ' its parent folder. When that folder is not an existing file, which holds
                    ' whenever it is a directory, the destination becomes aDir plus
                    ' cDefaultExcelDestinationFile.
                    TextDestinationFile.Text = CheckPath(Path.GetDirectoryName(TextDestinationFile.Text))
                    aDir = CheckPath(Path.GetDirectoryName(aDir))
                    If Not IO.File.Exists(TextDestinationFile.Text) Then TextDestinationFile.Text = aDir & cDefaultExcelDestinationFile
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- opening template values operation failed: " & aDir & "|" & ex.Message)
        End Try
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim aPrefs As ClassPreferences = Nothing
        Try
            Dim aFile As String = LabelFileTemplate.Text
            ' The proposed save name comes from the loaded values file, or else from the
            ' template's file name, with the extension changed to .txt.
            If Len(aFile) <= 0 Then aFile = Path.GetFileName(TextTemplateFile.Text)
            Dim aNewFile As String = DialogFileSave(LanguageMgnt.GetMessage(20), "txt", StringMgnt.StrBefore(aFile, ".") & ".txt", LanguageMgnt.GetMessage(26))
            If Len(aNewFile) <= 0 Then Exit Sub
            ' LabelFileTemplate takes the new path before anything is written. So a later OK in
            ' direct export mode stores this path even if the write below fails.
            LabelFileTemplate.Text = aNewFile
            ' The existing file is deleted first, so the new file holds only the keys
            ' SaveTemplateValues writes and none left from earlier saves.
            IO.File.Delete(aNewFile)
            aPrefs = New ClassPreferences(aNewFile, logActivity)
            If aPrefs Is Nothing Then ErrorListMgnt.AddError("InvoiceTemplate- allocating template object operation failed.|Unable to save template values.", True) : Exit Sub
            SaveTemplateValues(aPrefs)
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceTemplate- saving template values operation failed.|" & ex.Message)
        Finally
            If aPrefs IsNot Nothing Then aPrefs = Nothing
        End Try
    End Sub

End Class
