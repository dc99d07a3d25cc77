Namespace LibraryGlobal

    ''' <summary>Options dialog of the export of records to a CSV or TSV file.</summary>
    Public Module ExportMgnt

        ''' <summary>
        ''' Window asking the options of an export: the categories to export, the file, CSV (with its separator) or TSV,
        ''' a header line, and whether to open the file afterwards. The choices are read from the properties after Display.
        ''' </summary>
        Public Class ExportDailogChoice
            Inherits Form

            ''' <summary>File chosen.</summary>
            Public Property FileExport As String = Nothing
            ''' <summary>Write a header line of the field names.</summary>
            Public Property addHeader As Boolean = True
            ''' <summary>Open the file once written.</summary>
            Public Property autoOpen As Boolean = False
            ''' <summary>Categories checked.</summary>
            Public Property CategoriesList As List(Of String) = Nothing
            ''' <summary>Separator of the CSV export.</summary>
            Public Property CSVexport As String = ";"
            ''' <summary>Tab separated export chosen.</summary>
            Public Property TSVexport As Boolean = False

            ''' <summary>
            ''' Display refills this list on each call, and CheckOnClick lets a single click tick or
            ''' untick a category.
            ''' </summary>
            Private ReadOnly ListCategories As New CheckedListBox With {.Name = "ListCategories", .Location = New Point(12, 28), .Size = New Size(220, 210), .CheckOnClick = True, .IntegralHeight = False}
            Private ReadOnly RadioCSV As New RadioButton With {.Name = "RadioCSV", .Location = New Point(248, 28), .Size = New Size(64, 22), .Text = "CSV", .Checked = True}
            ''' <summary>
            ''' The separator can be up to three characters; Display falls back to ";" when the box
            ''' is left empty.
            ''' </summary>
            Private ReadOnly TextSeparator As New TextBox With {.Name = "TextSeparator", .Location = New Point(318, 27), .Width = 40, .MaxLength = 3, .Text = ";"}
            ''' <summary>
            ''' Both radio buttons sit directly on the form, so checking one unchecks the other.
            ''' </summary>
            Private ReadOnly RadioTSV As New RadioButton With {.Name = "RadioTSV", .Location = New Point(248, 56), .AutoSize = True, .Text = "TSV"}
            Private ReadOnly CheckHeader As New CheckBox With {.Name = "CheckHeader", .Location = New Point(248, 92), .AutoSize = True, .Checked = True}
            Private ReadOnly CheckOpen As New CheckBox With {.Name = "CheckOpen", .Location = New Point(248, 120), .AutoSize = True}
            Private ReadOnly TextFile As New TextBox With {.Name = "TextFile", .Location = New Point(12, 252), .Width = 380}
            Private ReadOnly ButtonFile As New Button With {.Name = "ButtonFile", .Location = New Point(400, 250), .Size = New Size(32, 24), .Text = "..."}
            ''' <summary>The OK button (enabled once a file is given).</summary>
            Private ReadOnly OK_Button As New Button With {.Name = "OK_Button", .Location = New Point(256, 290), .Size = New Size(84, 26), .DialogResult = DialogResult.OK, .Enabled = False}
            Private ReadOnly Cancel_Button As New Button With {.Name = "Cancel_Button", .Location = New Point(348, 290), .Size = New Size(84, 26), .DialogResult = DialogResult.Cancel}

            ''' <summary>New export options window.</summary>
            Public Sub New(traceActivity As Boolean)
                FormBorderStyle = FormBorderStyle.FixedDialog
                MaximizeBox = False
                MinimizeBox = False
                ShowInTaskbar = False
                StartPosition = FormStartPosition.CenterScreen
                ClientSize = New Size(444, 328)
                ' Escape closes the window through Cancel_Button's DialogResult.Cancel.
                AcceptButton = OK_Button
                CancelButton = Cancel_Button
                CheckHeader.Text = DialogMgnt.GuiLabel(20, "Header line")
                CheckOpen.Text = DialogMgnt.GuiLabel(21, "Open the file")
                OK_Button.Text = DialogMgnt.GuiLabel(1, "OK")
                Cancel_Button.Text = DialogMgnt.GuiLabel(2, "Cancel")
                Controls.AddRange({New Label With {.Location = New Point(12, 8), .AutoSize = True, .Text = DialogMgnt.GuiLabel(22, "Categories")},
                                   ListCategories, RadioCSV, TextSeparator, RadioTSV, CheckHeader, CheckOpen,
                                   New Label With {.Location = New Point(12, 234), .AutoSize = True, .Text = DialogMgnt.GuiLabel(23, "File")},
                                   TextFile, ButtonFile, OK_Button, Cancel_Button})
                ' OK can be used only while the file box holds non-blank text. Because of this, an
                ' OK result always leaves FileExport non-empty. Setting the default path in
                ' Display also raises this event and enables OK.
                AddHandler TextFile.TextChanged, Sub() OK_Button.Enabled = Len(TextFile.Text.Trim) > 0
                ' CheckedChanged fires when TSV is checked and when it is unchecked, so this one
                ' handler covers both radio buttons. The separator box is disabled while TSV is
                ' chosen.
                AddHandler RadioTSV.CheckedChanged, Sub() TextSeparator.Enabled = RadioCSV.Checked
                AddHandler ButtonFile.Click, Sub()
                                                 ' The extension follows the format chosen at the
                                                 ' time of the click. The suggested name is the
                                                 ' current file text, otherwise the window title plus
                                                 ' the extension. For example, title "Contacts" with
                                                 ' TSV chosen suggests "Contacts.tsv".
                                                 Dim theExt As String = If(RadioTSV.Checked, "tsv", "csv")
                                                 Dim theFile As String = DialogMgnt.DialogFileSave(theExt.ToUpper, theExt, If(Len(TextFile.Text) > 0, TextFile.Text, Text & "." & theExt))
                                                 ' An empty result from the save dialog keeps the
                                                 ' current file text.
                                                 If Len(theFile) > 0 Then TextFile.Text = theFile
                                             End Sub
            End Sub

            ''' <summary>
            ''' Shows the window with theCategories (all checked at first); True when the user chose OK, the properties then hold the choices.
            ''' </summary>
            Public Function Display(theCategories As List(Of String), theTitle As String, theOwner As Object) As Boolean
                Try
                    Text = If(Len(theTitle) > 0, theTitle, Application.ProductName)
                    ' The list is cleared first so a reused window does not pile up entries. Empty
                    ' and duplicate category names are skipped, and every added category starts
                    ' checked.
                    ListCategories.Items.Clear()
                    If theCategories IsNot Nothing Then
                        For Each theCategory As String In theCategories
                            If Len(theCategory) > 0 AndAlso Not ListCategories.Items.Contains(theCategory) Then ListCategories.Items.Add(theCategory, True)
                        Next
                    End If
                    ' A default file is set only when the box is empty, so a second Display keeps
                    ' the path chosen before. The default always ends in ".csv", e.g. a title of
                    ' "Contacts" gives Contacts.csv in My Documents.
                    If Len(TextFile.Text) <= 0 Then TextFile.Text = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), If(Len(theTitle) > 0, theTitle, "Export") & ".csv")
                    ' When no dialog can be shown, the method returns False without showing the
                    ' window, and the properties keep their earlier values.
                    If Not DialogMgnt.CanShowDialog() Then Return False
                    ' An owner that is not an IWin32Window becomes Nothing, and the window is then
                    ' shown without an owner.
                    If ShowDialog(TryCast(theOwner, IWin32Window)) <> DialogResult.OK Then Return False
                    ' The properties are copied only after OK. On Cancel they keep the values from
                    ' an earlier Display or their initial values.
                    FileExport = TextFile.Text.Trim
                    TSVexport = RadioTSV.Checked
                    ' The separator is stored even when TSV is chosen; an empty box gives ";".
                    CSVexport = If(Len(TextSeparator.Text) > 0, TextSeparator.Text, ";")
                    addHeader = CheckHeader.Checked
                    autoOpen = CheckOpen.Checked
                    ' A new list is built on each OK, holding the checked categories in their
                    ' display order. It can be empty if the user unticked them all.
                    CategoriesList = New List(Of String)
                    For Each theCategory As Object In ListCategories.CheckedItems
                        CategoriesList.Add(theCategory.ToString)
                    Next
                    Return True
                Catch ex As Exception
                    ' Any failure is recorded in the error list and the method falls through to
                    ' return False.
                    ErrorListMgnt.AddError("ExportMgnt- displaying export options operation failed.|" & ex.Message)
                End Try
                Return False
            End Function

        End Class

    End Module

End Namespace
