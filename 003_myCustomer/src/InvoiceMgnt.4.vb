' Exports one stored invoice into an existing Excel workbook that serves as a layout, then
' optionally opens the result. SetToExcelFile loads the invoice by ID into a ClassInvoiceView,
' starts Excel through COM interop and opens the target workbook. It then writes each field the
' template has checked into the cell named by that field's column and row text boxes: header
' fields first, then the three address blocks, the product lines from a data table, and the tax
' and cost figures. The workbook is saved after the product lines and again at the end. The local
' mErrNo marker records how far the export got for every error message, and the Finally block
' closes Excel and releases whichever COM objects were created before the file is handed to the
' system opener.
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports LibraryGlobal
Imports LibraryGlobal.ListViewMgnt

Partial Public Module InvoiceMgnt
#Region "Class Invoice DB"
    Partial Public Class ClassInvoiceDB
        Inherits XmlDataMgnt.XmlMgnt
#Region "Excel"
        ''' <summary>
        ''' Returns True only when every write and the final save succeed; any guard failure or
        ''' exception leaves the False set on the next line. For each field, theTemplate supplies a
        ''' check box that enables it and two text boxes giving the column letters and the row
        ''' number. openTheResult controls only the last step, opening the file, which runs whenever
        ''' the file exists, even after a failure.
        ''' </summary>
        Public Function SetToExcelFile(ByVal theID As String, ByVal theExcelFile As String, ByVal theTemplate As InvoiceTemplate, Optional ByVal openTheResult As Boolean = True) As Boolean
            SetToExcelFile = False
            '------------------------------------------------------------------------------------
            Dim mErrNo As Integer = 0
            Dim objInvoice As ClassInvoiceView = Nothing
            '------------------------------------------------------------------------------------
            Try
                ' Len returns 0 for Nothing as well as for an empty string, so a missing ID or
                ' path stops here just as a blank one does. The method leaves without logging
                ' anything and returns False.
                If Len(theID) <= 0 Or Len(theExcelFile) <= 0 Or theTemplate Is Nothing Then Exit Function
                '------------------------------------------------------------------------------------
                mErrNo = InvoiceStatusLanguageIndex
                ' langIndex is an offset added to the numeric document type to pick the type
                ' label. With an offset of 10, a document type of 2 would read label 12.
                Dim langIndex As Integer = InvoiceTypeLanguageIndex
                '------------------------------------------------------------------------------------
                objInvoice = New ClassInvoiceView(logActivity)
                If objInvoice Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Invoice object to export it to MS Excel file.|" & theExcelFile,,,, True)
                    Exit Function
                Else
                    mErrNo = 30
                    '------------------------------------------------------------------------------------
                    If Not objInvoice.SetFromXml(Me, theID, XmlInvoices) Then
                        ErrorListMgnt.AddError(InfoLabel & "- unable to intialize Invoice object from ID.|" & theID,,,, True)
                        Exit Function
                    End If
                End If
                '------------------------------------------------------------------------------------
                '------------------------------------------------------------------------------------
                '------------------------------------------------------------------------------------
                Dim xlsApp As Excel.Application
                Dim xlsDoc As Excel.Workbook
                Dim xlsSheet As Excel.Worksheet
                '------------------------------------------------------------------------------------
                '------------------------------------------------------------------------------------
                xlsApp = Nothing
                xlsDoc = Nothing
                xlsSheet = Nothing
                '------------------------------------------------------------------------------------
                Try
                    ' A new, separate Excel instance is started for each export. When Excel cannot
                    ' be created through COM, the failure arrives as a COMException and is handled
                    ' by the first Catch below.
                    xlsApp = New Excel.Application()
                    If xlsApp Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- unable to allocate Excel object.|Exporting to Excel file operation stopped.",,,, True)
                        Exit Try
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 40
                    ' Alerts are turned off so that the SaveAs below, which targets the path that
                    ' was just opened, and the later saves do not wait on a prompt that nobody
                    ' will answer.
                    xlsApp.AlertBeforeOverwriting = False
                    xlsApp.DisplayAlerts = False
                    '------------------------------------------------------------------------------------
                    xlsDoc = xlsApp.Workbooks.Open(theExcelFile)
                    If xlsDoc Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- unable to open existing Excel file.|Exporting to Excel file operation stopped.",,,, True)
                        Exit Try
                    End If
                    ' The workbook is saved once under its own path before any cell is written;
                    ' the plain Save calls later write the filled content back to that same file.
                    xlsDoc.SaveAs(theExcelFile)
                    ' Every write below goes to whichever sheet is active when the workbook opens,
                    ' not to a sheet chosen by name.
                    xlsSheet = xlsApp.ActiveSheet
                    '------------------------------------------------------------------------------------
                    mErrNo = 50
                    '------------------------------------------------------------------------------------
                    If theTemplate.CheckType.Checked Then
                        ' Each field cell is addressed by joining the column text and the row
                        ' text, so column "B" and row "12" give "B12", and the range from that
                        ' address to itself is a single cell. The label index is the numeric
                        ' document type plus langIndex.
                        xlsSheet.Range(theTemplate.TextColType.Text & theTemplate.TextRowType.Text, theTemplate.TextColType.Text & theTemplate.TextRowType.Text).Value = LanguageMgnt.GetClassLabel(XmlInvoiceDB, CInt(objInvoice.DocumentType) + langIndex)
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 51
                    ' The date is written as text in the current culture's short date format, not
                    ' as an Excel date value. Because And does not short-circuit, IsDate is
                    ' evaluated even when the box is unchecked.
                    If theTemplate.CheckDate.Checked And IsDate(objInvoice.OfficialDate) Then
                        xlsSheet.Range(theTemplate.TextColDate.Text & theTemplate.TextRowDate.Text, theTemplate.TextColDate.Text & theTemplate.TextRowDate.Text).Value = objInvoice.OfficialDate.ToShortDateString
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 52
                    ' Empty notes leave the template cell untouched instead of clearing it.
                    If theTemplate.CheckNotes.Checked And Len(objInvoice.Notes) > 0 Then
                        xlsSheet.Range(theTemplate.TextColNotes.Text & theTemplate.TextRowNotes.Text, theTemplate.TextColNotes.Text & theTemplate.TextRowNotes.Text).Value = objInvoice.Notes
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 53
                    ' Unlike the notes, the title is written even when it is empty, which blanks
                    ' whatever the template cell held.
                    If theTemplate.CheckTitle.Checked Then
                        xlsSheet.Range(theTemplate.TextColTitle.Text & theTemplate.TextRowTitle.Text, theTemplate.TextColTitle.Text & theTemplate.TextRowTitle.Text).Value = objInvoice.Title
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 54
                    ' The document ID and the internal reference are written unchanged, each under
                    ' its own check box.
                    If theTemplate.CheckNumber.Checked Then
                        xlsSheet.Range(theTemplate.TextColNumber.Text & theTemplate.TextRowNumber.Text, theTemplate.TextColNumber.Text & theTemplate.TextRowNumber.Text).Value = objInvoice.DocumentId
                    End If
                    If theTemplate.CheckReference.Checked Then
                        xlsSheet.Range(theTemplate.TextColReference.Text & theTemplate.TextRowReference.Text, theTemplate.TextColReference.Text & theTemplate.TextRowReference.Text).Value = objInvoice.InternalRef
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 55
                    ' Addresses is a keyed collection of ListViewStore objects. Each store is
                    ' rendered into a scratch ListView and flattened into a single multi-line
                    ' string for one cell.
                    If objInvoice.Addresses IsNot Nothing Then
                        Dim objAddressStore As ListViewStore = Nothing
                        Dim aName As String = Nothing
                        Dim aAddress As String = Nothing
                        Dim aGeneral As String = Nothing
                        Dim aAddress1 As String = Nothing
                        '------------------------------------------------------------------------------------
                        Dim objListView As New ListView
                        '------------------------------------------------------------------------------------
                        mErrNo = 60
                        For Each key As String In objInvoice.Addresses.Keys
                            '------------------------------------------------------------------------------------
                            aName = Nothing
                            aAddress = Nothing
                            aGeneral = Nothing
                            '------------------------------------------------------------------------------------
                            objAddressStore = objInvoice.Addresses.Item(key)
                            '------------------------------------------------------------------------------------
                            mErrNo = 601
                            ' A key whose store is Nothing or has no Items collection is skipped
                            ' entirely, so its template cell keeps its previous content.
                            If objAddressStore IsNot Nothing AndAlso objAddressStore.Items IsNot Nothing Then
                                '------------------------------------------------------------------------------------
                                mErrNo = 602
                                ' SetTo fills the list view with grouped items. Only items in the
                                ' groups "Identity" and "Address" are used, and items with empty
                                ' text are skipped.
                                If objInvoice.Addresses.Item(key).SetTo(objListView) Then
                                    '------------------------------------------------------------------------------------
                                    mErrNo = 603
                                    ' Identity items are joined with a leading space each, while
                                    ' Address items are joined with line breaks between them and
                                    ' no break before the first.
                                    For Each objListViewItem As ListViewItem In objListView.Items
                                        '------------------------------------------------------------------------------------
                                        If Len(objListViewItem.Text) > 0 Then
                                            '------------------------------------------------------------------------------------
                                            Select Case objListViewItem.Group.Name
                                                '------------------------------------------------------------------------------------
                                                Case "Identity"
                                                    '------------------------------------------------------------------------------------
                                                    aName &= " " & objListViewItem.Text
                                                    '------------------------------------------------------------------------------------
                                                Case "Address"
                                                    '------------------------------------------------------------------------------------
                                                    aGeneral &= If(Len(aGeneral) > 0, vbNewLine, "") & objListViewItem.Text
                                                    '------------------------------------------------------------------------------------
                                            End Select
                                        End If
                                        '------------------------------------------------------------------------------------
                                    Next
                                    '------------------------------------------------------------------------------------
                                    mErrNo = 604
                                    ' For Identity items "Name1" and "Name2" and Address items
                                    ' "Street" and "Town", aName is " Name1 Name2" and aGeneral is
                                    ' "Street", a newline, then "Town". The result is "Name1
                                    ' Name2" on the first line, followed by "Street" and "Town".
                                    ' With no Address items the result is just the trimmed name.
                                    aAddress1 = Trim(aName) & If(Len(aGeneral) > 0, vbNewLine & aGeneral.Trim, "")
                                    '------------------------------------------------------------------------------------
                                    Select Case key
                                        '------------------------------------------------------------------------------------
                                        Case XmlShipper
                                            '------------------------------------------------------------------------------------
                                            mErrNo = 6041
                                            ' Only the keys XmlShipper, XmlRecipient and
                                            ' XmlDelivry are placed. A store under any other key
                                            ' is flattened, but its text is not written anywhere.
                                            If theTemplate.CheckShipper.Checked Then
                                                xlsSheet.Range(theTemplate.TextColShipper.Text & theTemplate.TextRowShipper.Text, theTemplate.TextColShipper.Text & theTemplate.TextRowShipper.Text).Value = aAddress1
                                            End If
                                        Case XmlRecipient
                                            '------------------------------------------------------------------------------------
                                            mErrNo = 6042
                                            If theTemplate.CheckRecipient.Checked Then
                                                xlsSheet.Range(theTemplate.TextColRecipient.Text & theTemplate.TextRowRecipient.Text, theTemplate.TextColRecipient.Text & theTemplate.TextRowRecipient.Text).Value = aAddress1
                                            End If
                                        Case XmlDelivry
                                            '------------------------------------------------------------------------------------
                                            mErrNo = 6043
                                            If theTemplate.CheckDelivry.Checked Then
                                                xlsSheet.Range(theTemplate.TextColDelivry.Text & theTemplate.TextRowDelivry.Text, theTemplate.TextColDelivry.Text & theTemplate.TextRowDelivry.Text).Value = aAddress1
                                            End If
                                            '------------------------------------------------------------------------------------
                                    End Select
                                    '------------------------------------------------------------------------------------
                                End If
                                '------------------------------------------------------------------------------------
                            End If
                            '------------------------------------------------------------------------------------
                        Next
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 70
                    '------------------------------------------------------------------------------------
                    xlsSheet.Name = LanguageMgnt.GetClassTitle(XmlInvoiceDB)
                    ' The sheet is first named with the class title. The invoice title replaces
                    ' that name only when the title is not already written into a cell and is not
                    ' empty. Excel raises an error for sheet names it does not accept, such as
                    ' names longer than 31 characters, and that error is reported through the
                    ' Catch blocks with marker 70.
                    If Not theTemplate.CheckTitle.Checked And Len(objInvoice.Title) > 0 Then
                        xlsSheet.Name = objInvoice.Title
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 71
                    ' Product lines are written one per sheet row, starting at the row given in
                    ' TextRowProductStart. The text is converted to Integer implicitly, so a
                    ' non-numeric entry throws and is reported by the general Catch.
                    If theTemplate.CheckStartProduct.Checked And objInvoice.ProductService IsNot Nothing Then
                        Dim nSheetRows As Integer = theTemplate.TextRowProductStart.Text
                        '------------------------------------------------------------------------------------
                        mErrNo = 72
                        ' Table columns are read by position: 3 reference, 4 designation, 5 code,
                        ' 6 quantity, 7 price, 8 discount, 9 tax and 13 description. Quantity and
                        ' price are written as Double and discount and tax as Decimal, so those
                        ' cells hold numbers rather than text.
                        For Each objRow As DataRow In objInvoice.ProductService.Rows
                            '------------------------------------------------------------------------------------
                            mErrNo = -1
                            ' Inside the loop the marker is -1, so a failure on any product line
                            ' reports -1 rather than identifying the field or row.
                            If theTemplate.CheckColProductRef.Checked Then
                                xlsSheet.Range(theTemplate.TextColProductRef.Text & nSheetRows, theTemplate.TextColProductRef.Text & nSheetRows).Value = objRow.Item(3)
                            End If
                            If theTemplate.CheckColProductDesignation.Checked Then
                                xlsSheet.Range(theTemplate.TextColProductDesignation.Text & nSheetRows, theTemplate.TextColProductDesignation.Text & nSheetRows).Value = objRow.Item(4).ToString
                            End If
                            If theTemplate.CheckColProductCode.Checked Then
                                xlsSheet.Range(theTemplate.TextColProductCode.Text & nSheetRows, theTemplate.TextColProductCode.Text & nSheetRows).Value = objRow.Item(5).ToString
                            End If
                            If theTemplate.CheckColProductQuantity.Checked Then
                                xlsSheet.Range(theTemplate.TextColProductQuantity.Text & nSheetRows, theTemplate.TextColProductQuantity.Text & nSheetRows).Value = CDbl(objRow.Item(6))
                            End If
                            If theTemplate.CheckColProductPrice.Checked Then
                                xlsSheet.Range(theTemplate.TextColProductPrice.Text & nSheetRows, theTemplate.TextColProductPrice.Text & nSheetRows).Value = CDbl(objRow.Item(7))
                            End If
                            If theTemplate.CheckColProductDiscount.Checked Then
                                xlsSheet.Range(theTemplate.TextColProductDiscount.Text & nSheetRows, theTemplate.TextColProductDiscount.Text & nSheetRows).Value = CDec(objRow.Item(8))
                            End If
                            If theTemplate.CheckColProductTax.Checked Then
                                xlsSheet.Range(theTemplate.TextColProductTax.Text & nSheetRows, theTemplate.TextColProductTax.Text & nSheetRows).Value = CDec(objRow.Item(9))
                            End If
                            If theTemplate.CheckColProductDescription.Checked Then
                                ' The description is appended to any text already in the cell with
                                ' a separating space, so preset template text stays as a prefix.
                                ' An empty cell reads as Nothing, whose Len is 0, and receives the
                                ' description alone.
                                If Len(xlsSheet.Range(theTemplate.TextColProductDescription.Text & nSheetRows, theTemplate.TextColProductDescription.Text & nSheetRows).Value) > 0 Then
                                    xlsSheet.Range(theTemplate.TextColProductDescription.Text & nSheetRows, theTemplate.TextColProductDescription.Text & nSheetRows).Value = xlsSheet.Range(theTemplate.TextColProductDescription.Text & nSheetRows, theTemplate.TextColProductDescription.Text & nSheetRows).Value.ToString & " " & objRow.Item(13).ToString
                                Else
                                    xlsSheet.Range(theTemplate.TextColProductDescription.Text & nSheetRows, theTemplate.TextColProductDescription.Text & nSheetRows).Value = objRow.Item(13).ToString
                                End If
                            End If
                            ' The row advances after each line. With start 20 and end 22, lines go
                            ' to rows 20, 21 and 22; after the third line the counter reaches 23,
                            ' so the sheet is renamed "Page #1" and the loop stops, even when
                            ' there were exactly three lines. Any further lines are not written.
                            nSheetRows += 1
                            If nSheetRows > theTemplate.TextRowProductEnd.Text Then
                                xlsSheet.Name = "Page #1"
                                Exit For
                            End If
                        Next
                    End If
                    '------------------------------------------------------------------------------------
                    xlsDoc.Save()
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                    mErrNo = 73
                    ' From here on, each cost figure is written as either its Percent or its
                    ' Amount, chosen by PercentPriority. Items that are Nothing or unchecked leave
                    ' their cell as it was. These writes come after the first save and are kept
                    ' only by the save at the end.
                    If theTemplate.CheckVAT1.Checked And objInvoice.SpecificTax1 IsNot Nothing Then
                        If objInvoice.SpecificTax1.PercentPriority Then
                            xlsSheet.Range(theTemplate.TextColVAT1.Text & theTemplate.TextRowVAT1.Text, theTemplate.TextColVAT1.Text & theTemplate.TextRowVAT1.Text).Value = objInvoice.SpecificTax1.Percent
                        Else
                            xlsSheet.Range(theTemplate.TextColVAT1.Text & theTemplate.TextRowVAT1.Text, theTemplate.TextColVAT1.Text & theTemplate.TextRowVAT1.Text).Value = objInvoice.SpecificTax1.Amount
                        End If
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 74
                    If theTemplate.CheckVAT2.Checked And objInvoice.SpecificTax2 IsNot Nothing Then
                        If objInvoice.SpecificTax2.PercentPriority Then
                            xlsSheet.Range(theTemplate.TextColVAT2.Text & theTemplate.TextRowVAT2.Text, theTemplate.TextColVAT2.Text & theTemplate.TextRowVAT2.Text).Value = objInvoice.SpecificTax2.Percent
                        Else
                            xlsSheet.Range(theTemplate.TextColVAT2.Text & theTemplate.TextRowVAT2.Text, theTemplate.TextColVAT2.Text & theTemplate.TextRowVAT2.Text).Value = objInvoice.SpecificTax2.Amount
                        End If
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 75
                    If theTemplate.CheckVAT3.Checked And objInvoice.SpecificTax3 IsNot Nothing Then
                        If objInvoice.SpecificTax3.PercentPriority Then
                            xlsSheet.Range(theTemplate.TextColVAT3.Text & theTemplate.TextRowVAT3.Text, theTemplate.TextColVAT3.Text & theTemplate.TextRowVAT3.Text).Value = objInvoice.SpecificTax3.Percent
                        Else
                            xlsSheet.Range(theTemplate.TextColVAT3.Text & theTemplate.TextRowVAT3.Text, theTemplate.TextColVAT3.Text & theTemplate.TextRowVAT3.Text).Value = objInvoice.SpecificTax3.Amount
                        End If
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 76
                    If theTemplate.CheckInsurrance.Checked And objInvoice.Insurrance IsNot Nothing Then
                        If objInvoice.Insurrance.PercentPriority Then
                            xlsSheet.Range(theTemplate.TextColInsurrance.Text & theTemplate.TextRowInsurrance.Text, theTemplate.TextColInsurrance.Text & theTemplate.TextRowInsurrance.Text).Value = objInvoice.Insurrance.Percent
                        Else
                            xlsSheet.Range(theTemplate.TextColInsurrance.Text & theTemplate.TextRowInsurrance.Text, theTemplate.TextColInsurrance.Text & theTemplate.TextRowInsurrance.Text).Value = objInvoice.Insurrance.Amount
                        End If
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 77
                    If theTemplate.CheckDelivryCost.Checked And objInvoice.Delivry IsNot Nothing Then
                        If objInvoice.Delivry.PercentPriority Then
                            xlsSheet.Range(theTemplate.TextColDelivryCost.Text & theTemplate.TextRowDelivryCost.Text, theTemplate.TextColDelivryCost.Text & theTemplate.TextRowDelivryCost.Text).Value = objInvoice.Delivry.Percent
                        Else
                            xlsSheet.Range(theTemplate.TextColDelivryCost.Text & theTemplate.TextRowDelivryCost.Text, theTemplate.TextColDelivryCost.Text & theTemplate.TextRowDelivryCost.Text).Value = objInvoice.Delivry.Amount
                        End If
                    End If
                    ' The delivery tax is written only as a percent; unlike the other figures,
                    ' there is no PercentPriority choice for it.
                    If theTemplate.CheckDelivryTax.Checked And objInvoice.DelivryTax IsNot Nothing Then
                        xlsSheet.Range(theTemplate.TextColDelivryTax.Text & theTemplate.TextRowDelivryTax.Text, theTemplate.TextColDelivryTax.Text & theTemplate.TextRowDelivryTax.Text).Value = objInvoice.DelivryTax.Percent
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 78
                    If theTemplate.CheckCost.Checked And objInvoice.Service IsNot Nothing Then
                        If objInvoice.Service.PercentPriority Then
                            xlsSheet.Range(theTemplate.TextColCost.Text & theTemplate.TextRowCost.Text, theTemplate.TextColCost.Text & theTemplate.TextRowCost.Text).Value = objInvoice.Service.Percent
                        Else
                            xlsSheet.Range(theTemplate.TextColCost.Text & theTemplate.TextRowCost.Text, theTemplate.TextColCost.Text & theTemplate.TextRowCost.Text).Value = objInvoice.Service.Amount
                        End If
                    End If
                    '------------------------------------------------------------------------------------
                    mErrNo = 79
                    If theTemplate.CheckDeposit.Checked And objInvoice.Deposit IsNot Nothing Then
                        If objInvoice.Deposit.PercentPriority Then
                            xlsSheet.Range(theTemplate.TextColDeposit.Text & theTemplate.TextRowDeposit.Text, theTemplate.TextColDeposit.Text & theTemplate.TextRowDeposit.Text).Value = objInvoice.Deposit.Percent
                        Else
                            xlsSheet.Range(theTemplate.TextColDeposit.Text & theTemplate.TextRowDeposit.Text, theTemplate.TextColDeposit.Text & theTemplate.TextRowDeposit.Text).Value = objInvoice.Deposit.Amount
                        End If
                    End If
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                    mErrNo = 80
                    ' This final save is the last step of the export; only after it succeeds does
                    ' the function report True.
                    xlsDoc.Save()
                    '------------------------------------------------------------------------------------
                    SetToExcelFile = True
                    '------------------------------------------------------------------------------------
                Catch ex As System.Runtime.InteropServices.COMException
                    ' Two COM error codes get their own messages, the first about Excel not being
                    ' installed and the second about the sheet row limit. Any other COM error is
                    ' logged with its code, its message and the progress marker.
                    If ex.ErrorCode = -2147221164 Then
                        ErrorListMgnt.AddError(InfoLabel & "- building error: please install Microsoft Office Excel to use the export to Excel feature.|" & mErrNo)
                    ElseIf ex.ErrorCode = -2146827284 Then
                        ErrorListMgnt.AddError(InfoLabel & "- building error: MS Excel allows only 65,536 maximum rows in a sheet.|" & mErrNo,,,, True)
                    Else
                        ErrorListMgnt.AddError(InfoLabel & "- building Invoice to Excel document operation failed: ERR-#" & mErrNo & ". Line: " & VB.vbNewLine & ". Error: " & ex.ErrorCode & "|" & ex.Message,,,, True)
                    End If
                Catch ex As Exception
                    ' Any other exception, including a failed conversion of template text or of a
                    ' table value, is logged with the marker of the stage that was running.
                    ErrorListMgnt.AddError(InfoLabel & "- building Invoice to Excel document operation failed: ERR-#" & mErrNo & "|" & ex.Message,,,, True)
                Finally
                    ' Cleanup runs whether the export succeeded or not. Its own Try keeps a
                    ' failure while closing Excel from skipping the release of references and the
                    ' opening of the file below.
                    Try
                        '------------------------------------------------------------------------------------
                        mErrNo = 90
                        If xlsDoc IsNot Nothing Then
                            ' The workbook is closed first, then every remaining workbook is
                            ' closed and the Excel instance quits, before any COM wrapper is
                            ' released.
                            xlsDoc.Close()
                        End If
                        If xlsApp IsNot Nothing Then
                            xlsApp.Workbooks.Close()
                            xlsApp.Quit()
                        End If
                        '------------------------------------------------------------------------------------
                        mErrNo = 91
                        ' Each wrapper is released only after Excel has quit, in the order sheet,
                        ' workbook, application, so that no interop reference keeps the Excel
                        ' process alive.
                        If xlsSheet IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(xlsSheet) Then
                            Runtime.InteropServices.Marshal.ReleaseComObject(xlsSheet)
                        End If
                        If xlsDoc IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(xlsDoc) Then
                            Runtime.InteropServices.Marshal.ReleaseComObject(xlsDoc)
                        End If
                        If xlsApp IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(xlsApp) Then
                            Runtime.InteropServices.Marshal.ReleaseComObject(xlsApp)
                        End If
                    Catch ex As Exception
                        ErrorListMgnt.AddError(InfoLabel & "- ending Invoice to Excel operation failed: ERR-#" & mErrNo & "|" & ex.Message,,,, True)
                    End Try
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                    mErrNo = 95
                    ' Dropping the references and then forcing a collection and waiting for
                    ' finalizers clears any remaining runtime callable wrappers. This includes
                    ' wrappers created implicitly by calls such as Workbooks and Range, which were
                    ' never stored in a variable.
                    xlsSheet = Nothing
                    xlsDoc = Nothing
                    xlsApp = Nothing
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                    '------------------------------------------------------------------------------------
                    mErrNo = 96
                    ' The file is opened whenever it exists, even after a failed export.
                    ' The system's opener opens it with the application associated with its extension.
                    If IO.File.Exists(theExcelFile) And openTheResult Then
                        AppMgnt.OpenWithDefaultHandler(theExcelFile)
                    End If
                    '------------------------------------------------------------------------------------
                    '------------------------------------------------------------------------------------
                End Try
            Catch ex As Exception
                ' Errors raised before Excel is started, such as a failure while building the
                ' invoice view, land here with the marker. This is the only call in the method
                ' that passes True as the third argument.
                ErrorListMgnt.AddError(InfoLabel & "- building Invoice to Excel file operation failed: ERR-#" & mErrNo & "|" & ex.Message,, True,, True)
            Finally
                ' The invoice view is dropped in every case, including the early Exit Function
                ' paths, because Finally runs on those as well.
                objInvoice = Nothing
            End Try
        End Function
                
#End Region
    End Class
#End Region
End Module
