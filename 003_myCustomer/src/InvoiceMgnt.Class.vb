' Builds and fills an in-memory DataSet that presents the invoices held in the XML document as
' display rows for grids, using the node lookups inherited from XmlMgnt. BuildTable resets the
' DataSet through InitTable, then creates an invoice table keyed by id and a "Customs" child table
' linked to it by a relation. GetTable walks the invoice nodes under XmlInvoicePath, filters them
' by category, private flag, address or a single id, and passes each kept node to SetTableFrom,
' which turns attributes and child elements into formatted text. The parameterless GetTable stores
' its result in DisplayTableProcess, and UpdateTable reuses that DataSet to refresh one row in
' place, doing a full load only when DisplayTableProcess does not exist yet. Each method catches
' its exceptions, logs them through ErrorListMgnt and reports failure as a False return.
Imports LibraryGlobal
Imports System.Xml

Partial Public Module InvoiceMgnt

#Region "Class"

    Partial Public Class ClassInvoiceDB
        Inherits LibraryGlobal.XmlDataMgnt.XmlMgnt

#Region "Built in Table"

#Region "Table Initialization"

        ''' <summary>
        ''' Empties the DataSet before BuildTable recreates its tables, so rebuilding into the same
        ''' DataSet does not collide with the "Customs" and invoice tables from a previous call.
        ''' </summary>
        Private Sub InitTable(ByRef theDataSet As DataSet)
            Try
                ' A missing DataSet leaves nothing to reset, and BuildTable already refuses a
                ' missing DataSet before calling here.
                If theDataSet Is Nothing Then Return

                ' The Customs constraints, relations and invoice constraints tie the two tables
                ' together, and they are cleared before the table collection itself is emptied.
                If theDataSet.Tables.Contains("Customs") Then theDataSet.Tables("Customs").Constraints.Clear()
                ' Tables are removed only when the invoice table exists, so a DataSet holding
                ' other tables but no invoice table keeps them.
                If theDataSet.Tables.Contains(InvoiceMgnt.XmlInvoices) Then
                    theDataSet.Relations.Clear()
                    theDataSet.Tables(InvoiceMgnt.XmlInvoices).Constraints.Clear()
                    theDataSet.Tables.Clear()
                End If
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- initializing Invoices tables operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LogError)
            End Try
        End Sub

#End Region

#Region "Building Table"

        ''' <summary>
        ''' Creates the invoice and Customs tables inside theDataSet and hands them back through the
        ''' ByRef table parameters; returns True only when every step succeeds. Every invoice column
        ''' is typed String, so dates, flags and amounts are stored as text. CategoryList only
        ''' decides whether the extra "Categories" column exists, matching the check SetTableFrom
        ''' makes before writing it.
        ''' </summary>
        Private Function BuildTable(ByRef theDataSet As DataSet, ByRef InvoicesTable As DataTable, ByRef customsTable As DataTable, Optional ByVal addCaptionColumn As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing) As Boolean
            BuildTable = False

            Try
                If theDataSet Is Nothing Then Exit Function
                ' Clears any earlier tables first, so calling BuildTable twice on the same DataSet
                ' does not raise a duplicate table name.
                InitTable(theDataSet)

                Dim PrimaryKeyColumns(2) As DataColumn
                Dim parentColumn As DataColumn = Nothing
                Dim theColumn As DataColumn = Nothing
                Dim theRelation As DataRelation

                '********************************************************
                ' Build Invoice Table.
                '********************************************************
                InvoicesTable = New DataTable(InvoiceMgnt.XmlInvoices)
                If InvoicesTable Is Nothing Then Exit Function

                theDataSet.Tables.Add(InvoicesTable)

                ' Should be the 1st column defined for relationship usage
                parentColumn = InvoicesTable.Columns.Add("id", System.Type.GetType("System.String"))
                If addCaptionColumn Then parentColumn.Caption = "Id"
                ' Marking id unique makes the DataTable reject a second row with the same id,
                ' which UpdateTable depends on when it looks a row up by id.
                InvoicesTable.Columns("id").Unique = True

                theColumn = InvoicesTable.Columns.Add("Date", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = "Date"

                theColumn = InvoicesTable.Columns.Add("Document_id", System.Type.GetType("System.String"))
                ' Captions are set only when addCaptionColumn is True and are looked up as
                ' translated labels by class name and index, so the column names stay fixed while
                ' the headers follow the current language.
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 64, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("Title", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 65, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("Reference", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 66, Nothing, False)

                theColumn = InvoicesTable.Columns.Add(InvoiceMgnt.XmlAmount, System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 67, Nothing, False)

                theColumn = InvoicesTable.Columns.Add(InvoiceMgnt.XmlQuantity, System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 68, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("TotalDiscount", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 69, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("TotalVAT", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 70, Nothing, False)

                theColumn = InvoicesTable.Columns.Add(InvoiceMgnt.XmlInsurrance, System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 74, Nothing, False)

                theColumn = InvoicesTable.Columns.Add(InvoiceMgnt.XmlTotal, System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 71, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("Type", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 72, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("Status", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 73, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("created", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 27, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("changed", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 15, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("Personal", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 28, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("Reminder", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 29, Nothing, False)

                theColumn = InvoicesTable.Columns.Add("Category", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 30, Nothing, False)
                ' The "Categories" column exists only when no category filter is given;
                ' SetTableFrom then fills it with all selected categories of an invoice.
                If CategoryList Is Nothing Then
                    theColumn = InvoicesTable.Columns.Add("Categories", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 30, Nothing, False)
                End If

                ' Only the first slot of the key array is set, making the id column the table's
                ' primary key, which also makes it non-null.
                PrimaryKeyColumns(0) = parentColumn
                InvoicesTable.PrimaryKey = PrimaryKeyColumns

                '********************************************************
                ' Build Invoices customs Table connected to Invoices table.
                '********************************************************
                customsTable = New DataTable("Customs")
                If customsTable IsNot Nothing Then
                    theDataSet.Tables.Add(customsTable)
                    Dim childColumn As DataColumn = customsTable.Columns.Add("id", System.Type.GetType("System.String"))

                    ' Links Customs.id to the invoice id; once added to the DataSet the relation
                    ' also creates a foreign key, so a Customs row must carry the id of an
                    ' existing invoice row.
                    theRelation = New DataRelation("customID", parentColumn, childColumn)
                    If theRelation IsNot Nothing Then
                        ' Not nested, so a DataSet written out as XML keeps Customs rows beside
                        ' the invoice rows rather than inside them.
                        theRelation.Nested = False
                        theDataSet.Relations.Add(theRelation)
                    End If

                    theDataSet.AcceptChanges()
                End If

                ' Reached only when no exception occurred, so a False result always means a
                ' failure was logged.
                BuildTable = True

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to build Company tables.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LogError)
            End Try
        End Function

#End Region

#End Region

#Region "Table Display"

        ''' <summary>
        ''' Converts one invoice XML node into a display row. When updateRowFromId is False a new
        ''' row is created and added; when True the existing row whose id matches currentID is
        ''' overwritten and nothing is added. Missing attributes fall back to defaults (current
        ''' time, False, or a default translated label), and missing amount elements fall back to a
        ''' zero currency value.
        ''' </summary>
        Private Function SetTableFrom(ByRef InvoicesTable As DataTable, ByRef customsTable As DataTable, ByVal currentID As String, ByVal aChild As XmlNode, Optional ByVal upCaseCustom As Boolean = True, Optional ByVal theCategory As LibraryGlobal.ClassCategoryMgnt.ClassCategory = Nothing, Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal updateRowFromId As Boolean = False) As Boolean
            SetTableFrom = False

            Try
                If aChild Is Nothing Then Exit Function
                If InvoicesTable Is Nothing Then Exit Function

                Dim DataRow As DataRow = Nothing
                Dim theAttribute As XmlAttribute = Nothing

                ' The match compares the stored id text with currentID exactly; with no matching
                ' row DataRow stays Nothing and the method returns False without adding a row.
                If updateRowFromId Then
                    For Each aDataRow As DataRow In InvoicesTable.Rows
                        If aDataRow("id").ToString = currentID Then
                            DataRow = aDataRow
                            Exit For
                        End If
                    Next
                End If

                If Not updateRowFromId Then DataRow = InvoicesTable.NewRow
                If DataRow Is Nothing Then Exit Function

                ' CLng throws on a non-numeric id, which is caught below, so a node whose id is
                ' not a whole number produces no new row and a False result.
                DataRow("id") = CLng(currentID)

                ' The Date column shows the "accessed" attribute as a short date in the current
                ' culture, for example an attribute that parses as a date yields only its date
                ' part; without a parsable attribute the current time stays.
                DataRow("Date") = Now
                theAttribute = aChild.Attributes.GetNamedItem("accessed")
                If theAttribute IsNot Nothing Then
                    If IsDate(theAttribute.InnerText) Then
                        DataRow("Date") = CDate(theAttribute.InnerText).ToShortDateString
                    End If
                End If

                ' Created and changed keep the full parsed date and time, unlike the Date column,
                ' and default to the current time when the attribute is missing or does not parse
                ' as a date.
                DataRow("created") = Now
                theAttribute = aChild.Attributes.GetNamedItem("created")
                If theAttribute IsNot Nothing Then
                    If IsDate(theAttribute.InnerText) Then
                        DataRow("created") = CDate(theAttribute.InnerText)
                    End If
                End If

                DataRow("changed") = Now
                theAttribute = aChild.Attributes.GetNamedItem("changed")
                If theAttribute IsNot Nothing Then
                    If IsDate(theAttribute.InnerText) Then
                        DataRow("changed") = CDate(theAttribute.InnerText)
                    End If
                End If

                ' Personal and Reminder default to False and otherwise take the attribute text
                ' unchanged; GetTable separately reads Personal through CBool to skip private
                ' records.
                DataRow("Personal") = False
                theAttribute = aChild.Attributes.GetNamedItem("Personal")
                If theAttribute IsNot Nothing Then
                    DataRow("Personal") = theAttribute.InnerText
                End If

                DataRow("Reminder") = False
                theAttribute = aChild.Attributes.GetNamedItem("Reminder")
                If theAttribute IsNot Nothing Then
                    DataRow("Reminder") = theAttribute.InnerText
                End If

                ' The stored Type is translated label text: GetInvoiceType turns the attribute
                ' into an index and InvoiceTypeLanguageIndex shifts it to where the type labels
                ' start in the XmlInvoiceDB label set.
                DataRow("Type") = LanguageMgnt.GetClassLabel(XmlInvoiceDB, 11, Nothing, False)
                theAttribute = aChild.Attributes.GetNamedItem("type")
                If theAttribute IsNot Nothing Then
                    DataRow("Type") = LanguageMgnt.GetClassLabel(XmlInvoiceDB, InvoiceMgnt.GetInvoiceType(theAttribute.InnerText, Nothing) + InvoiceTypeLanguageIndex, Nothing, False)
                End If

                DataRow("Status") = LanguageMgnt.GetClassLabel(XmlInvoiceDB, 21, Nothing, False)
                theAttribute = aChild.Attributes.GetNamedItem("status")
                If theAttribute IsNot Nothing Then
                    ' Same lookup scheme as Type, with GetInvoiceStatus and
                    ' InvoiceStatusLanguageIndex selecting the status label.
                    DataRow("Status") = LanguageMgnt.GetClassLabel(XmlInvoiceDB, InvoiceMgnt.GetInvoiceStatus(theAttribute.InnerText, Nothing) + InvoiceStatusLanguageIndex, Nothing, False)
                End If

                ' The new row joins the table before the child-element values below are written,
                ' so those values are set on a row already in the table.
                If Not updateRowFromId Then InvoicesTable.Rows.Add(DataRow)

                ' Text elements are trimmed and copied only when present; absent ones leave the
                ' column DBNull on a new row or keep the old value on an updated row.
                If aChild.SelectSingleNode("Document_id") IsNot Nothing Then DataRow("Document_id") = Trim(aChild.SelectSingleNode("Document_id").InnerText)
                If aChild.SelectSingleNode("Title") IsNot Nothing Then DataRow("Title") = Trim(aChild.SelectSingleNode("Title").InnerText)
                If aChild.SelectSingleNode("Reference") IsNot Nothing Then DataRow("Reference") = Trim(aChild.SelectSingleNode("Reference").InnerText)
                ' The amount sits in an element of the same name nested inside the XmlAmount
                ' element; the column shows FormatCurrency(0) unless that inner element exists.
                DataRow(InvoiceMgnt.XmlAmount) = FormatCurrency(0)
                If aChild.SelectSingleNode(InvoiceMgnt.XmlAmount) IsNot Nothing Then
                    If aChild.SelectSingleNode(InvoiceMgnt.XmlAmount).SelectSingleNode(InvoiceMgnt.XmlAmount) IsNot Nothing Then DataRow(InvoiceMgnt.XmlAmount) = FormatCurrency(CDec(aChild.SelectSingleNode(InvoiceMgnt.XmlAmount).SelectSingleNode(InvoiceMgnt.XmlAmount).InnerText))
                End If

                ' Quantity is parsed with CDec in the current culture and stored back as text, so
                ' a value that does not parse throws, is caught, and the method returns False.
                If aChild.SelectSingleNode(InvoiceMgnt.XmlQuantity) IsNot Nothing Then DataRow(InvoiceMgnt.XmlQuantity) = CDec(aChild.SelectSingleNode(InvoiceMgnt.XmlQuantity).InnerText).ToString
                If aChild.SelectSingleNode("TotalDiscount") IsNot Nothing Then DataRow("TotalDiscount") = FormatCurrency(CDec(aChild.SelectSingleNode("TotalDiscount").InnerText))
                If aChild.SelectSingleNode("TotalVAT") IsNot Nothing Then DataRow("TotalVAT") = FormatCurrency(CDec(aChild.SelectSingleNode("TotalVAT").InnerText))
                ' The insurance and delivery value is read from the "InsurranceDelivry" element
                ' and written to the XmlInsurrance column.
                If aChild.SelectSingleNode("InsurranceDelivry") IsNot Nothing Then DataRow(InvoiceMgnt.XmlInsurrance) = FormatCurrency(CDec(aChild.SelectSingleNode("InsurranceDelivry").InnerText))
                ' The total is read from the XmlAmount element inside "TotalAmount" and shows
                ' FormatCurrency(0) when either element is missing.
                DataRow(InvoiceMgnt.XmlTotal) = FormatCurrency(0)
                If aChild.SelectSingleNode("TotalAmount") IsNot Nothing Then
                    If aChild.SelectSingleNode("TotalAmount").SelectSingleNode(InvoiceMgnt.XmlAmount) IsNot Nothing Then DataRow(InvoiceMgnt.XmlTotal) = FormatCurrency(CDec(aChild.SelectSingleNode("TotalAmount").SelectSingleNode(InvoiceMgnt.XmlAmount).InnerText))
                End If

                ' Cleared first so an updated row does not keep the categories from its previous
                ' content.
                If InvoicesTable.Columns.Contains("Categories") Then DataRow("Categories") = DBNull.Value
                If theCategory IsNot Nothing Then
                    DataRow("Category") = theCategory.Category
                    ' The joined list is written only when no CategoryList was given, matching
                    ' BuildTable, which creates the Categories column only in that case; a
                    ' selection of "A" and "B" becomes "A|B".
                    If InvoicesTable.Columns.Contains("Categories") AndAlso CategoryList Is Nothing Then
                        DataRow("Categories") = ListMgnt.ListToString(theCategory.CategorySelected, "|")
                    End If
                End If
                ' Custom fields of the node go to the Customs table through AddressBookGeneric,
                ' which receives the invoice row so child rows can match its id under the customID
                ' relation.
                AddressBookGeneric.SetTableCustoms(customsTable, aChild, DataRow, upCaseCustom, updateRowFromId)

                SetTableFrom = True

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to set the Invoice Node to Table.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LogError)
            End Try
        End Function

#Region "Global Category Table"

        ''' <summary>
        ''' Fills theDataSet with the invoices that pass every filter and returns True only when at
        ''' least one row was added, so an empty invoice list also returns False. onlyThisRecord
        ''' stops the scan at the first node with that id, and onlyThisAddress keeps only invoices
        ''' that have an address of kind typeAddress whose tag starts with that value.
        ''' </summary>
        Public Function GetTable(ByRef theDataSet As DataSet, Optional ByVal upCaseCustom As Boolean = True, Optional ByVal addCaptionColumn As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal addPrivateRecord As Boolean = True, Optional ByVal onlyThisRecord As String = Nothing, Optional ByVal displayProgress As Boolean = True, Optional ByVal onlyThisAddress As String = Nothing, Optional ByVal typeAddress As String = "Recipient") As Boolean
            GetTable = False

            Dim thisInvoicesTable As DataTable = Nothing
            Dim customsTable As DataTable = Nothing
            Try
                logIt("Getting Invoices list...", False, False, EventLogEntryType.Information)

                ' BuildTable replaces any tables already in theDataSet, so each call starts from
                ' empty tables.
                If Not BuildTable(theDataSet, thisInvoicesTable, customsTable, addCaptionColumn, CategoryList) Then Exit Function

                ' When the invoice node is missing the tables stay empty and the method returns
                ' False without logging an error.
                Dim theNode As XmlNode = GetNode(XmlInvoicePath)
                If theNode IsNot Nothing Then
                    logIt("Setting Invoice main table.", False, False, EventLogEntryType.Information)
                    Dim attributeId As XmlAttribute = Nothing

                    Dim theCategory As New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, XmlService)

                    Dim currentId As String = Nothing
                    Dim currentTotal As Integer = 0
                    Dim percentTotal As Double = 0
                    ' The node count drives both the progress bar and the percentage, and is also
                    ' stored in theCounters below whatever the filters keep.
                    Dim totalNode As Integer = theNode.ChildNodes.Count
                    Dim msgString As String = Nothing

                    ' We initialize the progress bar.
                    BusyMgnt.InitProgressBar(totalNode, True, False, False)

                    '*****************************************
                    ' No need to collect all address when looking for on record
                    If Len(onlyThisRecord) <= 0 And displayProgress Then
                        ' The progress message is built only for a full scan with progress shown;
                        ' otherwise msgString stays Nothing and no percentage is shown.
                        msgString = LanguageMgnt.GetClassTitle(XmlInvoice, False) & " = #" & totalNode & ". " & LanguageMgnt.GetClassLabel("AddressBook", 8, Nothing, False) & " "
                    End If

                    '*****************************************
                    ' Add all invoices
                    For Each aChild As XmlNode In theNode.ChildNodes
                        ' Len of Nothing is 0, so a missing onlyThisRecord counts as a full scan.
                        If Len(onlyThisRecord) <= 0 Then
                            If totalNode > 0 Then
                                currentTotal += 1
                                ' With 8 nodes, the third node gives 3 / 8 * 100 = 37.5, which
                                ' Math.Round rounds to the even value 38.
                                percentTotal = Math.Round((currentTotal / totalNode) * 100, 0)
                                ' We add progress... progress...
                                If displayProgress Then BusyMgnt.Busy(msgString & percentTotal & "%", True, False)
                            End If
                        End If

                        ' Collect invoice categories
                        If theCategory IsNot Nothing Then
                            ' One category object is reused for every node and reloaded from each
                            ' node before the category filter reads its selection.
                            If Not theCategory.SetFromXmlNode(Me, aChild) Then logIt("Unable to set invoice categories from Xml: " & Id, False, False, EventLogEntryType.Information)
                        End If

                        ' We keep going or continue collecting invoice depending on category.
                        If CategoryList Is Nothing OrElse CategoryList.Count <= 0 OrElse (theCategory IsNot Nothing AndAlso ListMgnt.ListContainsList(CategoryList, theCategory.CategorySelected)) Then

                            ' With addPrivateRecord False, nodes whose Personal attribute reads as
                            ' True are skipped; CBool throws on text it cannot read, which ends
                            ' the whole scan through the catch below.
                            If Not addPrivateRecord Then
                                attributeId = aChild.Attributes.GetNamedItem("Personal")
                                If attributeId IsNot Nothing AndAlso CBool(attributeId.InnerText) Then Continue For
                            End If

                            ' Only addresses whose element name equals typeAddress are tested,
                            ' except that typeAddress "Address" accepts every address element.
                            If Len(onlyThisAddress) > 0 Then
                                Dim foundAddress As Boolean = False
                                If aChild.SelectSingleNode("Addresses") IsNot Nothing AndAlso aChild.SelectSingleNode("Addresses").ChildNodes IsNot Nothing Then
                                    For Each anAddressNode As XmlNode In aChild.SelectSingleNode("Addresses").ChildNodes
                                        If anAddressNode.Name = typeAddress Or typeAddress = "Address" Then
                                            Dim anAddress As New ListViewMgnt.ListViewStore(logActivity)
                                            anAddress.SetFromXmlNode(Me, anAddressNode)
                                            ' The tag holds fields joined by "]|[" and only the
                                            ' first one is compared, so a tag "A1]|[x" matches
                                            ' onlyThisAddress "A1".
                                            If Len(anAddress.Tag) > 0 AndAlso Split(anAddress.Tag, "]|[")(0) = onlyThisAddress Then
                                                foundAddress = True
                                                Exit For
                                            Else
                                                ' For a specific address kind only the first address
                                                ' of that kind is tested; for "Address" the search
                                                ' goes on through all addresses.
                                                If typeAddress <> "Address" Then Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                ' Invoices with no matching address, or no Addresses element at
                                ' all, are left out of the table.
                                If Not foundAddress Then Continue For
                            End If

                            ' Nodes without an id attribute are never added to the table.
                            attributeId = aChild.Attributes.GetNamedItem("id")
                            If attributeId IsNot Nothing Then
                                currentId = attributeId.InnerText
                                ' Case we are collecting only one record
                                If Len(onlyThisRecord) <= 0 OrElse currentId = onlyThisRecord Then
                                    ' The result is not checked, so a node that fails to convert
                                    ' is logged inside SetTableFrom and the scan goes on with the
                                    ' next node.
                                    SetTableFrom(thisInvoicesTable, customsTable, currentId, aChild, upCaseCustom, theCategory, CategoryList, False)
                                    ' Case we are not collecting all records
                                    If Len(onlyThisRecord) > 0 AndAlso currentId = onlyThisRecord Then Exit For
                                End If
                            End If
                        End If
                    Next

                    ' The counter receives the total number of invoice nodes, not the number of
                    ' rows kept by the filters.
                    If theCounters IsNot Nothing Then theCounters(XmlInvoices) = theNode.ChildNodes.Count
                End If

                ' If something has been collected from Xml, the set the table to handle it.
                If thisInvoicesTable.Rows.Count > 0 Then GetTable = True

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to set Invoice tables.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LogError)
            End Try
        End Function
        ''' <summary>
        ''' Loads into the shared DisplayTableProcess DataSet, creating it on first use, with
        ''' progress shown, no address filter and the recipient address kind; UpdateTable later
        ''' refreshes rows in this same DataSet.
        ''' </summary>
        Public Function GetTable(Optional ByVal upCaseCustom As Boolean = True, Optional ByVal addCaptionColumn As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal addPrivateRecord As Boolean = True, Optional ByVal onlyThisRecord As String = Nothing) As Boolean
            GetTable = False

            Try
                If DisplayTableProcess Is Nothing Then DisplayTableProcess = New DataSet
                If DisplayTableProcess Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate object Invoice table.", False, False, True, True, LogEventManagement.TypeOfLog.LogError)
                    Exit Function
                End If

                ' Passing the DataSet on rebuilds its tables, so earlier rows are replaced rather
                ' than merged.
                GetTable = GetTable(DisplayTableProcess, upCaseCustom, addCaptionColumn, CategoryList, addPrivateRecord, onlyThisRecord, True, Nothing, InvoiceMgnt.XmlRecipient)

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to set object Invoice tables.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LogError)
            End Try
        End Function

#End Region

        ''' <summary>
        ''' Refreshes the row of one invoice in DisplayTableProcess from its XML node. Before any
        ''' load it does a full GetTable with fixed options, ignoring onlyThisRecord, upCaseCustom
        ''' and CategoryList. With no invoice node of that id, or no row with that id yet, it
        ''' returns False and adds nothing.
        ''' </summary>
        Public Function UpdateTable(ByVal onlyThisRecord As String, Optional ByVal upCaseCustom As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing) As Boolean
            UpdateTable = False

            Try
                ' If the table is empty we run the getTable operation
                If DisplayTableProcess Is Nothing Then Return GetTable(True, False, Nothing, True, Nothing)

                ' Finds the invoice element under XmlInvoicePath whose "id" attribute equals
                ' onlyThisRecord.
                Dim theNode As XmlNode = FindElement(XmlInvoicePath, XmlInvoice, "id", onlyThisRecord)
                If theNode IsNot Nothing Then
                    ' Collect invoice categories
                    Dim theCategory As New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, XmlService)
                    If theCategory IsNot Nothing Then
                        If Not theCategory.SetFromXmlNode(Me, theNode) Then logIt("Unable to collect Invoice categories from Xml: " & onlyThisRecord, False, False, EventLogEntryType.Information)
                    End If

                    ' If DisplayTableProcess lacks the invoice table, Tables returns Nothing and
                    ' SetTableFrom returns False without touching anything.
                    UpdateTable = SetTableFrom(DisplayTableProcess.Tables(XmlInvoices), DisplayTableProcess.Tables("Customs"), onlyThisRecord, theNode, upCaseCustom, theCategory, CategoryList, True)
                End If

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- updating Invoice tables from object operation failed: " & onlyThisRecord & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LogError)
            End Try
        End Function

#End Region

        ''' <summary>
        ''' Sets a grid's columns from the names returned by GetXmlColumns("Columns"), one column
        ''' per entry. With clearColumns False the existing columns stay and the new ones are
        ''' appended after them.
        ''' </summary>
        Public Function UpdateColumnsTable(ByRef theGrid As DataGridView, Optional ByVal clearColumns As Boolean = True) As Boolean
            UpdateColumnsTable = False

            Try
                If theGrid Is Nothing Then Exit Function

                ' Rows are always removed, since rows shaped for the old columns would not fit the
                ' new ones.
                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()
                If theGrid.ColumnCount > 0 And clearColumns Then theGrid.Columns.Clear()

                Dim theColumns As Dictionary(Of String, String) = GetXmlColumns("Columns")
                For Each theColumnKey As String In theColumns.Keys
                    ' The dictionary value, not its key, is passed to GridViewMgnt.AddColumn for
                    ' each column.
                    GridViewMgnt.AddColumn(theGrid, theColumns(theColumnKey).ToString, Nothing, False, False, DataGridViewContentAlignment.MiddleLeft, False)
                Next

                ' With clearColumns False this is True whenever the grid already had columns, even
                ' if GetXmlColumns returned none.
                If theGrid.ColumnCount > 0 Then UpdateColumnsTable = True

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to update columns grid view.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LogError)
            End Try
        End Function
        ''' <summary>
        ''' DataTable counterpart of the grid overload: it always clears both rows and columns
        ''' before adding one column per name from GetXmlColumns("Columns").
        ''' </summary>
        Public Function UpdateColumnsTable(ByRef theTable As DataTable) As Boolean
            UpdateColumnsTable = False

            Try
                If theTable Is Nothing Then Exit Function

                If theTable.Rows.Count > 0 Then theTable.Rows.Clear()
                If theTable.Columns.Count > 0 Then theTable.Columns.Clear()

                ' Two entries with the same value would give the DataTable a duplicate column
                ' name, which throws and is logged through the catch below.
                Dim theColumns As Dictionary(Of String, String) = GetXmlColumns("Columns")
                For Each theColumnKey As String In theColumns.Keys
                    ' Columns are named by the chosen column names, as in the grid, and take the default String type.
                    theTable.Columns.Add(theColumns(theColumnKey))
                Next

                ' An empty column list from GetXmlColumns leaves the table without columns and
                ' returns False.
                If theTable.Columns.Count > 0 Then UpdateColumnsTable = True

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to update columns table.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LogError)
            End Try
        End Function
    End Class

#End Region

End Module
