' Extends XmlMgnt with three invoice operations that the user starts. DisplayXml writes one
' invoice to an Xml file through ClassInvoiceView. It can then reopen that file to pull out a logo
' and run web, custom and external-link checks on its /Invoice/ branch. DisplayColumns merges the
' caller's default columns with the stored ones, lets the user tick them in a checklist dialog and
' saves the choice. ExportToExcel shows an InvoiceTemplate dialog, copies the template, fills it
' through SetToExcelFile, and can convert the result to PDF and open it. Each one returns False on
' a failed guard or an exception.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports Thought.vCards
Imports LibraryGlobal
Imports LibraryGlobal.EncryptMgnt
Imports LibraryGlobal.StringMgnt
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.TypeMgnt
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.ProgressBarMgnt
Imports LibraryGlobal.AppMgnt
Imports LibraryGlobal.WebMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.WinApiStuff
Imports LibraryGlobal.CustomActionMgnt
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryOfficeConverter

Partial Public Module InvoiceMgnt

    Partial Public Class ClassInvoiceDB
        Inherits LibraryGlobal.XmlDataMgnt.XmlMgnt

        ''' <summary>
        ''' Returns True once the invoice node is written, even if the later logo or link steps only
        ''' log. theDir is joined directly to the file names, so it must already end with a path
        ''' separator.
        ''' </summary>
        Public Function DisplayXml(ByVal idInvoice As Long, ByVal theDir As String, Optional ByVal theXMLfile As String = "InvoiceNode.xml", Optional ByVal theLogoFile As String = Nothing, Optional ByVal simplyOutput As Boolean = False, Optional ByVal displayPrivate As Boolean = True) As Boolean

            DisplayXml = False
            Dim theInvoice As ClassInvoiceView = Nothing

            Try

                ' Exit Try leaves with the preset False, so an id of zero or less, or an empty
                ' directory or file name, does nothing.
                If idInvoice <= 0 Then Exit Try
                If Len(theDir) <= 0 Then Exit Try
                If Len(theXMLfile) <= 0 Then Exit Try

                theInvoice = New ClassInvoiceView(logActivity)
                If theInvoice Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new Invoice object to push it to Xml file.|" & theXMLfile, True, False, True, True, TypeOfLog.Activity)
                    Exit Try
                End If

                ' Save to Xml file
                If Not theInvoice.WriteXmlNodeToFile(Me, idInvoice, theDir & theXMLfile, XmlInvoices, simplyOutput, displayPrivate) Then
                    ' With displayPrivate False the failure is not reported, but the function
                    ' still returns False.
                    If displayPrivate Then AddError(InfoLabel & "- unable to write object from Xml Invoice values with this Id.|" & idInvoice, False, False, True, True, TypeOfLog.Activity)
                    Exit Try
                End If
                If Len(theLogoFile) > 0 Then
                    ' The previous logo file is deleted first, so a logo left from an earlier run
                    ' never stays behind when SaveLogo finds none.
                    If File.Exists(theDir & theLogoFile) Then File.Delete(theDir & theLogoFile)

                    ' Reopens the file just written so the logo and links can be read from the
                    ' saved invoice node.
                    Dim theXmlDoc As New XmlMgnt(theDir & theXMLfile, False, Nothing, "Root", False, Nothing, False, Nothing, True)
                    If theXmlDoc Is Nothing Then
                        logIt("Unable to create Xml Invoice file: " & theDir & theXMLfile, False, False, EventLogEntryType.Information)
                    Else
                        ' The logo, web, custom and external-link steps all use this same branch,
                        ' so changing it affects every one of them.
                        Dim theXmlBranch As String = "/Invoice/"
                        ' saving logo file
                        If Not theXmlDoc.SaveLogo(theXmlBranch, theDir & theLogoFile) Then
                            logIt("No Invoice logo in Xml data", False, False, EventLogEntryType.Information)
                        End If
                        theXmlDoc.CheckWeb(theXmlBranch)
                        theXmlDoc.CheckCustom(theXmlBranch, "Customs")
                        If Not CheckXmlExternalLinks(theXmlDoc, theXmlBranch) Then
                            logIt("No Invoice external links in Xml data: " & theXmlBranch, False, False, EventLogEntryType.Information)
                        End If
                    End If
                End If

                Return True

            Catch ex As Exception
                AddError(InfoLabel & "- writing Xml Invoice object operation failed: " & idInvoice & "|" & ex.Message, False, False, True, True, TypeOfLog.Activity)
            Finally
                ' Runs on every path, so the view object is released whether the write succeeded
                ' or failed.
                theInvoice = Nothing
            End Try

        End Function
        ''' <summary>
        ''' Builds the checklist contents from two sources. Caller defaults come first and keep
        ''' their own ticked state. Every column stored under branchPath is then added as ticked, or
        ''' forced to ticked if it already exists. Example: defaults {A: False, B: False} and stored
        ''' {"c1": "B"} give {A: False, B: True}. Returns True only if the dialog is accepted and
        ''' SetXmlColumns succeeds.
        ''' </summary>
        Public Function DisplayColumns(Optional ByVal theDefaultCol As Dictionary(Of String, Boolean) = Nothing, Optional ByVal branchPath As String = "Columns", Optional ByVal theTitleInfo As String = Nothing) As Boolean

            DisplayColumns = False

            Try

                Dim theXmlCol As New Dictionary(Of String, Boolean)
                If theXmlCol Is Nothing Then
                    logIt("Unable to allocate memory to display Billing columns selection: " & branchPath, False, False, EventLogEntryType.Information)
                    Exit Try
                End If
                ' column value to load in the combo box
                If theDefaultCol IsNot Nothing Then
                    For Each key As String In theDefaultCol.Keys
                        theXmlCol.Add(key, theDefaultCol(key))
                    Next
                End If
                Dim allColumns As Dictionary(Of String, String) = GetXmlColumns(branchPath)
                If allColumns IsNot Nothing Then
                    For Each key As String In allColumns.Keys
                        ' The values of the stored dictionary, not its keys, are used as the
                        ' column names.
                        If Not theXmlCol.ContainsKey(allColumns(key).ToString) Then
                            theXmlCol.Add(allColumns(key).ToString, True)
                        Else
                            theXmlCol(allColumns(key).ToString) = True
                        End If
                    Next
                End If

                ' A negative dialog result skips saving, and the function returns False.
                If DialogCheckList(theXmlCol, theTitleInfo, Nothing, False, True, False, Nothing, Nothing) >= 0 Then

                    Call Busy(Nothing, False, False)

                    ' The merged dictionary, with the user's ticks, is written back to the same
                    ' branch it was read from.
                    DisplayColumns = SetXmlColumns(theXmlCol, branchPath)

                End If

            Catch ex As Exception
                AddError(InfoLabel & "- unable to display Invoice columns list: " & branchPath & "|" & ex.Message, False, False, True, True, TypeOfLog.Activity)
            End Try

        End Function
        ''' <summary>
        ''' The dialog gets Not directExport. When directExport is False, pressing OK returns True
        ''' without any copying or filling in this method. Any other dialog result, a missing Excel,
        ''' or a failed copy returns False.
        ''' </summary>
        Public Function ExportToExcel(Optional theID As String = Nothing, Optional directExport As Boolean = False, Optional defaultDirDestination As String = Nothing, Optional openTheResult As Boolean = True) As Boolean

            ExportToExcel = False
            Dim theTemplate As InvoiceTemplate = Nothing

            Try

                theTemplate = New InvoiceTemplate(Not directExport, logActivity, False, Nothing, Nothing, defaultDirDestination)
                If theTemplate Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new template dialog to export MS Excel file.|" & defaultDirDestination, False, False, True, True, TypeOfLog.Activity)
                    Exit Try
                End If

                Dim theHelpFile As String = Nothing
                ' The help link is only set for French, so in other languages the help button
                ' stays as the dialog built it.
                If isFrenchLanguage(False) Then
                    theHelpFile = "https://" & GetMessage(eMsg.ProjectURL, Nothing) & "/ContactManager/invoiceExcel.html"
                End If
                If Len(theHelpFile) > 0 Then
                    theTemplate.ButtonHelp.Tag = theHelpFile
                    theTemplate.ButtonHelp.Visible = True
                End If

                If theTemplate.ShowDialog() <> DialogResult.OK Then Exit Try

                ' Checked only after the user accepts the dialog, so Excel is not needed just to
                ' cancel.
                If Not ExcelIsInstalled() Then
                    DialogMessageLong("Unable to export Invoice data." & vbCrLf & "Microsoft Excel application is not installed. Please install it before.", Nothing, 0, False)
                    Exit Try
                End If
                If directExport Then

                    ' The copy target is the file that SetToExcelFile fills next, so a failed copy
                    ' stops the export before any data is written.
                    If Not CopyTheFile(theTemplate.TextTemplateFile.Text, theTemplate.TextDestinationFile.Text, False, True, "sav") Then
                        AddError(InfoLabel & "- unable to copy template document to build new MS Excel file.|" & theTemplate.TextDestinationFile.Text, False, False, True, True, TypeOfLog.Activity)
                        Exit Try
                    End If

                    ' The fourth argument is the inverse of the PDF checkbox.
                    If SetToExcelFile(theID, theTemplate.TextDestinationFile.Text, theTemplate, Not theTemplate.CheckConvertToPdf.Checked) Then
                        Dim theResult As String = theTemplate.TextDestinationFile.Text
                        ExportToExcel = True
                        If theTemplate.CheckConvertToPdf.Checked Then
                            ' The PDF goes in the same folder as the Excel file, named with
                            ' StrBefore's result plus ".pdf". For example, "Invoice.xlsx" becomes
                            ' "Invoice.pdf".
                            Dim newPdfFile As String = CheckPath(Path.GetDirectoryName(theResult), False, Nothing) & StrBefore(Path.GetFileName(theResult), ".") & ".pdf"
                            Dim theProcessConverter As New DocumentConverterFactory
                            If theProcessConverter IsNot Nothing Then
                                Dim theConverter As IConverter = theProcessConverter.getConverter(ConversionType.MSoffice)
                                If theConverter IsNot Nothing Then
                                    ' A return of 0 counts as success, and the PDF becomes the
                                    ' file to open. On any other value the Excel file is opened
                                    ' instead, and the export still returns True.
                                    If theConverter.MSofficeConvert(theResult, newPdfFile, ContentType.Excel) = 0 Then
                                        theResult = newPdfFile
                                        logIt("Building PDF file from MS Excel operation successeded: " & newPdfFile, False, False, EventLogEntryType.Information)
                                    Else
                                        AddError(InfoLabel & "- converting the new MS Excel file to PDF operatoin failed.|" & newPdfFile, False, False, True, True, TypeOfLog.Activity)
                                    End If
                                    theConverter = Nothing
                                End If
                                theProcessConverter = Nothing
                            End If
                        End If
                        If openTheResult Then AppMgnt.OpenWithDefaultHandler(theResult)
                    End If
                Else
                    ' Non-direct mode: after the dialog is accepted and Excel is found, success is
                    ' reported without copying or filling any file.
                    ExportToExcel = True
                End If

            Catch ex As Exception
                AddError(InfoLabel & "- exporting Invoice to MS Excel operation failed.|" & ex.Message, True, False, True, True, TypeOfLog.Activity)
            Finally
                ' Dispose runs on every exit path, including cancel and exceptions, so the
                ' dialog's resources are always released.
                If theTemplate IsNot Nothing Then theTemplate.Dispose()
                theTemplate = Nothing
            End Try

        End Function

    End Class

End Module
