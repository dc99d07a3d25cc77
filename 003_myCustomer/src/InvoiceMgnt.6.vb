' Extends the invoice XML database class with statistics, import and search, and defines two enums
' for invoice kind and status. UpdateStats rebuilds a counter dictionary from every invoice node
' and writes it under /Root/Metrics through XmlSaveStats; XmlReadStats loads those counters back.
' Import pushes one invoice view into the XML and adds its statistics, while the ImportXmlNodes
' overloads open a source (a file, asking for a password if it is not plain XML) and run every
' invoice node through Import. Search and DisplaySearch collect matching nodes and pass them to
' FormatedSearch, which turns each node's enclosing invoice into DataSet rows.
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports System.Xml

Imports LibraryGlobal
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryTool

Partial Public Module InvoiceMgnt

#Region "Structure"
    Partial Public Class ClassInvoiceDB
        Inherits XmlDataMgnt.XmlMgnt

#Region "Statistic and metrics"

        ''' <summary>
        ''' Returns True only when the invoice path node exists and XmlSaveStats succeeds. If the
        ''' node is missing, the counters stay as SetUpStatistics left them and nothing is saved.
        ''' </summary>
        Public Function UpdateStats() As Boolean
            Dim theFound As Boolean = False
            Try
                If Me.theCounters Is Nothing Then Me.theCounters = New Generic.Dictionary(Of String, Integer)
                If Me.theCounters Is Nothing Then Exit Function
                ' Clearing before SetUpStatistics makes this run start from an empty dictionary,
                ' so totals from an earlier call are not added to again.
                If Not Me.theCounters.Count <= 0 Then Me.theCounters.Clear()
                SetUpStatistics()

                ' The XmlInvoices key gets the raw number of child nodes, so with 12 invoice
                ' elements it holds 12 whatever AddStatistics later records per node.
                Dim theNode As XmlNode = MyBase.GetNode(InvoiceMgnt.XmlInvoicePath)
                If theNode IsNot Nothing Then

                    'Counting the invoices
                    Me.theCounters.Item(InvoiceMgnt.XmlInvoices) = theNode.ChildNodes.Count

                    'Each invoice nodes
                    For Each anInvoiceNode As XmlNode In theNode.ChildNodes
                        ' This is the XmlNode overload of AddStatistics; Import calls the
                        ' ClassInvoiceView overload for a single new invoice.
                        AddStatistics(anInvoiceNode)
                    Next
                    theFound = Me.XmlSaveStats()

                End If
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- unable to update Billing statistics." & "|" & ex.Message)
            End Try
            Return theFound
        End Function

        ''' <summary>
        ''' The caller's AutoFileLoading and AutoFileSaving values are switched off only for the
        ''' node creation and the dictionary push. Finally restores them, so they come back
        ''' unchanged even when an exception is logged.
        ''' </summary>
        Public Function XmlSaveStats() As Boolean
            Dim returnValue As Boolean = False
            Dim isFileLoadingAlready As Boolean = MyBase.AutoFileLoading
            Dim isFileSavingAlready As Boolean = MyBase.AutoFileSaving

            Try
                MyBase.AutoFileLoading = False
                MyBase.AutoFileSaving = False

                ' The Metrics node is created on the first save only; later saves reuse it.
                If MyBase.isPathExist("/Root/Metrics") = False Then
                    MyBase.CreateNode("/Root/", "Metrics")
                End If

                ' XmlInvoices is passed as the name argument for the pushed list; XmlReadStats
                ' reads the counters back from /Root/Metrics/Invoices.
                returnValue = MyBase.XmlPushDictionaryList(MyBase.GetNode("/Root/"), "/Root/Metrics", Me.theCounters, InvoiceMgnt.XmlInvoices)
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- unable to save statistic values: Invoices" & "|" & ex.Message)
            Finally
                MyBase.AutoFileLoading = isFileLoadingAlready
                MyBase.AutoFileSaving = isFileSavingAlready
            End Try
            Return returnValue
        End Function

        ''' <summary>
        ''' Fills theCounters from the saved metrics node and returns the library's success flag, or
        ''' False if an exception is logged.
        ''' </summary>
        Public Function XmlReadStats() As Boolean
            Dim returnValue As Boolean = False
            Try
                returnValue = MyBase.XmlSetDictionaryList(MyBase.GetNode("/Root/Metrics/Invoices"), Me.theCounters)
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- unable to read statistic values: Invoices" & "|" & ex.Message)
            End Try
            Return returnValue
        End Function

        ''' <summary>
        ''' Rebuilds a Category table with two string columns, Label and count, so counts are held
        ''' as text. An existing table of that name is removed first, which lets repeated calls
        ''' avoid a duplicate-name error. A Nothing dataset returns False without logging.
        ''' </summary>
        Private Function BuildMetricTables(ByRef theDataSet As DataSet) As Boolean
            Dim isDone As Boolean = False
            Try
                If theDataSet Is Nothing Then Exit Try

                Dim sourceTableLabels() As String = {"Category"}
                For Each aLabel In sourceTableLabels
                    If theDataSet.Tables.Contains(aLabel) = True Then theDataSet.Tables.Remove(aLabel)
                    Dim aDataTable As New DataTable(aLabel)
                    If aDataTable IsNot Nothing Then
                        aDataTable.Columns.Add("Label", Type.GetType("System.String"))
                        aDataTable.Columns.Add("count", Type.GetType("System.String"))
                        theDataSet.Tables.Add(aDataTable)
                        ' AcceptChanges runs after each table is added, so the dataset carries no
                        ' pending changes once the loop ends.
                        theDataSet.AcceptChanges()
                    End If
                Next
                isDone = True
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- building Invoice metrics tables operation failed." & "|" & ex.Message)
            End Try
            Return isDone
        End Function

        ''' <summary>
        ''' Needs theMetrics to be set; otherwise it only logs. The dialog is modal and is disposed
        ''' in Finally whether it closes normally or throws.
        ''' </summary>
        Public Sub DisplayMetrics()
            Dim budgetMetric As InvoiceMetricDialog = Nothing
            Try
                If Me.theMetrics Is Nothing Then
                    MyBase.logIt("Unable to display metric invoice dialog. Metrics content is empty.")
                    Exit Try
                End If
                budgetMetric = New InvoiceMetricDialog(Me.theMetrics, Me.theCounters, MyBase.logActivity)
                If budgetMetric Is Nothing Then
                    MyBase.logIt("Unable to allocate metric invoice dialog.")
                    Exit Try
                End If
                budgetMetric.ShowDialog()
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- displaying Invoice metrics dialog operation failed." & "|" & ex.Message)
            Finally
                If budgetMetric IsNot Nothing Then budgetMetric.Dispose()
                budgetMetric = Nothing
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Statistics are added only after PushToXml succeeds. A statistics failure is just logged
        ''' and the method still returns True; a null invoice returns False without any log.
        ''' </summary>
        Public Function Import(ByVal theInvoice As InvoiceMgnt.ClassInvoiceView, Optional ByVal dontDeletePrevious As Boolean = False) As Boolean
            Dim returnValue As Boolean = False
            Try
                If theInvoice Is Nothing Then Exit Try
                returnValue = theInvoice.PushToXml(Me, dontDeletePrevious, InvoiceMgnt.XmlInvoices)
                If returnValue = True Then
                    If AddStatistics(theInvoice) = False Then MyBase.logIt("Error on updating Invoice statistic of imported data.")
                Else
                    MyBase.logIt("Error on pushing Invoice imported values to XML file.")
                End If
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- importing values from Invoice object operation failed." & "|" & ex.Message)
            End Try
            Return returnValue
        End Function

        ''' <summary>
        ''' Returns True only when at least one invoice was imported. A node that fails to load is
        ''' logged and skipped, and the loop carries on with the next one.
        ''' </summary>
        Public Function ImportXmlNodes(ByVal importNodes As XmlDataMgnt.XmlMgnt, Optional ByVal askConfirmation As Boolean = False) As Boolean
            Dim returnValue As Boolean = False
            Try
                If importNodes Is Nothing Then
                    MyBase.logIt("Unable to import Invoice content from null Xml object.")
                    Exit Try
                End If

                Dim invoicePath As String = InvoiceMgnt.XmlInvoicePath
                If importNodes.isPathExist(invoicePath) = False Then
                    MyBase.logIt("Unable to load from file without Xml Invoice path: " & invoicePath)
                    Exit Try
                End If

                Dim theNodes As XmlNode = importNodes.GetNode(invoicePath)
                Dim importCount As Integer = 0

                ' DialogYesNo is compared with 6, the Yes result of MsgBoxResult. No and Cancel
                ' both stop before any node is imported.
                If askConfirmation Then
                    If DialogMgnt.DialogYesNo(LanguageMgnt.GetClassLabel("AddressBook", 5) & vbNewLine & vbNewLine _
                                            & LanguageMgnt.GetClassLabel("AddressBook", 6) & theNodes.ChildNodes.Count, Nothing, MsgBoxStyle.YesNoCancel) <> 6 Then Exit Try
                End If

                For Each aNode As XmlNode In theNodes.ChildNodes
                    Dim aValue As New ClassInvoiceView(MyBase.logActivity)

                    If aValue IsNot Nothing Then
                        If aValue.SetFromXmlNode(importNodes, aNode) = False Then
                            MyBase.logIt("Unable to initialize Invoice View from XmlNode.")
                        Else
                            ' When CheckUniqueId returns True, a new Id is generated before
                            ' import, so an incoming invoice does not keep a clashing Id.
                            If CheckUniqueId(aValue.Id) Then
                                MyBase.logIt("Invoice Id is not unique: " & aValue.Id)
                                aValue.GenerateId()
                            End If
                            ' Passes False for dontDeletePrevious, so each imported invoice goes
                            ' through PushToXml's default handling of an earlier entry.
                            If Me.Import(aValue, False) = True Then
                                importCount += 1
                                MyBase.logIt("Successful of Invoice values setting from file: " & aValue.Id)
                            End If
                        End If
                    End If
                    aValue = Nothing
                Next

                If importCount > 0 Then
                    ' The count message appears only in confirmation mode; a silent import just
                    ' returns True.
                    If askConfirmation = True Then DialogMgnt.DialogMessage(LanguageMgnt.GetClassLabel("AddressBook", 3) & importCount)
                    returnValue = True
                Else
                    MyBase.logIt("Ending of import Invoice process: #" & importCount)
                End If

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- importing Xml Invoice Nodes operation failed." & "|" & ex.Message)
            End Try
            Return returnValue
        End Function

        ''' <summary>
        ''' A missing file returns False with no log. A password is needed only when the file is not
        ''' plain XML and none was given. For example, an encrypted file with filePassword Nothing
        ''' and askConfirmation False records an error and returns False, while askConfirmation True
        ''' prompts the user and stops if the answer is empty.
        ''' </summary>
        Public Function ImportXmlNodes(ByVal theFile As String, Optional ByVal askConfirmation As Boolean = False, Optional ByVal filePassword As String = Nothing) As Boolean
            Dim returnValue As Boolean = False
            Dim importXml As XmlDataMgnt.XmlMgnt = Nothing
            Dim dialogLabel As String = filePassword
            Try
                If File.Exists(theFile) = False Then Exit Try

                If XmlDataMgnt.IsXmlFile(theFile) = False And Len(dialogLabel) <= 0 Then
                    If askConfirmation = True Then
                        MyBase.logIt("Asking password to read the crypted invoice database...")
                        dialogLabel = DialogMgnt.DialogText(LanguageMgnt.GetMessage(73), System.Windows.Forms.Application.ProductName)
                        If Len(dialogLabel) <= 0 Then
                            MyBase.logIt("Password is empty. Unable to open and import the invoice database: " & theFile)
                            Exit Try
                        End If
                        ' The busy indicator is shown with the file name only on the interactive
                        ' password path.
                        BusyMgnt.Busy("Import: " & theFile)
                        MyBase.logIt("Openning the invoice database with a password: " & theFile)
                    Else
                        LibraryGlobal.ErrorListMgnt.AddError("Unable to open and import the invoice database without password." & "|" & theFile)
                        Exit Try
                    End If
                End If

                ' dialogLabel holds either the given password or the typed one, and it is what the
                ' XmlMgnt constructor receives for opening the file.
                importXml = New XmlDataMgnt.XmlMgnt(theFile, False, Nothing, "Root", MyBase.logActivity, dialogLabel, False, Nothing, True)
                If importXml Is Nothing Then
                    MyBase.logIt("Unable to allocate new Xml object to import Invoice content from: " & theFile)
                    Exit Try
                End If

                ' The same askConfirmation flag drives both the node-count prompt and the final
                ' count message in the object overload.
                returnValue = ImportXmlNodes(importXml, askConfirmation)
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- importing Xml Invoice Nodes from file operation failed." & "|" & ex.Message)
            Finally
                If importXml IsNot Nothing Then importXml = Nothing
            End Try
            Return returnValue
        End Function

        ''' <summary>
        ''' Returns Nothing for a null or empty result list or when the tables cannot be built. Each
        ''' hit is walked up to its enclosing invoice element; hits with no such parent or no id
        ''' attribute are skipped.
        ''' </summary>
        Public Function FormatedSearch(ByVal searchResult As Generic.List(Of XmlNode)) As DataSet
            Dim returnValue As DataSet = Nothing
            Try
                If searchResult Is Nothing Then
                    MyBase.logIt("No search result.")
                    Exit Try
                End If

                If searchResult.Count <= 0 Then
                    MyBase.logIt("Empty search result.")
                    Exit Try
                End If

                Dim theDataTable As DataTable = Nothing
                Dim theMetricDataTable As DataTable = Nothing
                Dim theSearchResults As New DataSet()
                If theSearchResults Is Nothing Then
                    MyBase.logIt("Unable to allocate table to collect search result.")
                    Exit Try
                End If

                ' The tables that SetTableFrom fills come from this BuildTable call. If it returns
                ' False, no DataSet is returned.
                If Me.BuildTable(theSearchResults, theDataTable, theMetricDataTable, True) = False Then
                    MyBase.logIt("Unable to build table to store search result.")
                    Exit Try
                End If

                'Collect and return datas
                Dim theAttributes As XmlAttribute = Nothing
                Dim theParentNode As XmlNode = Nothing

                For Each aNode As XmlNode In searchResult
                    If aNode Is Nothing = True Then Continue For

                    ' A hit can be any descendant, such as a text field deep inside an invoice.
                    ' Climbing to the XmlInvoice ancestor makes every row describe a whole
                    ' invoice.
                    theParentNode = MyBase.GetParentNode(aNode, InvoiceMgnt.XmlInvoice)
                    If theParentNode Is Nothing = True Then Continue For

                    theAttributes = CType(theParentNode.Attributes.GetNamedItem("id"), XmlAttribute)
                    If theAttributes Is Nothing = True Then Continue For

                    Me.SetTableFrom(theDataTable, theMetricDataTable, theAttributes.InnerText, theParentNode, True)
                Next
                ' The DataSet is returned even if every hit was skipped, so a caller can receive
                ' tables with no rows.
                returnValue = theSearchResults

            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- formating found Invoice data operation failed." & "|" & ex.Message)
            End Try
            Return returnValue
        End Function

        Public Function DisplaySearch(Optional ByVal addedLabel As String = Nothing) As DataSet
            Dim returnValue As DataSet = Nothing
            Try
                ' Searches from /Root/ through the base search dialog; addedLabel is passed on
                ' unchanged.
                returnValue = Me.FormatedSearch(MyBase.SearchDialog("/Root/", addedLabel))
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- searching Invoice data from Dialog operation failed." & "|" & ex.Message)
            End Try
            Return returnValue
        End Function

        Public Function Search(ByVal theValue As String, Optional ByVal upperCase As Boolean = True, Optional ByVal wholeText As Boolean = False, Optional ByVal thePath As String = "/Root/", Optional ByVal stopOnFirst As Boolean = True) As DataSet
            Dim returnValue As DataSet = Nothing
            Try
                ' The value is trimmed and upperCase is inverted before the call, so the default
                ' upperCase True sends False to SearchInPath. The second argument is always False.
                returnValue = Me.FormatedSearch(MyBase.SearchInPath(Trim(theValue), False, Not upperCase, wholeText, thePath, stopOnFirst))
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(MyBase.InfoLabel & "- searching Invoice data operation failed." & "|" & ex.Message)
            End Try
            Return returnValue
        End Function

    End Class
#End Region

#Region "Enumerations"
    ''' <summary>
    ''' The explicit values 0 to 4 fix the integer each kind maps to, so reordering the members does
    ''' not change them.
    ''' </summary>
    Public Enum InvoiceType
        Quote = 0
        Invoice = 1
        Receipt = 2
        Order = 3
        Delivry = 4
    End Enum

    ''' <summary>
    ''' Undefined is 0, which is the value an uninitialised InvoiceStatus variable takes by default
    ''' in VB.
    ''' </summary>
    Public Enum InvoiceStatus
        Undefined = 0
        Working = 1
        Differed = 2
        Finished = 3
        Freecharge = 4
        Unpaid = 5
    End Enum
#End Region

End Module
