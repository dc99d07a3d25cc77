' Handles the XSL and category panes of the address book properties form for contacts, companies,
' invoices and products. Choosing an XSL file puts its full path in the link label's Tag, shows
' only the file name in Text and shows the full path as a tooltip; clicking the link later opens
' the Tag path. Choosing an XSL folder writes the folder into Text, and that control's TextChanged
' handler keeps its tooltip in step. The category buttons build a list from the
' semicolon-separated text box, from the defaults or from both, show it in ClassCategory's
' selection dialog, and write the confirmed selection back joined with ";". Each handler catches
' its own exceptions and reports them through ErrorListMgnt.AddError, so a failure never escapes
' to the form.
Imports System.Drawing
Imports System.Windows.Forms
Imports LibraryGlobal
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ClassCategoryMgnt
Imports LibraryTool
Imports System.IO

Partial Public Class AddressBookProperties
    Inherits System.Windows.Forms.Form

#Region "XSL Pane"

#Region "File"

    ''' <summary>
    ''' The dialog's start path is picked in three steps. First it is the data folder followed by
    ''' "Contact.xsl". A previously chosen full path in Tag replaces it. If the result does not
    ''' exist on disk, the bare name "Contact.xsl" is used. Because the file name is joined straight
    ''' onto CheckPath's result, the data folder text must come back from CheckPath ready for a file
    ''' name to follow it.
    ''' </summary>
    Private Sub ButtonSelectContactXsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectContactXsl.Click
        Try
            logIt("Ask to select Contact Xsl file.")
            Dim strName As String = FileSystemLib.CheckPath(LabelDirectoryData.Text, False, Nothing) & "Contact.xsl"
            ' Tag holds the full path of the last accepted choice, so an earlier selection takes
            ' priority over the data-folder default.
            If Not TextContactFileXsl.Tag Is Nothing Then strName = TextContactFileXsl.Tag.ToString
            ' File.Exists is false both for a missing default and for a stored Tag path whose file
            ' has since been removed. In either case only a bare file name reaches the dialog.
            If Not File.Exists(strName) Then strName = "Contact.xsl"
            strName = DialogMgnt.DialogFileOpen(LanguageMgnt.currentLanguage.GetMessage(66, Nothing, False), "xsl", strName, LanguageMgnt.currentLanguage.GetMessage(10, Nothing, False), Nothing, False, False, True, True)
            ' An empty result from DialogFileOpen leaves Tag, Text and tooltip exactly as they
            ' were, so an earlier choice survives a cancelled dialog.
            If Len(strName) > 0 Then
                ' Tag must be assigned before Text, because the next line reads the file name back
                ' out of Tag.
                TextContactFileXsl.Tag = strName
                TextContactFileXsl.Text = Path.GetFileName(TextContactFileXsl.Tag.ToString)
                ' Text shows only the file name, so the tooltip is where the user can see the full
                ' stored path.
                ToolTipLanguage.SetToolTip(TextContactFileXsl, strName)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting Company Xsl file operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected company XSL file in its associated program. The Tag check returns before
    ''' Tag.ToString would throw when nothing has been chosen yet.
    ''' </summary>
    Private Sub TextCompanyFileXsl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextCompanyFileXsl.LinkClicked
        Try
            If TextCompanyFileXsl.Tag Is Nothing Then Exit Sub
            ' If the chosen file was moved or deleted after selection, the click does nothing and
            ' logs nothing.
            If File.Exists(TextCompanyFileXsl.Tag.ToString) Then
                logIt("Launching of Xsl Company File with external default program.")
                ' OpenWithDefaultHandler on a document path opens it with the program associated with its
                ' extension.
                AppMgnt.OpenWithDefaultHandler(TextCompanyFileXsl.Tag.ToString)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- clicking company Xsl link operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same three-step start path as the contact handler, with Company.xsl. For example,
    ''' if Tag points to a deleted file, that path fails File.Exists and the dialog starts from the
    ''' bare "Company.xsl", not from the data folder default.
    ''' </summary>
    Private Sub ButtonSelectCompanyXsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectCompanyXsl.Click
        Try
            logIt("Ask to select Company Xsl file.")
            Dim strName As String = FileSystemLib.CheckPath(LabelDirectoryData.Text, False, Nothing) & "Company.xsl"
            If Not TextCompanyFileXsl.Tag Is Nothing Then strName = TextCompanyFileXsl.Tag.ToString
            If Not File.Exists(strName) Then strName = "Company.xsl"
            strName = DialogMgnt.DialogFileOpen(LanguageMgnt.currentLanguage.GetMessage(66, Nothing, False), "xsl", strName, LanguageMgnt.currentLanguage.GetMessage(10, Nothing, False), Nothing, False, False, True, True)
            If Len(strName) > 0 Then
                ' The full path stays in Tag and the link shows only the name. The link handler
                ' and any later dialog read from Tag, so Text can be shortened without losing the
                ' location.
                TextCompanyFileXsl.Tag = strName
                TextCompanyFileXsl.Text = Path.GetFileName(TextCompanyFileXsl.Tag.ToString)
                ToolTipLanguage.SetToolTip(TextCompanyFileXsl, strName)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting Company Xsl file operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected invoice XSL file. It does nothing while Tag is empty or while the stored
    ''' path no longer names an existing file.
    ''' </summary>
    Private Sub TextInvoiceFileXsl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextInvoiceFileXsl.LinkClicked
        Try
            If TextInvoiceFileXsl.Tag Is Nothing Then Exit Sub
            If File.Exists(TextInvoiceFileXsl.Tag.ToString) Then
                logIt("Launching of Xsl Invoice File with external default program.")
                AppMgnt.OpenWithDefaultHandler(TextInvoiceFileXsl.Tag.ToString)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- clicking Invoice Xsl link operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the invoice start path the same way: data folder plus "Invoice.xsl", replaced by a
    ''' stored Tag path, and falling back to the bare name when the path does not exist.
    ''' </summary>
    Private Sub ButtonSelectInvoiceXsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectInvoiceXsl.Click
        Try
            logIt("Ask to select Invoice Xsl file.")
            Dim strName As String = FileSystemLib.CheckPath(LabelDirectoryData.Text, False, Nothing) & "Invoice.xsl"
            If Not TextInvoiceFileXsl.Tag Is Nothing Then strName = TextInvoiceFileXsl.Tag.ToString
            If Not File.Exists(strName) Then strName = "Invoice.xsl"
            strName = DialogMgnt.DialogFileOpen(LanguageMgnt.currentLanguage.GetMessage(66, Nothing, False), "xsl", strName, LanguageMgnt.currentLanguage.GetMessage(10, Nothing, False), Nothing, False, False, True, True)
            ' Tag, Text and tooltip are updated only when the dialog returns a non-empty name.
            ' Otherwise all three keep their previous values.
            If Len(strName) > 0 Then
                TextInvoiceFileXsl.Tag = strName
                TextInvoiceFileXsl.Text = Path.GetFileName(TextInvoiceFileXsl.Tag.ToString)
                ToolTipLanguage.SetToolTip(TextInvoiceFileXsl, strName)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting Invoice Xsl file operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected product XSL file with its associated program. An empty Tag or a vanished
    ''' file makes the click do nothing.
    ''' </summary>
    Private Sub TextProductFileXsl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextProductFileXsl.LinkClicked
        Try
            If TextProductFileXsl.Tag Is Nothing Then Exit Sub
            If File.Exists(TextProductFileXsl.Tag.ToString) Then
                logIt("Launching of Xsl Product File with external default program.")
                AppMgnt.OpenWithDefaultHandler(TextProductFileXsl.Tag.ToString)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- clicking Product Xsl link operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the product start path the same way as the other XSL file buttons, with "Product.xsl"
    ''' as the default name and the fallback name.
    ''' </summary>
    Private Sub ButtonSelectProductXsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectProductXsl.Click
        Try
            logIt("Ask to select Product Xsl file.")
            Dim strName As String = FileSystemLib.CheckPath(LabelDirectoryData.Text, False, Nothing) & "Product.xsl"
            If Not TextProductFileXsl.Tag Is Nothing Then strName = TextProductFileXsl.Tag.ToString
            If Not File.Exists(strName) Then strName = "Product.xsl"
            strName = DialogMgnt.DialogFileOpen(LanguageMgnt.currentLanguage.GetMessage(66, Nothing, False), "xsl", strName, LanguageMgnt.currentLanguage.GetMessage(10, Nothing, False), Nothing, False, False, True, True)
            ' A zero-length result means nothing was chosen, and the three product controls are
            ' left untouched.
            If Len(strName) > 0 Then
                TextProductFileXsl.Tag = strName
                TextProductFileXsl.Text = Path.GetFileName(TextProductFileXsl.Tag.ToString)
                ToolTipLanguage.SetToolTip(TextProductFileXsl, strName)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting Product Xsl file operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

#End Region

#Region "Folder"

    ''' <summary>
    ''' The check box enables or disables the whole folder panel at once. Disabling the panel does
    ''' not clear the folder paths already in the panel's text controls.
    ''' </summary>
    Private Sub SelectXslDir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectXslDir.CheckedChanged
        Try
            PanelXslDir.Enabled = SelectXslDir.Checked
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting XSL directory choice operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the contact XSL folder typed or selected in Text. There is no Tag involved, so
    ''' whatever Text currently holds is the target.
    ''' </summary>
    Private Sub TextContactDirXsl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextContactDirXsl.LinkClicked
        Try
            ' The folder links take the path from Text, not Tag. The existence check stops a stale
            ' or typed path from reaching OpenWithDefaultHandler.
            If Directory.Exists(TextContactDirXsl.Text) Then
                logIt("Opening of Xsl Contact directory...")
                AppMgnt.OpenWithDefaultHandler(TextContactDirXsl.Text)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- clicking contact Xsl directory link operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' TextChanged fires for typed edits and for assignments from the folder buttons alike, so the
    ''' tooltip follows whatever Text holds.
    ''' </summary>
    Private Sub TextContactDirXsl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextContactDirXsl.TextChanged
        Try
            ToolTipLanguage.SetToolTip(TextContactDirXsl, TextContactDirXsl.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- changing contact XSL directory operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The button's own tooltip is reused as the dialog caption, the desktop is the root folder and
    ''' the current Text is the starting folder. A result is kept only if it is non-empty and names
    ''' an existing directory, so a cancelled or invalid choice leaves Text unchanged.
    ''' </summary>
    Private Sub ButtonSelectContactXslDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectContactXslDir.Click
        Try
            logIt("Ask to select Contact XSL directory")
            Dim strName As String = DialogMgnt.DialogFolderSelect(ToolTipLanguage.GetToolTip(ButtonSelectContactXslDir), Environment.SpecialFolder.DesktopDirectory, TextContactDirXsl.Text, True, logActivity)
            ' Assigning Text here raises TextContactDirXsl_TextChanged, which refreshes the
            ' tooltip; this handler therefore does not set it.
            If Len(strName) > 0 AndAlso Directory.Exists(strName) Then TextContactDirXsl.Text = strName
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting contact Xsl folder operation failed.|" & ex.Message, True, logActivity, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the company XSL folder from Text. The Directory.Exists check makes a path that was
    ''' typed in but does not exist a no-op.
    ''' </summary>
    Private Sub TextCompanyDirXsl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextCompanyDirXsl.LinkClicked
        Try
            If Directory.Exists(TextCompanyDirXsl.Text) Then
                logIt("Opening of Xsl Company directory...")
                AppMgnt.OpenWithDefaultHandler(TextCompanyDirXsl.Text)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- clicking company Xsl directory link operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the company folder tooltip equal to Text after every change, whether typed or set by
    ''' the select button.
    ''' </summary>
    Private Sub TextCompanyDirXsl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextCompanyDirXsl.TextChanged
        Try
            ToolTipLanguage.SetToolTip(TextCompanyDirXsl, TextCompanyDirXsl.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- changing company XSL directory operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the company XSL folder, starting from the current Text. A chosen path is written
    ''' only when it is non-empty and exists, and that write triggers the tooltip update.
    ''' </summary>
    Private Sub ButtonSelectCompanyXslDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectCompanyXslDir.Click
        Try
            logIt("Ask to select Company XSL directory")
            Dim strName As String = DialogMgnt.DialogFolderSelect(ToolTipLanguage.GetToolTip(ButtonSelectCompanyXslDir), Environment.SpecialFolder.DesktopDirectory, TextCompanyDirXsl.Text, True, logActivity)
            If Len(strName) > 0 AndAlso Directory.Exists(strName) Then TextCompanyDirXsl.Text = strName
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting company Xsl folder operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the invoice XSL folder named in Text, but only when that directory exists at click
    ''' time.
    ''' </summary>
    Private Sub TextInvoiceDirXsl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TextInvoiceDirXsl.LinkClicked
        Try
            If Directory.Exists(TextInvoiceDirXsl.Text) Then
                logIt("Opening of Xsl Invoice directory...")
                AppMgnt.OpenWithDefaultHandler(TextInvoiceDirXsl.Text)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- clicking invoice Xsl directory link operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the invoice folder Text into its tooltip on every change.
    ''' </summary>
    Private Sub TextInvoiceDirXsl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextInvoiceDirXsl.TextChanged
        Try
            ToolTipLanguage.SetToolTip(TextInvoiceDirXsl, TextInvoiceDirXsl.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- changing invoice XSL directory operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the invoice XSL folder with the button tooltip as caption and the desktop as root.
    ''' An empty result or one that is not an existing directory is ignored.
    ''' </summary>
    Private Sub ButtonSelectInvoiceXslDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectInvoiceXslDir.Click
        Try
            logIt("Ask to select Invoice XSL directory")
            Dim strName As String = DialogMgnt.DialogFolderSelect(ToolTipLanguage.GetToolTip(ButtonSelectInvoiceXslDir), Environment.SpecialFolder.DesktopDirectory, TextInvoiceDirXsl.Text, True, logActivity)
            If Len(strName) > 0 AndAlso Directory.Exists(strName) Then TextInvoiceDirXsl.Text = strName
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting invoice Xsl folder operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the product folder Text into its tooltip, including after
    ''' ButtonSelectProductXslDir_Click assigns a new folder.
    ''' </summary>
    Private Sub TextProductDirXsl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextProductDirXsl.TextChanged
        Try
            ToolTipLanguage.SetToolTip(TextProductDirXsl, TextProductDirXsl.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- changing Product XSL directory operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the product XSL folder, starting from the current Text. The choice is accepted only
    ''' if the directory exists, and assigning it refreshes the tooltip through TextChanged.
    ''' </summary>
    Private Sub ButtonSelectProductXslDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectProductXslDir.Click
        Try
            logIt("Ask to select Product XSL directory")
            Dim strName As String = DialogMgnt.DialogFolderSelect(ToolTipLanguage.GetToolTip(ButtonSelectProductXslDir), Environment.SpecialFolder.DesktopDirectory, TextProductDirXsl.Text, True, logActivity)
            If Len(strName) > 0 AndAlso Directory.Exists(strName) Then TextProductDirXsl.Text = strName
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- selecting Product Xsl folder operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

#End Region

#End Region

#Region "Category"

    ''' <summary>
    ''' Edits the contact categories. When the text box has entries, only those parsed entries are
    ''' offered and the defaults are not added; when it is empty, the default contact categories are
    ''' offered instead. For example, "Client;Supplier" offers two items, and confirming with only
    ''' Client ticked rewrites the box as "Client".
    ''' </summary>
    Private Sub ButtonUpdateContactCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdateContactCategory.Click
        Try
            Dim userCategory As New ClassCategory(logActivity, "Service")
            If Not userCategory Is Nothing Then
                Dim listCateg As List(Of String) = Nothing
                If Len(TextContactCategory.Text) > 0 Then
                    ' A Nothing result from StringToList is reported and ends the handler before
                    ' DisplaySelected is reached, so the text box keeps its value.
                    listCateg = ListMgnt.StringToList(TextContactCategory.Text, ";", True)
                    If listCateg Is Nothing Then
                        ErrorListMgnt.AddError("CTMpropertiesDlg- allocating category list operation failed.", True, False, True, True, TypeOfLog.Error)
                        Exit Sub
                    End If
                Else
                    listCateg = AddressBookMgnt.GetDefaultContactCategories()
                End If
                ' The text box is rewritten only when DisplaySelected returns True, so leaving the
                ' selection dialog any other way leaves the current list as typed.
                If userCategory.DisplaySelected(listCateg, LabelContactCategory.Text, Nothing) Then TextContactCategory.Text = ListMgnt.ListToString(userCategory.CategorySelected, ";")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- updating contact Categories operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the update button, this starts from the default contact categories and merges the
    ''' current text box entries into them through ListToList. The dialog therefore offers defaults
    ''' and existing entries together.
    ''' </summary>
    Private Sub ButtonLinkContactCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLinkContactCategory.Click
        Try
            Dim userCategory As New ClassCategory(logActivity, "Service")
            If Not userCategory Is Nothing Then
                ' When the text box is empty, the defaults are shown unchanged and no merge
                ' happens.
                Dim listCateg As List(Of String) = AddressBookMgnt.GetDefaultContactCategories()
                If Len(TextContactCategory.Text) > 0 Then
                    listCateg = ListMgnt.ListToList(listCateg, ListMgnt.StringToList(TextContactCategory.Text, ";", True), True, False)
                    ' If the merge returns Nothing, the error is logged and the handler exits
                    ' without opening the dialog.
                    If listCateg Is Nothing Then
                        ErrorListMgnt.AddError("CTMpropertiesDlg- allocating and adding category lists operation failed.", True, False, True, True, TypeOfLog.Error)
                        Exit Sub
                    End If
                End If
                ' The confirmed selection replaces the whole text box, so categories left unticked
                ' in the dialog drop out of it.
                If userCategory.DisplaySelected(listCateg, LabelContactCategory.Text, Nothing) Then TextContactCategory.Text = ListMgnt.ListToString(userCategory.CategorySelected, ";")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- adding default contact Categories operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the contact update handler but for companies. Existing text entries are offered
    ''' alone, and GetDefaultCompanyCategories is used only when the box is empty.
    ''' </summary>
    Private Sub ButtonUpdateCompanyCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdateCompanyCategory.Click
        Try
            Dim userCategory As New ClassCategory(logActivity, "Service")
            If Not userCategory Is Nothing Then
                Dim listCateg As List(Of String) = Nothing
                If Len(TextCompanyCategory.Text) > 0 Then
                    listCateg = ListMgnt.StringToList(TextCompanyCategory.Text, ";", True)
                    If listCateg Is Nothing Then
                        ErrorListMgnt.AddError("CTMpropertiesDlg- allocating category list operation failed.", True, False, True, True, TypeOfLog.Error)
                        Exit Sub
                    End If
                Else
                    listCateg = AddressBookMgnt.GetDefaultCompanyCategories()
                End If
                ' The company categories are rewritten as a ";"-joined string only after
                ' DisplaySelected returns True.
                If userCategory.DisplaySelected(listCateg, LabelCompanyCategory.Text, Nothing) Then TextCompanyCategory.Text = ListMgnt.ListToString(userCategory.CategorySelected, ";")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- updating company Categories operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Offers the default company categories merged with the entries already in the text box, so
    ''' defaults can be added back next to custom ones.
    ''' </summary>
    Private Sub ButtonLinkCompanyCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLinkCompanyCategory.Click
        Try
            Dim userCategory As New ClassCategory(logActivity, "Service")
            If Not userCategory Is Nothing Then
                Dim listCateg As List(Of String) = AddressBookMgnt.GetDefaultCompanyCategories()
                If Len(TextCompanyCategory.Text) > 0 Then
                    listCateg = ListMgnt.ListToList(listCateg, ListMgnt.StringToList(TextCompanyCategory.Text, ";", True), True, False)
                    If listCateg Is Nothing Then
                        ErrorListMgnt.AddError("CTMpropertiesDlg- allocating and adding category list operation failed.", True, False, True, True, TypeOfLog.Error)
                        Exit Sub
                    End If
                End If
                ' A confirmed dialog replaces the company text box with exactly the selected
                ' items, joined with ";".
                If userCategory.DisplaySelected(listCateg, LabelCompanyCategory.Text, Nothing) Then _
                    TextCompanyCategory.Text = ListMgnt.ListToString(userCategory.CategorySelected, ";")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- adding default company Categories operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Invoice counterpart of the update handler. The parsed text box entries take precedence, and
    ''' the default invoice categories fill in only when the box is empty.
    ''' </summary>
    Private Sub ButtonUpdateInvoiceCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdateInvoiceCategory.Click
        Try
            Dim userCategory As New ClassCategory(logActivity, "Service")
            If Not userCategory Is Nothing Then
                Dim listCateg As List(Of String) = Nothing
                If Len(TextInvoiceCategory.Text) > 0 Then
                    listCateg = ListMgnt.StringToList(TextInvoiceCategory.Text, ";", True)
                    If listCateg Is Nothing Then
                        ErrorListMgnt.AddError("CTMpropertiesDlg- allocating category list operation failed.", True, False, True, True, TypeOfLog.Error)
                        Exit Sub
                    End If
                Else
                    listCateg = AddressBookMgnt.GetDefaultInvoiceCategories()
                End If
                ' Leaves TextInvoiceCategory untouched unless the selection dialog returns True.
                If userCategory.DisplaySelected(listCateg, LabelInvoiceCategory.Text, Nothing) Then _
                    TextInvoiceCategory.Text = ListMgnt.ListToString(userCategory.CategorySelected, ";")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- updating invoice Categories operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Merges the default invoice categories with the current entries before showing the selection
    ''' dialog. The merged list, not just the text box, is what the user chooses from.
    ''' </summary>
    Private Sub ButtonLinkInvoiceCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLinkInvoiceCategory.Click
        Try
            Dim userCategory As New ClassCategory(logActivity, "Service")
            If Not userCategory Is Nothing Then
                Dim listCateg As List(Of String) = AddressBookMgnt.GetDefaultInvoiceCategories()
                If Len(TextInvoiceCategory.Text) > 0 Then
                    listCateg = ListMgnt.ListToList(listCateg, ListMgnt.StringToList(TextInvoiceCategory.Text, ";", True), True, False)
                    If listCateg Is Nothing Then
                        ErrorListMgnt.AddError("CTMpropertiesDlg- allocating and adding category list operation failed.", True, False, True, True, TypeOfLog.Error)
                        Exit Sub
                    End If
                End If
                ' Writes back only the ticked items. A merged default that is left unticked is not
                ' added to the invoice text box.
                If userCategory.DisplaySelected(listCateg, LabelInvoiceCategory.Text, Nothing) Then _
                    TextInvoiceCategory.Text = ListMgnt.ListToString(userCategory.CategorySelected, ";")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CTMpropertiesDlg- updating invoice Categories operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The help button's Tag holds the target opened by OpenWithDefaultHandler.
    ''' </summary>
    Private Sub ButtonHelpCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelpCategory.Click
        Try
            ' A button without a Tag is disabled on its first click, so later clicks cannot reach
            ' OpenWithDefaultHandler with no target.
            If ButtonHelpCategory.Tag Is Nothing Then
                ButtonHelpCategory.Enabled = False
                Exit Sub
            End If
            AppMgnt.OpenWithDefaultHandler(ButtonHelpCategory.Tag.ToString)
        Catch ex As Exception
            ' Unlike the other handlers in this form, this one passes False as AddError's second
            ' argument.
            ErrorListMgnt.AddError("CTMpropertiesDlg- accessing to category help window operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

#End Region

End Class
