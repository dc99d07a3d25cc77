' Lets the form browse address books held on a remote server over HTTPS. A double-click opens the
' selected book, fills the info list and the per-domain counts from the returned XML, and then
' record lists and single records are fetched for the chosen domain. Every request goes through
' ServerPOSTrequest or ServerGETrequest, which first refresh the role, access and language headers
' in a shared dictionary. Request bodies join fields with "]|[" and carry the book's Tag and
' TheCurrentPassword, so OpenRemoteDB must succeed before GetRemoteRecords or ViewSelectedRecord
' can send a meaningful request. Failures are recorded in ErrorListMgnt rather than thrown, and
' Finally blocks clear the busy state.
Imports LibraryGlobal
Imports LibraryGlobal.LogEventManagement

Partial Public Class AddressBookClient
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the server reply was parsed and the remote data panel was enabled.
    ''' Any early return, error reply or exception leaves it False.
    ''' </summary>
    Private Function OpenRemoteDB() As Boolean
        Dim isOpen As Boolean = False
        Dim theResult As String
        Try
            If ListViewRemoteDB.SelectedItems.Count > 0 AndAlso ListViewRemoteDB.SelectedItems(0).Tag IsNot Nothing Then
                InitDataTab()
                ' A bold item triggers the password prompt. For a non-bold item,
                ' TheCurrentPassword keeps whatever value it already held and is sent as is.
                If ListViewRemoteDB.SelectedItems(0).Font.Bold Then
                    Dim isCancelled As Boolean = False
                    TheCurrentPassword = DialogMgnt.DialogText(LanguageMgnt.GetMessage(73, Nothing), Application.ProductName, Nothing, True, Nothing, True, False, isCancelled)
                    ' An empty or cancelled entry stops here, before the busy label is set. The
                    ' Finally block still runs NotBusy and refreshes the error button.
                    If Len(TheCurrentPassword) <= 0 Then
                        LogIt("Unable to open remote Address Book with empty password: " & ListViewRemoteDB.SelectedItems(0).Text)
                        Return isOpen
                    End If
                End If
                BusyMgnt.Busy(StatusInfoLabel, ListViewRemoteDB.SelectedItems(0).Text & "...", False, Nothing)
                InitDbInfoFields()
                ListViewRemoteCategories.Items.Clear()
                ' The body is the literal "DB" followed by the book Tag and the password, each
                ' closed by "]|[". For Tag "books1" and password "pw" it reads
                ' "DB]|[books1]|[pw]|[".
                theResult = ServerPOSTrequest(TextServer.Text.Trim(), TextPort.Text.Trim(), "DB]|[" & ListViewRemoteDB.SelectedItems(0).Tag.ToString() & "]|[" & TheCurrentPassword & "]|[")
                ' A reply containing "ERROR " anywhere counts as a failure, and so does an empty
                ' reply. Len of Nothing is 0, so a null reply from a failed POST lands here too.
                If InStr(theResult, "ERROR ") > 0 Or Len(theResult) <= 0 Then
                    ErrorListMgnt.AddError(theResult, True, False, True, True, TypeOfLog.Bug)
                Else
                    ' One XmlDocument is reused across openings. RemoveAll clears the previous
                    ' book's nodes so stale values cannot be read.
                    If TheXmlProperties IsNot Nothing Then
                        TheXmlProperties.RemoveAll()
                    Else
                        TheXmlProperties = New System.Xml.XmlDocument()
                    End If
                    If TheXmlProperties IsNot Nothing Then
                        Dim thePath As String = "/Root/AddressBook"
                        ' With no resolver, the parser cannot fetch external resources such as
                        ' DTDs referenced by the server text.
                        TheXmlProperties.XmlResolver = Nothing
                        ' The reply is treated as an XML fragment and wrapped in a single Root
                        ' element. A malformed fragment throws an XmlException, which the Catch
                        ' below logs.
                        TheXmlProperties.LoadXml("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & vbCrLf & "<Root>" & vbCrLf & theResult & vbCrLf & "</Root>" & vbCrLf)
                        ' Rows 0 to 8 of ListViewInfoDB must already exist in this fixed order,
                        ' otherwise the indexing throws. Child names are appended to the path
                        ' returned by XmlDataMgnt.CheckXmlPath.
                        ListViewInfoDB.Items(0).SubItems(1).Text = XmlDataMgnt.GetElementValue(TheXmlProperties.SelectSingleNode(XmlDataMgnt.CheckXmlPath(thePath) & "Title"))
                        ListViewInfoDB.Items(1).SubItems(1).Text = XmlDataMgnt.GetElementValue(TheXmlProperties.SelectSingleNode(XmlDataMgnt.CheckXmlPath(thePath) & "Notes"))
                        ' The created, changed and accessed values are attributes of the
                        ' AddressBook element itself, so the unmodified path is used.
                        ListViewInfoDB.Items(2).SubItems(1).Text = XmlDataMgnt.GetAttribute(TheXmlProperties.SelectSingleNode(thePath), "created")
                        ListViewInfoDB.Items(3).SubItems(1).Text = XmlDataMgnt.GetAttribute(TheXmlProperties.SelectSingleNode(thePath), "changed")
                        ListViewInfoDB.Items(4).SubItems(1).Text = XmlDataMgnt.GetAttribute(TheXmlProperties.SelectSingleNode(thePath), "accessed")
                        ' Each domain count is the "count" attribute of its child element. A
                        ' missing element or attribute yields an empty text that becomes "0".
                        ListViewInfoDB.Items(5).SubItems(1).Text = XmlDataMgnt.GetAttribute(TheXmlProperties.SelectSingleNode(XmlDataMgnt.CheckXmlPath(thePath) & "Contact"), "count")
                        If Len(ListViewInfoDB.Items(5).SubItems(1).Text) <= 0 Then
                            ListViewInfoDB.Items(5).SubItems(1).Text = "0"
                        End If
                        ' Domain rows 0 to 3 receive the Contact, Company, Invoice and Product
                        ' counts. This is the same order that GetSelectedDomain maps indexes to
                        ' domain names.
                        ListViewRemoteDomains.Items(0).SubItems(1).Text = ListViewInfoDB.Items(5).SubItems(1).Text
                        ListViewInfoDB.Items(6).SubItems(1).Text = XmlDataMgnt.GetAttribute(TheXmlProperties.SelectSingleNode(XmlDataMgnt.CheckXmlPath(thePath) & "Company"), "count")
                        If Len(ListViewInfoDB.Items(6).SubItems(1).Text) <= 0 Then
                            ListViewInfoDB.Items(6).SubItems(1).Text = "0"
                        End If
                        ListViewRemoteDomains.Items(1).SubItems(1).Text = ListViewInfoDB.Items(6).SubItems(1).Text
                        ListViewInfoDB.Items(7).SubItems(1).Text = XmlDataMgnt.GetAttribute(TheXmlProperties.SelectSingleNode(XmlDataMgnt.CheckXmlPath(thePath) & "Invoice"), "count")
                        If Len(ListViewInfoDB.Items(7).SubItems(1).Text) <= 0 Then
                            ListViewInfoDB.Items(7).SubItems(1).Text = "0"
                        End If
                        ListViewRemoteDomains.Items(2).SubItems(1).Text = ListViewInfoDB.Items(7).SubItems(1).Text
                        ListViewInfoDB.Items(8).SubItems(1).Text = XmlDataMgnt.GetAttribute(TheXmlProperties.SelectSingleNode(XmlDataMgnt.CheckXmlPath(thePath) & "Product"), "count")
                        If Len(ListViewInfoDB.Items(8).SubItems(1).Text) <= 0 Then
                            ListViewInfoDB.Items(8).SubItems(1).Text = "0"
                        End If
                        ListViewRemoteDomains.Items(3).SubItems(1).Text = ListViewInfoDB.Items(8).SubItems(1).Text
                        ListViewRemoteDomains.Enabled = True
                        ' Selects a default domain anew, so that this book's categories are listed and
                        ' a later record request has one to use.
                        ListViewRemoteDomains.SelectedItems.Clear()
                        ListViewRemoteDomains.Items(0).Selected = True
                        PanelRemoteData.Enabled = True
                        isOpen = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception while parsing or filling the lists is logged, and isOpen stays False.
            ErrorListMgnt.AddError("DBnetworkDlg- getting database info from remote server operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        Finally
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                ' The error button is enabled according to the error list's current state, whether
                ' or not this call added an error.
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If
            BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
        Return isOpen
    End Function

    Private Sub ListViewRemoteDB_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListViewRemoteDB.MouseDoubleClick
        Try
            ' The data command is enabled only when a book was actually opened. On success the
            ' view switches to the categories tab.
            ToolMainCommandData.Enabled = OpenRemoteDB()
            If ToolMainCommandData.Enabled Then
                TabNetworkDB.SelectedTab = TabPageNetworkCategories
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- opening database info from remote server operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
    End Sub

    Private Sub ListViewRemoteDB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewRemoteDB.SelectedIndexChanged
        Try
            ' Changing the selection clears the data tab, so rows from a previously opened book
            ' are not shown under a new selection.
            InitDataTab()
            ButtonDisplayDBcontent.Enabled = (ListViewRemoteDB.SelectedItems.Count > 0)

        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- selecting button to display database info operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
    End Sub

#Region "DB network access"

    ''' <summary>
    ''' Writes the three per-request headers into the given dictionary, or into OtherHeaders when
    ''' Nothing is passed. Existing keys are overwritten and missing keys are added.
    ''' </summary>
    Private Function UpdateVariableHeaders(ByRef theHeadersList As Dictionary(Of String, String), Optional theRole As String = "LOGIN", Optional thePassWord As String = Nothing) As Boolean
        Dim isUpdated As Boolean = False
        Try
            ' Dictionary is a reference type, so edits made through the fallback persist in
            ' OtherHeaders for later requests.
            Dim theHeaders As Dictionary(Of String, String) = If(theHeadersList, OtherHeaders)
            If theHeaders Is Nothing Then
                Return isUpdated
            End If
            ' The role and password are both encoded by ContactServerMgnt.localCode. The calls
            ' shown pass the default role "LOGIN" and no password, so the book password travels
            ' only in the request body.
            Dim theRoleCode As String = ContactServerMgnt.localCode(theRole, LogActivity)
            Dim theAccessCode As String = ContactServerMgnt.localCode(thePassWord, LogActivity)
            If theHeaders.ContainsKey("CAM-ROLE") Then
                theHeaders("CAM-ROLE") = theRoleCode
            Else
                theHeaders.Add("CAM-ROLE", theRoleCode)
            End If
            If theHeaders.ContainsKey("CAM-ACCESS") Then
                theHeaders("CAM-ACCESS") = theAccessCode
            Else
                theHeaders.Add("CAM-ACCESS", theAccessCode)
            End If
            ' The default Dictionary comparer is case-sensitive, so "CAM-Language" must match the
            ' key's casing exactly, or a second entry is added.
            If theHeaders.ContainsKey("CAM-Language") Then
                theHeaders("CAM-Language") = My.Application.Culture.DisplayName
            Else
                theHeaders.Add("CAM-Language", My.Application.Culture.DisplayName)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- setting non fixed headers data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
        Return isUpdated
    End Function

    Private Function ServerGETrequest(theServer As String, thePort As String, theFile As String, Optional theRole As String = "LOGIN", Optional thePassWord As String = Nothing, Optional ByRef theHeadersList As Dictionary(Of String, String) = Nothing) As String
        Dim theResult As String = Nothing
        Try
            Dim theHeaders As Dictionary(Of String, String) = If(theHeadersList, OtherHeaders)
            Dim theUrl As String = "https://" & theServer & ":" & thePort & "/"
            UpdateVariableHeaders(theHeaders, theRole, thePassWord)
            ' Returns Nothing if an exception is caught. Otherwise it returns whatever GETrequest
            ' produces.
            theResult = LibraryHTTP.HttpClientMod.GETrequest(theUrl & theFile, Nothing, Nothing, 0, 30000, theHeaders, "", "")
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- getting data content form server operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
        Return theResult
    End Function

    Private Function ServerPOSTrequest(theServer As String, thePort As String, theData As String, Optional theRole As String = "LOGIN", Optional thePassWord As String = Nothing, Optional ByRef theHeadersList As Dictionary(Of String, String) = Nothing) As String
        Dim theResult As String = Nothing
        Try
            Dim theHeaders As Dictionary(Of String, String) = If(theHeadersList, OtherHeaders)
            ' The POST goes to the server root with no trailing slash. The body is sent as
            ' form-urlencoded, exactly as theData was built.
            Dim theUrl As String = "https://" & theServer & ":" & thePort
            UpdateVariableHeaders(theHeaders, theRole, thePassWord)
            theResult = LibraryHTTP.HttpClientMod.POSTrequest(theUrl, theData, Nothing, Nothing, 0, 30000, "application/x-www-form-urlencoded", Nothing, Nothing, theHeaders, "", "")
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- posting data to the server operation failed: " & theServer & ":" & thePort & "|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
        Return theResult
    End Function

    ''' <summary>
    ''' Returns "CONTACT" when the list is empty or the selected index is outside 0 to 3.
    ''' </summary>
    Private Function GetSelectedDomain() As String
        Dim theDomain As String = "CONTACT"
        Try
            If ListViewRemoteDomains.Items.Count <= 0 Then
                Return theDomain
            End If
            If ListViewRemoteDomains.SelectedItems.Count <= 0 Then
                ' This is a side effect: when nothing is selected, item 0 becomes selected, and
                ' the list's selection events may fire.
                ListViewRemoteDomains.Items(0).Selected = True
            End If
            Select Case ListViewRemoteDomains.SelectedItems(0).Index
                Case 0
                    theDomain = "CONTACT"
                Case 1
                    theDomain = "COMPANY"
                Case 2
                    theDomain = "INVOICE"
                Case 3
                    theDomain = "PRODUCT"
            End Select
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- getting remote domains operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
        Return theDomain
    End Function

    ''' <summary>
    ''' Prepares DataGridRemoteData with the default table layout of the selected domain. A False
    ''' result makes GetRemoteRecords stop before any request is sent.
    ''' </summary>
    Private Function InitTableResult() As Boolean
        Dim isDone As Boolean = False
        Try
            Select Case GetSelectedDomain()
                Case "CONTACT"
                    If Not AddressBookMgnt.SetDefaultContactTable(DataGridRemoteData, True) Then
                        ErrorListMgnt.AddError("Unable to initialize the data table destination from Contact.", False, False, True, True, TypeOfLog.Bug)
                        Return isDone
                    End If
                Case "COMPANY"
                    If Not AddressBookMgnt.SetDefaultCompanyTable(DataGridRemoteData, True) Then
                        ErrorListMgnt.AddError("Unable to initialize the data table destination from Company.", False, False, True, True, TypeOfLog.Bug)
                        Return isDone
                    End If
                Case "INVOICE"
                    If Not AddressBookMgnt.SetDefaultInvoiceTable(DataGridRemoteData, True) Then
                        ErrorListMgnt.AddError("Unable to initialize the data table destination from Invoice.", False, False, True, True, TypeOfLog.Bug)
                        Return isDone
                    End If
                Case "PRODUCT"
                    If Not AddressBookMgnt.SetDefaultProductTable(DataGridRemoteData, True) Then
                        ErrorListMgnt.AddError("Unable to initialize the data table destination from Product.", False, False, True, True, TypeOfLog.Bug)
                        Return isDone
                    End If
            End Select
            isDone = True
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- initializing result table operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
        Return isDone
    End Function

    ''' <summary>
    ''' Joins the text of checked categories, each followed by ";". For checked "Family" and "Work"
    ''' the result is "Family;Work;". With none checked it returns Nothing, which concatenates as an
    ''' empty field.
    ''' </summary>
    Private Function GetCategoriesList() As String
        Dim theList As String = Nothing
        Try
            For Each theItem As ListViewItem In ListViewRemoteCategories.Items
                If theItem.Checked Then
                    theList = theList & theItem.Text & ";"
                End If
            Next
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- getting categories list operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
        Return theList
    End Function

    Private Function SetTableWithResult(theResult As String) As Boolean
        Dim isDone As Boolean = False
        Try
            If InStr(theResult, "ERROR ") > 0 Then
                ' A not-found reply is logged and shown as localized message 80. Any other error
                ' reply is shown verbatim, and the function returns False.
                If InStr(theResult, "ERROR 404 NOT FOUND") > 0 Then
                    LogIt(theResult)
                    DialogMgnt.DialogMessage(LanguageMgnt.GetMessage(80, Nothing), Nothing)
                Else
                    DialogMgnt.DialogMessage(theResult, "Error")
                End If
            Else
                Dim theReader As New System.IO.StringReader(theResult)
                Dim theDataSet As New DataSet()
                If theDataSet IsNot Nothing Then
                    ' ReadXml builds the DataSet's tables from the reply text. Non-XML text
                    ' throws, and the Catch logs it against the server name.
                    theDataSet.ReadXml(theReader)
                    ' The domain is read again here, so the grid layout follows the current
                    ' selection. This matches the layout chosen earlier by InitTableResult.
                    Select Case GetSelectedDomain()
                        Case "CONTACT"
                            AddressBookMgnt.SetContactGridView(DataGridRemoteData, Nothing, theDataSet, True, Nothing)
                        Case "COMPANY"
                            AddressBookMgnt.SetCompanyGridView(DataGridRemoteData, Nothing, theDataSet, True, Nothing)
                        Case "INVOICE"
                            AddressBookMgnt.SetInvoiceGridView(DataGridRemoteData, Nothing, theDataSet, True, Nothing, True)
                        Case "PRODUCT"
                            AddressBookMgnt.SetProductGridView(DataGridRemoteData, Nothing, theDataSet, True, Nothing, True)
                    End Select
                End If
                theReader.Dispose()
                theDataSet.Dispose()
                theReader = Nothing
                theDataSet = Nothing
                isDone = True
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- setting table with remote server records operation failed: " & TextServer.Text & "|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        End Try
        Return isDone
    End Function

    ''' <summary>
    ''' This assumes a domain and a book are both selected. Otherwise SelectedItems(0) throws, the
    ''' Catch logs it, and Finally still updates the count.
    ''' </summary>
    Private Sub GetRemoteRecords()
        Dim theStart As DateTime
        Dim theDomain, theResult As String
        Try
            BusyMgnt.Busy(StatusInfoLabel, ListViewRemoteDomains.SelectedItems(0).Text & "...", False, Nothing)
            LabelRecordCount.Text = "0"
            If Not InitTableResult() Then
                Return
            End If
            theStart = Now
            theDomain = GetSelectedDomain()
            ' The body starts with "DBCATEGORY" plus the domain, then the book Tag, the password
            ' and the category list. An example is
            ' "DBCATEGORYCONTACT]|[books1]|[pw]|[Family;Work;]|[".
            theResult = ServerPOSTrequest(TextServer.Text.Trim(), TextPort.Text.Trim(), "DBCATEGORY" & theDomain & "]|[" & ListViewRemoteDB.SelectedItems(0).Tag.ToString() & "]|[" & TheCurrentPassword & "]|[" & GetCategoriesList() & "]|[")
            If Len(theResult) <= 0 Then
                ' The start time is formatted from an "H:M:S" string and logged beside the
                ' current-time form, to show how long the empty request took.
                LogIt("Post Duration: " & StringMgnt.FormatDurationLong(CStr(theStart.Hour) & ":" & CStr(theStart.Minute) & ":" & CStr(theStart.Second)) & " - " & StringMgnt.FormatDurationLong(Nothing))
                ' The hint depends on the domain's count from OpenRemoteDB or the previous run.
                ' Elapsed minutes are rounded by Convert.ToInt32, so 90 seconds (1.5) shows as 2.
                ErrorListMgnt.AddError("Remote request result is empty: " & theDomain & vbCrLf & If(CInt(ListViewRemoteDomains.SelectedItems(0).SubItems(1).Text) > 800, "Please check max record number", "Please check computer network access") & " due time out: " & CStr(Convert.ToInt32(Now.Subtract(theStart).TotalMinutes)) & " mn.|CATEGORY", False, False, True, True, TypeOfLog.Bug)
            ElseIf Not SetTableWithResult(theResult) Then
                LogIt("Unable to get the records list of domain: " & theDomain)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- getting records from remote server operation failed: " & TextServer.Text & "|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        Finally
            ' Runs even after failures, so both the label and the domain's count column show the
            ' rows actually loaded. After a failed load this may overwrite the count with 0.
            LabelRecordCount.Text = DataGridRemoteData.RowCount.ToString()
            If ListViewRemoteDomains.SelectedItems.Count > 0 Then
                ListViewRemoteDomains.SelectedItems(0).SubItems(1).Text = LabelRecordCount.Text
            End If
            If ErrorListMgnt.theErrorList IsNot Nothing Then
                StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList()
            End If
            BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches one record as HTML and shows it in BrowserResult. theId overrides the selected grid
    ''' row's "id" cell.
    ''' </summary>
    Private Function ViewSelectedRecord(Optional theId As String = Nothing) As Boolean
        Dim isViewed As Boolean = False
        Dim theRecordId, theResult As String
        Try
            ' Busy is set before the early returns, so Finally must always clear it.
            BusyMgnt.Busy(StatusInfoLabel, Nothing, False, Nothing)
            If DataGridRemoteData.RowCount <= 0 Then
                Return isViewed
            End If
            If DataGridRemoteData.SelectedRows.Count <= 0 Then
                Return isViewed
            End If
            ' With VB string comparison, an empty theId also equals Nothing, so "" falls back to
            ' the selected row's "id".
            theRecordId = If(theId = Nothing, DataGridRemoteData.Rows(DataGridRemoteData.SelectedRows(0).Index).Cells("id").Value.ToString(), theId)
            GetSelectedDomain()
            ' The body is "DBRECORD" plus the domain, then the book Tag, the password and the
            ' record id, each followed by "]|[".
            theResult = ServerPOSTrequest(TextServer.Text.Trim(), TextPort.Text.Trim(), "DBRECORD" & GetSelectedDomain() & "]|[" & ListViewRemoteDB.SelectedItems(0).Tag.ToString() & "]|[" & TheCurrentPassword & "]|[" & theRecordId & "]|[")
            If InStr(theResult, "ERROR ") > 0 Then
                ErrorListMgnt.AddError(theResult, True, False, True, True, TypeOfLog.Bug)
            ElseIf theResult <> Nothing Then
                BrowserResult.DocumentText = theResult
                DisplayTheBrower()
                isViewed = True
            Else
                ErrorListMgnt.AddError("Unable to display Html content from remote Contact data: " & theRecordId, True, False, True, True, TypeOfLog.Bug)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("DBnetworkDlg- viewing content record operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Bug)
        Finally
            BusyMgnt.NotBusy(StatusInfoLabel, False)
        End Try
        Return isViewed
    End Function

#End Region

End Class
