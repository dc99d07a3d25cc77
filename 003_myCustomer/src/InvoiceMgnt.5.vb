' Keeps per-country invoice column preferences in the XML data file and maintains the invoice
' statistics: a dictionary of named counters plus a metrics DataSet. SetUpStatistics builds both
' from scratch. The two AddStatistics overloads add one record to them, taken either from an XML
' billing node or from an invoice view object, and SubstractStatistics takes one view record back
' out. UpdateStatusMetricsView copies five document-type counters into a grouped ListView, and
' isEmpty reads the overall counter, first building the statistics through UpdateStats when none
' exist. Every routine catches its own exceptions and reports them to ErrorListMgnt instead of
' throwing.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Xml
Imports LibEditor.ControlTabCtl
Imports LibraryGlobal

Partial Public Module InvoiceMgnt

#Region "Internal functions"

    Partial Public Class ClassInvoiceDB
        Inherits LibraryGlobal.XmlDataMgnt.XmlMgnt

#Region "Invoice database management functions"

        ''' <summary>
        ''' Get preferences columns from Xml
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetXmlColumns(Optional branchPath As String = "Columns") As Generic.Dictionary(Of String, String)

            ' Stays Nothing unless the preference branch exists, so callers must tell "no saved
            ' columns" (Nothing) apart from an empty dictionary.
            Dim theColumns As Generic.Dictionary(Of String, String) = Nothing

            Try


                ' The branch path is keyed by the current country, so nothing can be read without
                ' a current language. Exit Try skips straight to returning Nothing.
                If currentLanguage Is Nothing Then

                    logIt("Unable to process columns getting, current language is null: " & branchPath, False, False, EventLogEntryType.Information)

                    Exit Try

                End If

                ' With the default branchPath this gives
                ' /Root/Preferences/Invoice/<country>/Columns; another branchPath keeps a separate
                ' column set under the same country node.
                Dim thePath As String = "/Root/Preferences/Invoice/" & currentLanguage.currentCountry & "/" & branchPath


                ' A result of zero or more is treated as "path found". Only then is a dictionary
                ' created and handed to GetValueList to fill with the branch's child values.
                If isPathExist(thePath, True, Nothing, -1) >= 0 Then

                    theColumns = New Generic.Dictionary(Of String, String)

                    ' On failure the dictionary is still returned, possibly empty or partly
                    ' filled, and the failure is only logged at Information level.
                    If Not GetValueList(thePath, theColumns, Nothing) Then

                        logIt("Unable to get recorded Invoice columns from Xml: " & currentLanguage.currentCountry & "/" & branchPath, False, False, EventLogEntryType.Information)

                    End If

                End If


            Catch ex As Exception

                ' The message can use currentLanguage safely here, because a null language already
                ' left the Try block through Exit Try.
                ErrorListMgnt.AddError(InfoLabel & "- unable to get columns list from data file: " & currentLanguage.currentCountry & "/" & branchPath & "|" & ex.Message,,, True)

            End Try

            Return (theColumns)

        End Function

        ''' <summary>
        ''' Save preferences columns to Xml
        ''' </summary>
        ''' <param name="theColumns"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function SetXmlColumns(theColumns As Generic.Dictionary(Of String, Boolean), Optional branchPath As String = "Columns") As Boolean

            ' Becomes True only once every selected column has been written, so an exception part
            ' way through returns False.
            Dim bSuccess As Boolean = False
            Try

                If currentLanguage Is Nothing Then

                    logIt("Unable to process columns setting, current language is null: " & branchPath, False, False, EventLogEntryType.Information)

                    Exit Try

                End If

                ' Running number for the element names. It advances only for selected columns, so
                ' the saved names stay consecutive.
                Dim iPos As Integer = 0

                Dim thePath As String = "/Root/Preferences/Invoice/" & currentLanguage.currentCountry & "/" & branchPath

                ' The whole branch is removed before rewriting, so columns that are no longer
                ' selected do not linger from an earlier save.
                If isPathExist(thePath, False, Nothing, -1) > 0 Then

                    ' Deletes the child named branchPath under the country node, the same element
                    ' that thePath points to.
                    DeleteElement("/Root/Preferences/Invoice/" & currentLanguage.currentCountry, branchPath)

                End If

                ' A Nothing dictionary throws here and is caught below. By then any existing
                ' branch has already been deleted.
                For Each theKey As String In theColumns.Keys

                    ' Only keys whose value is True are stored. Example: {Date: True, Amount:
                    ' False, Client: True} in enumeration order writes Column1 = Date and Column2
                    ' = Client; Amount is dropped.
                    If theColumns.Item(theKey) Then

                        iPos += 1

                        ' Each selected key becomes the text of a new ColumnN element under
                        ' thePath. The element name carries only its position, and GetXmlColumns
                        ' reads these children back as a string dictionary.
                        AddElement(thePath, "Column" & iPos, theKey, True)

                    End If

                Next

                bSuccess = True

            Catch ex As Exception

                ErrorListMgnt.AddError(InfoLabel & "- unable to set columns list from data file: " & currentLanguage.currentCountry & "/" & branchPath & "|" & ex.Message,,, True)

            End Try

            Return bSuccess

        End Function

        ''' <summary>
        ''' Check if current database contains information
        ''' </summary>
        ''' <returns></returns>
        Public Function isEmpty() As Boolean

            Dim bEmpty As Boolean = False

            Try

                ' Counters are built on demand through UpdateStats when no statistics exist yet.
                If theCounters Is Nothing Then UpdateStats()


                ' If counters are still missing after the update, the method returns its initial
                ' False.
                If theCounters Is Nothing Then Exit Try

                ' Reads the overall document counter, the entry stored under XmlInvoices.
                If theCounters(InvoiceMgnt.XmlInvoices) <= 0 Then Exit Try

                bEmpty = True

            Catch ex As Exception

                ErrorListMgnt.AddError(InfoLabel & "- checking is empty database operation failed.|" & ex.Message,,, True)

            End Try

            Return bEmpty

        End Function

        ''' <summary>
        ''' Update the statistics status list with document type counters
        ''' </summary>
        ''' <param name="theList"></param>
        ''' <param name="theStat"></param>
        ''' <param name="groupId"></param>
        ''' <returns>Total of documents</returns>
        Public Function UpdateStatusMetricsView(ByRef theList As ListView, theStat As Generic.Dictionary(Of String, Integer), Optional groupId As Integer = 1) As Integer

            ' Running sum of the five document-type counts shown in the list. It is the return
            ' value even when the list is not touched.
            Dim iTotal As Integer = 0

            Try

                ' Both arguments must be present; otherwise nothing is shown and 0 is returned.
                If theList IsNot Nothing And theStat IsNot Nothing Then

                    Dim iPos As Integer = -1
                    Dim theLabel As String = Nothing

                    ' Rows are placed in theList.Groups(groupId). With the default groupId of 1
                    ' this needs at least two groups, which this check guarantees; a larger
                    ' groupId can still go out of range and is caught below.
                    If theList.Groups.Count > 1 Then

                        ' Each of the five blocks follows the same pattern: add the count to the
                        ' total, get the localized label, look for an existing row with that label
                        ' inside the target group, and then either add a new row or update the
                        ' count in subitem 1. A key missing from theStat throws
                        ' KeyNotFoundException, and the total computed so far is returned.
                        iTotal += CInt(theStat(XmlQuote).ToString())
                        ' The quote label comes from the InvoiceTypeLanguageIndex entry of the
                        ' InvoiceDB language class; the other four types use fixed indexes 11 to
                        ' 14 of the same class.
                        theLabel = LanguageMgnt.GetClassLabel(XmlInvoiceDB, InvoiceTypeLanguageIndex, Nothing, False)
                        iPos = ListViewMgnt.SearchListVPositionValue(theList, theLabel, 1, True, True, -1, Nothing, theList.Groups(groupId).Name)
                        ' A negative position means no row yet, so a new one is added with the
                        ' count as its second column and assigned to the group. Otherwise the
                        ' existing row is updated in place, so repeated calls do not duplicate
                        ' rows.
                        If iPos < 0 Then
                            Dim theItem As ListViewItem = theList.Items.Add(theLabel)
                            theItem.SubItems.Add(theStat(XmlQuote).ToString())
                            theItem.Group = theList.Groups(groupId)
                        Else
                            theList.Items(iPos).SubItems(1).Text = theStat(XmlQuote).ToString()
                        End If

                        ' Example: counts Quote 2, Invoice 5, Receipt 0, Order 1 and Delivery 3
                        ' give a returned total of 2 + 5 + 0 + 1 + 3 = 11.
                        iTotal += CInt(theStat(XmlInvoice).ToString())
                        theLabel = LanguageMgnt.GetClassLabel(XmlInvoiceDB, 11, Nothing, False)
                        iPos = ListViewMgnt.SearchListVPositionValue(theList, theLabel, 1, True, True, -1, Nothing, theList.Groups(groupId).Name)
                        If iPos < 0 Then
                            Dim theItem As ListViewItem = theList.Items.Add(theLabel)
                            theItem.SubItems.Add(theStat(XmlInvoice).ToString())
                            theItem.Group = theList.Groups(groupId)
                        Else
                            theList.Items(iPos).SubItems(1).Text = theStat(XmlInvoice).ToString()
                        End If

                        iTotal += CInt(theStat(XmlReceipt).ToString())
                        theLabel = LanguageMgnt.GetClassLabel(XmlInvoiceDB, 12, Nothing, False)
                        iPos = ListViewMgnt.SearchListVPositionValue(theList, theLabel, 1, True, True, -1, Nothing, theList.Groups(groupId).Name)
                        If iPos < 0 Then
                            Dim theItem As ListViewItem = theList.Items.Add(theLabel)
                            theItem.SubItems.Add(theStat(XmlReceipt).ToString())
                            theItem.Group = theList.Groups(groupId)
                        Else
                            theList.Items(iPos).SubItems(1).Text = theStat(XmlReceipt).ToString()
                        End If

                        iTotal += CInt(theStat(XmlOrder).ToString())
                        theLabel = LanguageMgnt.GetClassLabel(XmlInvoiceDB, 13, Nothing, False)
                        iPos = ListViewMgnt.SearchListVPositionValue(theList, theLabel, 1, True, True, -1, Nothing, theList.Groups(groupId).Name)
                        If iPos < 0 Then
                            Dim theItem As ListViewItem = theList.Items.Add(theLabel)
                            theItem.SubItems.Add(theStat(XmlOrder).ToString())
                            theItem.Group = theList.Groups(groupId)
                        Else
                            theList.Items(iPos).SubItems(1).Text = theStat(XmlOrder).ToString()
                        End If

                        iTotal += CInt(theStat(XmlDelivry).ToString())
                        theLabel = LanguageMgnt.GetClassLabel(XmlInvoiceDB, 14, Nothing, False)
                        iPos = ListViewMgnt.SearchListVPositionValue(theList, theLabel, 1, True, True, -1, Nothing, theList.Groups(groupId).Name)
                        If iPos < 0 Then
                            Dim theItem As ListViewItem = theList.Items.Add(theLabel)
                            theItem.SubItems.Add(theStat(XmlDelivry).ToString())
                            theItem.Group = theList.Groups(groupId)
                        Else
                            theList.Items(iPos).SubItems(1).Text = theStat(XmlDelivry).ToString()
                        End If

                    End If

                End If

            Catch ex As Exception

                ErrorListMgnt.AddError(InfoLabel & "- unable to setup statistics status list.|" & ex.Message,,, True)

            End Try

            ' The other counters (status, personal, reminder, notes) are not shown here and do not
            ' enter the total.
            Return iTotal

        End Function

        ''' <summary>
        ''' Initialize metrics and counters
        ''' </summary>
        ''' <returns></returns>
        Private Function SetUpStatistics() As Boolean

            Dim bSuccess As Boolean = False

            Try

                logIt("Initializing of Invoice metrics and counters...", False, False, EventLogEntryType.Information)

                ' Any previous metrics DataSet is cleared and dropped, so statistics always start
                ' again from an empty set of tables.
                If theMetrics IsNot Nothing Then
                    theMetrics.Clear()
                    theMetrics = Nothing
                End If

                theMetrics = New DataSet
                ' BuildMetricTables creates the tables, including the one that the Category
                ' metrics are later written into.
                BuildMetricTables(theMetrics)

                ' The counter dictionary object is reused when it exists. Clearing it before the
                ' Add calls prevents the ArgumentException that Add raises on a duplicate key.
                If theCounters Is Nothing Then theCounters = New Generic.Dictionary(Of String, Integer)

                If theCounters.Count > 0 Then theCounters.Clear()

                ' Fifteen fixed keys, all starting at zero: the overall total, personal, reminder,
                ' five document types, six statuses and notes. The increment and decrement
                ' routines index these keys directly, so they must exist before either runs.
                theCounters.Add(XmlInvoices, 0)
                theCounters.Add("Personal", 0)
                theCounters.Add("Reminder", 0)
                theCounters.Add(XmlQuote, 0)
                theCounters.Add(XmlInvoice, 0)
                theCounters.Add(XmlReceipt, 0)
                theCounters.Add(XmlOrder, 0)
                theCounters.Add(XmlDelivry, 0)
                theCounters.Add(XmlUndefined, 0)
                theCounters.Add(XmlWorking, 0)
                theCounters.Add(XmlDiffered, 0)
                theCounters.Add(XmlFinished, 0)
                theCounters.Add(XmlFreecharge, 0)
                theCounters.Add(XmlUnpaid, 0)
                theCounters.Add("Notes", 0)

                ' The date-based entries are added to the same dictionary by ModuleStatistic after
                ' the fixed keys.
                ModuleStatistic.SetupStatisticDateList(theCounters)

                bSuccess = True

            Catch ex As Exception

                ErrorListMgnt.AddError(InfoLabel & "- unable to set up statistics list.|" & ex.Message,,, True)

            Finally

                ' Logged in Finally, so the end message appears even when set-up fails.
                logIt("End of Invoice statistics initializing.", False, False, EventLogEntryType.Information)

            End Try

            Return bSuccess

        End Function

        ''' <summary>
        ''' Add statistics from a Xml billing record
        ''' </summary>
        ''' <param name="theBill"></param>
        Private Sub AddStatistics(theBill As XmlNode)

            Try

                ' Covers both a dictionary never created and one emptied elsewhere. Either way it
                ' is rebuilt with all keys at zero before counting.
                If theCounters Is Nothing Then SetUpStatistics()

                If theCounters.Count <= 0 Then SetUpStatistics()

                If theBill IsNot Nothing Then

                    Dim theNode As XmlNode = Nothing
                    Dim theAttribute As XmlAttribute = Nothing

                    ' Boolean attributes are read with CBool, so text that is not a valid Boolean
                    ' throws. The exception is caught at the end and the remaining statistics of
                    ' this record are skipped.
                    theAttribute = CType(theBill.Attributes.GetNamedItem("Personal"), XmlAttribute)
                    If theAttribute IsNot Nothing And theCounters.Keys.Contains("Personal") AndAlso CBool(theAttribute.InnerText) Then
                        theCounters("Personal") += 1
                    End If

                    theAttribute = CType(theBill.Attributes.GetNamedItem("Reminder"), XmlAttribute)
                    If theAttribute IsNot Nothing And theCounters.Keys.Contains("Reminder") AndAlso (CBool(theAttribute.InnerText) And theCounters.Keys.Contains("Reminder")) Then
                        theCounters("Reminder") += 1
                    End If

                    ' The "type" attribute text is mapped to the InvoiceType enum by
                    ' GetInvoiceType. Types not listed in the cases leave every type counter
                    ' unchanged.
                    theAttribute = CType(theBill.Attributes.GetNamedItem("type"), XmlAttribute)
                    If theAttribute IsNot Nothing Then
                        Select Case GetInvoiceType(theAttribute.InnerText, Nothing)
                            Case InvoiceType.Invoice
                                ' A negative counter is reset to 1 rather than incremented.
                                ' Example: -3 becomes 1, while 4 becomes 5.
                                theCounters(XmlInvoice) = If(theCounters(XmlInvoice) < 0, 1, theCounters(XmlInvoice) + 1)
                            Case InvoiceType.Delivry
                                theCounters(XmlDelivry) = If(theCounters(XmlDelivry) < 0, 1, theCounters(XmlDelivry) + 1)
                            Case InvoiceType.Order
                                theCounters(XmlOrder) = If(theCounters(XmlOrder) < 0, 1, theCounters(XmlOrder) + 1)
                            Case InvoiceType.Quote
                                theCounters(XmlQuote) = If(theCounters(XmlQuote) < 0, 1, theCounters(XmlQuote) + 1)
                            Case InvoiceType.Receipt
                                theCounters(XmlReceipt) = If(theCounters(XmlReceipt) < 0, 1, theCounters(XmlReceipt) + 1)
                        End Select
                    End If

                    ' The "status" attribute is mapped by GetInvoiceStatus, and exactly one of the
                    ' six status counters is incremented for a matching status.
                    theAttribute = CType(theBill.Attributes.GetNamedItem("status"), XmlAttribute)
                    If theAttribute IsNot Nothing Then
                        Select Case GetInvoiceStatus(theAttribute.InnerText, Nothing)
                            Case InvoiceStatus.Undefined
                                theCounters(XmlUndefined) = If(theCounters(XmlUndefined) < 0, 1, theCounters(XmlUndefined) + 1)
                            Case InvoiceStatus.Working
                                theCounters(XmlWorking) = If(theCounters(XmlWorking) < 0, 1, theCounters(XmlWorking) + 1)
                            Case InvoiceStatus.Differed
                                theCounters(XmlDiffered) = If(theCounters(XmlDiffered) < 0, 1, theCounters(XmlDiffered) + 1)
                            Case InvoiceStatus.Finished
                                theCounters(XmlFinished) = If(theCounters(XmlFinished) < 0, 1, theCounters(XmlFinished) + 1)
                            Case InvoiceStatus.Freecharge
                                theCounters(XmlFreecharge) = If(theCounters(XmlFreecharge) < 0, 1, theCounters(XmlFreecharge) + 1)
                            Case InvoiceStatus.Unpaid
                                theCounters(XmlUnpaid) = If(theCounters(XmlUnpaid) < 0, 1, theCounters(XmlUnpaid) + 1)
                        End Select
                    End If

                    ' A Notes child counts only when its text is not blank after trimming.
                    If theBill.SelectSingleNode("Notes") IsNot Nothing AndAlso Len(Trim(theBill.SelectSingleNode("Notes").InnerText)) > 0 Then
                        theCounters("Notes") = If(theCounters("Notes") < 0, 1, theCounters("Notes") + 1)
                    End If

                    ' The current time is used as the fallback for a missing or unparsable created
                    ' or changed attribute, so such records are counted under today's date.
                    Dim dCreated As Date = Now
                    Dim dChanged As Date = Now

                    theAttribute = CType(theBill.Attributes.GetNamedItem("created"), XmlAttribute)
                    If theAttribute IsNot Nothing AndAlso IsDate(theAttribute.InnerText) Then
                        dCreated = CDate(theAttribute.InnerText)
                    End If

                    theAttribute = CType(theBill.Attributes.GetNamedItem("changed"), XmlAttribute)
                    If theAttribute IsNot Nothing AndAlso IsDate(theAttribute.InnerText) Then
                        dChanged = CDate(theAttribute.InnerText)
                    End If

                    ' The same counter dictionary receives the date statistics that
                    ' SetupStatisticDateList prepared.
                    ModuleStatistic.AddDateToStatistics(theCounters, dCreated, dChanged)

                    ' Only the first Category under Categories is counted in the metrics table.
                    theNode = theBill.SelectSingleNode("Categories")
                    If theNode IsNot Nothing Then
                        theNode = theNode.SelectSingleNode("Category")
                        If theNode IsNot Nothing Then
                            AddressBookMgnt.IncreaseTableMetrics(theMetrics, "Category", theNode.InnerText, True)
                        End If
                    End If

                End If

            Catch ex As Exception

                ErrorListMgnt.AddError(InfoLabel & "- unable to add Xml Billing statistics from record.|" & ex.Message,,, True)

            End Try

        End Sub

        ''' <summary>
        ''' Add statistics from an invoice record
        ''' </summary>
        ''' <param name="theBill"></param>
        ''' <returns></returns>
        Private Function AddStatistics(theBill As ClassInvoiceView) As Boolean

            ' Mirrors the date statistics result: True only when AddDateToStatistics succeeds for
            ' a non-null record.
            Dim bSuccess As Boolean = False

            Try

                If theCounters Is Nothing Then SetUpStatistics()

                If theCounters.Count <= 0 Then SetUpStatistics()

                If theBill IsNot Nothing Then

                    ' Unlike the XML overload, this one also increments the overall document
                    ' count. It is guarded by ContainsKey, while the other keys are indexed
                    ' directly.
                    If theCounters.ContainsKey(XmlInvoices) Then
                        theCounters(XmlInvoices) = If(theCounters(XmlInvoices) < 0, 1, theCounters(XmlInvoices) + 1)
                    End If

                    ' The same increment pattern as the XML overload applies, with the values
                    ' taken from typed properties instead of parsed attribute text.
                    If theBill.Personal Then
                        theCounters("Personal") = If(theCounters("Personal") < 0, 1, theCounters("Personal") + 1)
                    End If

                    If theBill.Reminder Then
                        theCounters("Reminder") = If(theCounters("Reminder") < 0, 1, theCounters("Reminder") + 1)
                    End If

                    Select Case theBill.DocumentType
                        Case InvoiceType.Invoice
                            theCounters(XmlInvoice) = If(theCounters(XmlInvoice) < 0, 1, theCounters(XmlInvoice) + 1)
                        Case InvoiceType.Delivry
                            theCounters(XmlDelivry) = If(theCounters(XmlDelivry) < 0, 1, theCounters(XmlDelivry) + 1)
                        Case InvoiceType.Order
                            theCounters(XmlOrder) = If(theCounters(XmlOrder) < 0, 1, theCounters(XmlOrder) + 1)
                        Case InvoiceType.Quote
                            theCounters(XmlQuote) = If(theCounters(XmlQuote) < 0, 1, theCounters(XmlQuote) + 1)
                        Case InvoiceType.Receipt
                            theCounters(XmlReceipt) = If(theCounters(XmlReceipt) < 0, 1, theCounters(XmlReceipt) + 1)
                    End Select

                    Select Case theBill.DocumentStatus
                        Case InvoiceStatus.Undefined
                            theCounters(XmlUndefined) = If(theCounters(XmlUndefined) < 0, 1, theCounters(XmlUndefined) + 1)
                        Case InvoiceStatus.Working
                            theCounters(XmlWorking) = If(theCounters(XmlWorking) < 0, 1, theCounters(XmlWorking) + 1)
                        Case InvoiceStatus.Differed
                            theCounters(XmlDiffered) = If(theCounters(XmlDiffered) < 0, 1, theCounters(XmlDiffered) + 1)
                        Case InvoiceStatus.Finished
                            theCounters(XmlFinished) = If(theCounters(XmlFinished) < 0, 1, theCounters(XmlFinished) + 1)
                        Case InvoiceStatus.Freecharge
                            theCounters(XmlFreecharge) = If(theCounters(XmlFreecharge) < 0, 1, theCounters(XmlFreecharge) + 1)
                        Case InvoiceStatus.Unpaid
                            theCounters(XmlUnpaid) = If(theCounters(XmlUnpaid) < 0, 1, theCounters(XmlUnpaid) + 1)
                    End Select

                    ' Notes that are empty or only whitespace are not counted.
                    If Len(Trim(theBill.Notes)) > 0 Then
                        theCounters("Notes") = If(theCounters("Notes") < 0, 1, theCounters("Notes") + 1)
                    End If

                    ' The category text is passed as stored, while SubstractStatistics trims it
                    ' before decrementing.
                    If theBill.theCategory IsNot Nothing Then
                        AddressBookMgnt.IncreaseTableMetrics(theMetrics, "Category", theBill.theCategory.Category, True)
                    End If

                    ' The record's own Created and Changed dates are used here, with no fallback
                    ' to the current time.
                    bSuccess = ModuleStatistic.AddDateToStatistics(theCounters, theBill.Created, theBill.Changed)

                End If

            Catch ex As Exception

                ErrorListMgnt.AddError(InfoLabel & "- unable to add Invoice statistics from record.|" & ex.Message,,, True)

            End Try

            Return bSuccess

        End Function

        ''' <summary>
        ''' Remove statistics of an invoice record
        ''' </summary>
        ''' <param name="theBill"></param>
        Friend Sub SubstractStatistics(theBill As ClassInvoiceView)

            Try

                ' When no counters exist they are built first, so every counter starts at zero and
                ' each decrement below stays at zero.
                If theCounters Is Nothing Then SetUpStatistics()

                ' A dictionary that exists but is empty is left alone and the method returns at
                ' once, unlike the add routines, which rebuild it.
                If theCounters.Count <= 0 Then Return

                If theBill IsNot Nothing Then

                    logIt("Removing Invoice statistics: " & theBill.Title, False, False, EventLogEntryType.Information)

                    If theCounters.ContainsKey(XmlInvoices) Then
                        ' Decrements never go below zero. Example: 3 becomes 2, while 0 or -1
                        ' becomes 0.
                        theCounters(XmlInvoices) = If(theCounters(XmlInvoices) <= 0, 0, theCounters(XmlInvoices) - 1)
                    End If

                    If theBill.Personal Then
                        theCounters("Personal") = If(theCounters("Personal") <= 0, 0, theCounters("Personal") - 1)
                    End If

                    If theBill.Reminder Then
                        theCounters("Reminder") = If(theCounters("Reminder") <= 0, 0, theCounters("Reminder") - 1)
                    End If

                    ' Each removal mirrors the matching increment in AddStatistics, so one add
                    ' followed by one subtract of the same record restores the counters, unless a
                    ' counter was already at zero.
                    Select Case theBill.DocumentType
                        Case InvoiceType.Quote
                            theCounters(XmlQuote) = If(theCounters(XmlQuote) <= 0, 0, theCounters(XmlQuote) - 1)
                        Case InvoiceType.Invoice
                            theCounters(XmlInvoice) = If(theCounters(XmlInvoice) <= 0, 0, theCounters(XmlInvoice) - 1)
                        Case InvoiceType.Receipt
                            theCounters(XmlReceipt) = If(theCounters(XmlReceipt) <= 0, 0, theCounters(XmlReceipt) - 1)
                        Case InvoiceType.Order
                            theCounters(XmlOrder) = If(theCounters(XmlOrder) <= 0, 0, theCounters(XmlOrder) - 1)
                        Case InvoiceType.Delivry
                            theCounters(XmlDelivry) = If(theCounters(XmlDelivry) <= 0, 0, theCounters(XmlDelivry) - 1)
                    End Select

                    Select Case theBill.DocumentStatus
                        Case InvoiceStatus.Undefined
                            theCounters(XmlUndefined) = If(theCounters(XmlUndefined) <= 0, 0, theCounters(XmlUndefined) - 1)
                        Case InvoiceStatus.Working
                            theCounters(XmlWorking) = If(theCounters(XmlWorking) <= 0, 0, theCounters(XmlWorking) - 1)
                        Case InvoiceStatus.Differed
                            theCounters(XmlDiffered) = If(theCounters(XmlDiffered) <= 0, 0, theCounters(XmlDiffered) - 1)
                        Case InvoiceStatus.Finished
                            theCounters(XmlFinished) = If(theCounters(XmlFinished) <= 0, 0, theCounters(XmlFinished) - 1)
                        Case InvoiceStatus.Freecharge
                            theCounters(XmlFreecharge) = If(theCounters(XmlFreecharge) <= 0, 0, theCounters(XmlFreecharge) - 1)
                        Case InvoiceStatus.Unpaid
                            theCounters(XmlUnpaid) = If(theCounters(XmlUnpaid) <= 0, 0, theCounters(XmlUnpaid) - 1)
                    End Select

                    If Len(Trim(theBill.Notes)) > 0 Then
                        theCounters("Notes") = If(theCounters("Notes") <= 0, 0, theCounters("Notes") - 1)
                    End If

                    If theBill.theCategory IsNot Nothing Then
                        ' The category is trimmed before DecreaseTableMetrics looks it up in the
                        ' Category metrics table.
                        AddressBookMgnt.DecreaseTableMetrics(theMetrics, "Category", Trim(theBill.theCategory.Category))
                    End If

                    ' Dates are removed from the date statistics using the record's Created and
                    ' Changed values, the same pair passed when it was added.
                    ModuleStatistic.SubstractDateToStatistics(theCounters, theBill.Created, theBill.Changed)

                End If

            Catch ex As Exception

                ErrorListMgnt.AddError(InfoLabel & "- unable to substract billing statistics from record.|" & ex.Message,,, True)

            End Try

        End Sub

#End Region

    End Class

#End Region

End Module
