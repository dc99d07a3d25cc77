' Handles the remote-database part of the address book window: a domain list fills a category list
' from the local XML settings, and the category buttons query a server and fill the result grid.
' From the grid, a chosen record can be viewed, or fetched and merged into the open local address
' book. Each server call is a POST built by joining fields with "]|[", sent with the server name
' and port from the text boxes. Handlers that do work report failures through AddError; the longer
' handlers mark the status label busy and, in Finally, refresh the error button and clear the busy
' state. The licence helpers fill the form's OtherHeaders dictionary with licence headers.
Imports System.Data.SqlClient
Imports System.IO

Imports System.Data.SQLite
Imports System.Text
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports Thought.vCards
Imports System.Drawing.Imaging
Imports System.Web
Imports System.Threading.Thread
Imports System.Text.RegularExpressions
Imports LibraryOfficeConverter.OfficeConverter
Imports LibraryTool.ToolMgnt
Imports LibraryHTTP.HTTPnet
Imports LibraryGlobal
Imports LibraryGlobal.ZipClass
Imports LibraryGlobal.FileMgnt
Imports LibraryGlobal.CryptMgnt
Imports LibraryGlobal.FeedMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.PictureMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.TextToSpeechMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ErrorMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.LicenceKeyManagement

Partial Public Class AddressBookClient
    Inherits System.Windows.Forms.Form

#Region "Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Import selected record into DBmanager
    ''' </summary>
    Private Sub ImportSelectedRecord(Optional theId As String = Nothing)
        ' Fetches one record of the selected domain from the server and merges it into the
        ' matching local collection. The record id comes from theId, or from the first selected
        ' grid row when theId is Nothing or empty. Nothing is returned; every failure is reported
        ' through AddError, LogIt or a dialog. Kept outside the Try so the Finally block can
        ' release it on every exit path.
        Dim currentXmlDataMgnt As XmlMgnt = Nothing

        Try
            ' Checked before BusyMgnt.Busy, but the Exit Sub still runs the Finally block, so
            ' NotBusy is called anyway.
            If CurrentAddressBook Is Nothing Then
                LogIt("Unable to import remote data. Please open or create a Database before.")
                Exit Sub
            End If

            BusyMgnt.Busy(StatusInfoLabel)
            ' Grid definition
            If DataGridRemoteData.RowCount > 0 Then
                ' Both an empty grid and a grid with no selection end silently, with no error
                ' logged.
                If DataGridRemoteData.SelectedRows.Count > 0 Then


                    Dim theSelectedDomain As String = Me.GetSelectedDomain
                    Dim retrievedResult As String
                    Dim theSelectedID As String

                    ' Row
                    theSelectedID = If(theId = Nothing, DataGridRemoteData.Rows(DataGridRemoteData.SelectedRows(0).Index).Cells("id").Value.ToString, theId)

                    ' Fails early when the target collection for the domain has not been loaded. A
                    ' domain name with no Case here passes on, and no Case in the second Select
                    ' matches it either, so the request is sent but nothing is imported.
                    Select Case theSelectedDomain

                        Case "CONTACT"
                            If CurrentAddressBook.theContacts Is Nothing Then
                                AddError("Unable to import remote data. Contact database is null.")
                                Exit Sub
                            End If

                        Case "COMPANY"
                            If CurrentAddressBook.theCompanies Is Nothing Then
                                AddError("Unable to import remote data. Company database is null.")
                                Exit Sub
                            End If

                        Case "INVOICE"
                            If CurrentAddressBook.theBills Is Nothing Then
                                AddError("Unable to import remote data. Invoice database is null.")
                                Exit Sub
                            End If

                        Case "PRODUCT"
                            If CurrentAddressBook.theProducts Is Nothing Then
                                AddError("Unable to import remote data. Product database is null.")
                                Exit Sub
                            End If

                    End Select

                    Dim theServerName As String = TextServer.Text.Trim
                    Dim thePortNumber As String = TextPort.Text.Trim

                    ' WARNING: Do not forget that database data must be escaped correctly.
                    Dim theRequestValue As String = "DBID" & Me.GetSelectedDomain & "]|[" & Me.ListViewRemoteDB.SelectedItems(0).Tag.ToString & "]|[" & Me.TheCurrentPassword & "]|[" & theSelectedID & "]|["
                    Dim theTargetFile As String = "LOGIN"

                    ' Request layout for a contact with id 42: "DBIDCONTACT]|[" then the Tag of
                    ' the first selected remote database, the current password and "42", each
                    ' followed by "]|[". Reading SelectedItems(0) throws if no remote database is
                    ' selected, and the Catch block reports it.
                    retrievedResult = ServerPOSTrequest(theServerName, thePortNumber, theRequestValue, theTargetFile, Nothing, Nothing)

                    ' Any occurrence of "ERROR " anywhere in the reply counts as a server error,
                    ' and the whole reply text is shown in the dialog.
                    If InStr(retrievedResult, "ERROR ") > 0 Then
                        DialogMessage(retrievedResult, "Error")

                    Else

                        ' In VB, comparing a String with Nothing treats Nothing as empty, so both
                        ' a Nothing reply and an empty reply go to the Else branch. And evaluates
                        ' both sides.
                        If retrievedResult <> Nothing And Me.CurrentAddressBook IsNot Nothing Then

                            currentXmlDataMgnt = New XmlMgnt(LogActivity, False, Nothing)


                            If currentXmlDataMgnt Is Nothing Then
                                AddError("Unable to allocate new Xml object to import content from remote DB." & "|" & theSelectedDomain)
                                Exit Sub
                            End If

                            currentXmlDataMgnt._theXmlDoc = New Xml.XmlDocument
                            If currentXmlDataMgnt._theXmlDoc Is Nothing Then
                                AddError("Unable to allocate new Xml document to import content from remote DB." & "|" & theSelectedDomain)
                                Exit Sub
                            End If
                            ' With no resolver, LoadXml does not fetch external DTDs or entities
                            ' named in the received text.
                            currentXmlDataMgnt._theXmlDoc.XmlResolver = Nothing

                            ' Each branch wraps the reply in an ISO-8859-1 declaration, a root
                            ' element named by rootName and a plural wrapper element, then hands
                            ' the document to the collection's ImportXmlNodes. If the reply is not
                            ' a well-formed run of elements, LoadXml throws and the outer Catch
                            ' reports it.
                            Select Case theSelectedDomain

                                Case "CONTACT"

                                    ' The collection is checked again here because this branch is
                                    ' reached independently of the first Select.
                                    If CurrentAddressBook.theContacts Is Nothing Then Exit Select
                                    currentXmlDataMgnt._theXmlDoc.LoadXml("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & vbCrLf & "<" & currentXmlDataMgnt.rootName & ">" & vbCrLf & "<Contacts>" & vbCrLf & retrievedResult & vbCrLf & "</Contacts>" & vbCrLf & "</" & currentXmlDataMgnt.rootName & ">" & vbCrLf)

                                    ' On a failed import, Exit Select skips the isChanged flag and
                                    ' the save, so the local file is left as it was. The error
                                    ' text carries the server address built from the text boxes.
                                    If Not CurrentAddressBook.theContacts.ImportXmlNodes(currentXmlDataMgnt, True) Then
                                        AddError("Unable to import Xml content from remote Contact database." & "|" & "https://" & TextServer.Text.Trim & ":" & TextPort.Text.Trim)
                                        Exit Select
                                    End If

                                    ' The collection is flagged as changed before SaveIt, so the
                                    ' save treats it as modified after the merge.
                                    CurrentAddressBook.theContacts.isChanged = True
                                    CurrentAddressBook.theContacts.SaveIt(True, Nothing, False, False, False, Nothing)


                                ' Same steps as the contact branch, using the Companies wrapper
                                ' and the companies collection.
                                Case "COMPANY"
                                    If CurrentAddressBook.theCompanies Is Nothing Then Exit Select
                                    currentXmlDataMgnt._theXmlDoc.LoadXml("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & vbCrLf & "<" & currentXmlDataMgnt.rootName & ">" & vbCrLf & "<Companies>" & vbCrLf & retrievedResult & vbCrLf & "</Companies>" & vbCrLf & "</" & currentXmlDataMgnt.rootName & ">" & vbCrLf)

                                    If Not CurrentAddressBook.theCompanies.ImportXmlNodes(currentXmlDataMgnt, True) Then
                                        AddError("Unable to import Xml content from remote Company database." & "|" & "https://" & TextServer.Text.Trim & ":" & TextPort.Text.Trim)
                                        Exit Select
                                    End If

                                    CurrentAddressBook.theCompanies.isChanged = True
                                    CurrentAddressBook.theCompanies.SaveIt(True, Nothing, False, False, False, Nothing)

                                ' Invoices are stored in theBills; the wrapper element is
                                ' Invoices.
                                Case "INVOICE"
                                    If CurrentAddressBook.theBills Is Nothing Then Exit Select
                                    currentXmlDataMgnt._theXmlDoc.LoadXml("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & vbCrLf & "<" & currentXmlDataMgnt.rootName & ">" & vbCrLf & "<Invoices>" & vbCrLf & retrievedResult & vbCrLf & "</Invoices>" & vbCrLf & "</" & currentXmlDataMgnt.rootName & ">" & vbCrLf)

                                    If Not CurrentAddressBook.theBills.ImportXmlNodes(currentXmlDataMgnt, True) Then
                                        AddError("Unable to import Xml content from remote Invoice database." & "|" & "https://" & TextServer.Text.Trim & ":" & TextPort.Text.Trim)
                                        Exit Select
                                    End If

                                    CurrentAddressBook.theBills.isChanged = True
                                    CurrentAddressBook.theBills.SaveIt(True, Nothing, False, False, False, Nothing)

                                ' Same steps as the contact branch, using the Products wrapper and
                                ' the products collection.
                                Case "PRODUCT"
                                    If CurrentAddressBook.theProducts Is Nothing Then Exit Select
                                    currentXmlDataMgnt._theXmlDoc.LoadXml("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & vbCrLf & "<" & currentXmlDataMgnt.rootName & ">" & vbCrLf & "<Products>" & vbCrLf & retrievedResult & vbCrLf & "</Products>" & vbCrLf & "</" & currentXmlDataMgnt.rootName & ">" & vbCrLf)

                                    If Not CurrentAddressBook.theProducts.ImportXmlNodes(currentXmlDataMgnt, True) Then
                                        AddError("Unable to import Xml content from remote Product database." & "|" & "https://" & TextServer.Text.Trim & ":" & TextPort.Text.Trim)
                                        Exit Select
                                    End If

                                    CurrentAddressBook.theProducts.isChanged = True
                                    CurrentAddressBook.theProducts.SaveIt(True, Nothing, False, False, False, Nothing)

                            End Select

                        Else
                            ' Reached when the reply is empty. The True argument is passed along
                            ' with the record id.
                            AddError("Unable to import Xml content from remote databases: " & theSelectedID, True)

                        End If

                    End If

                End If


            End If

        Catch ex As Exception

            AddError("DBnetworkDlg- viewing content record operation failed." & "|" & ex.Message)

        Finally

            ' Runs on every exit path: it drops the XML helper, syncs the error button with the
            ' error list state and clears the busy label.
            currentXmlDataMgnt = Nothing

            If theErrorList IsNot Nothing Then
                StatusInfoErrorButton.Enabled = theErrorList.stateErrorList
            End If

            NotBusy(StatusInfoLabel)

        End Try

    End Sub

    ''' <summary>
    ''' Track double-clicked item in Domains list view
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ListViewRemoteDomains_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListViewRemoteDomains.MouseDoubleClick

        Try

            ' Or evaluates both operands; a double-click with no settings loaded or no item
            ' selected does nothing.
            If Me.TheXmlProperties Is Nothing Or Me.ListViewRemoteDomains.SelectedItems.Count <= 0 Then Exit Sub

            Me.GetRemoteRecords()

        Catch ex As Exception
            AddError("DBnetworkDlg- getting records from selected domain operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Track mouse over Domains listview
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ListViewRemoteDomains_MouseHover(sender As Object, e As EventArgs) Handles ListViewRemoteDomains.MouseHover

        Try

            ' The control takes focus when the mouse hovers over it, as long as it can take focus
            ' and does not already have it.
            If Me.ListViewRemoteDomains.Focused = False And Me.ListViewRemoteDomains.CanFocus = True Then Me.ListViewRemoteDomains.Focus()

        Catch ex As Exception
            AddError("DBnetworkDlg- focusing domains list operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Track selected item changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ListViewRemoteDomains_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewRemoteDomains.SelectedIndexChanged

        Try
            ' All categories
            ListViewRemoteCategories.Items.Clear()
            CheckAllOrNot.Enabled = False
            CheckAllOrNot.Checked = False
            ButtonRemoteRecordList.Enabled = False
            ButtonRemoteRecordSearch.Enabled = False

            If Me.TheXmlProperties Is Nothing Or Me.ListViewRemoteDomains.SelectedItems.Count <= 0 Then Exit Sub

            Dim theXmlStructurePath As String = CheckXmlPath("/Root/AddressBook")
            Dim theSelectedDBCategory As String = Nothing
            Dim theSelectedDBtype As String = Nothing
            Dim theSelectedIndex As Integer = ListViewRemoteDomains.SelectedItems(0).Index

            ' Maps the list position to a type: 0 Contact, 1 Company, 2 Invoice. Any other index
            ' leaves the type as Nothing, so only "Category" is appended to the path.
            Select Case theSelectedIndex
                Case 0
                    theSelectedDBtype = "Contact"
                Case 1
                    theSelectedDBtype = "Company"
                Case 2
                    theSelectedDBtype = "Invoice"
            End Select

            ' The settings node name is the AddressBook path with the type and "Category"
            ' appended, for example the type Company gives a node ending in "CompanyCategory".
            theSelectedDBCategory = GetElementValue(TheXmlProperties.SelectSingleNode(theXmlStructurePath & theSelectedDBtype & "Category"))

            If Len(Trim(theSelectedDBCategory)) <= 0 Then
                LogIt("Empty catagory list: " & theSelectedDBtype)

            Else

                ' The value is a semicolon-separated list. "A;;B; " adds only A and B, because
                ' blank entries are skipped. Each added item is placed in the first group of the
                ' list.
                Dim theCategorieList() As String = Split(theSelectedDBCategory, ";")
                For Each theCat In theCategorieList

                    If Len(Trim(theCat)) > 0 Then
                        Dim theItem As ListViewItem = ListViewRemoteCategories.Items.Add(theCat)
                        If theItem IsNot Nothing Then theItem.Group = ListViewRemoteCategories.Groups(0)
                    End If

                Next

                ' Both record buttons are enabled even when every entry was blank; the check-all
                ' box is enabled only when at least one item was added.
                ButtonRemoteRecordList.Enabled = True
                ButtonRemoteRecordSearch.Enabled = True

                If ListViewRemoteCategories.Items.Count > 0 Then CheckAllOrNot.Enabled = True

            End If


        Catch ex As Exception
            AddError("DBnetworkDlg- selecting domains list operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Manage chacked item
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ListViewRemoteCategories_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListViewRemoteCategories.ItemChecked


    End Sub

    ''' <summary>
    ''' Track mouse over Categories listview
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ListViewRemoteCategories_MouseHover(sender As Object, e As EventArgs) Handles ListViewRemoteCategories.MouseHover

        Try

            If Me.ListViewRemoteCategories.Focused = False And Me.ListViewRemoteCategories.CanFocus = True Then Me.ListViewRemoteCategories.Focus()

        Catch ex As Exception
            AddError("DBnetworkDlg- focusing categories list operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Manage index change in list
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ListViewRemoteCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewRemoteCategories.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' Select Category records
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonRemoteRecordList_Click(sender As Object, e As EventArgs) Handles ButtonRemoteRecordList.Click

        Try
            ' The query runs unconditionally; the button is enabled only after a domain with
            ' categories has been selected.
            Me.GetRemoteRecords()

        Catch ex As Exception
            AddError("DBnetworkDlg- getting category's record operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Search for something
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonRemoteRecordSearch_Click(sender As Object, e As EventArgs) Handles ButtonRemoteRecordSearch.Click

        Try
            ' These defaults go to SearchXmlDialog and then into the request. The flags are joined
            ' with &, which turns each one into "True" or "False". For example, the keyword
            ' "smith" with the defaults becomes "smith;False;False;True".
            Dim AND_mode As Boolean = False
            Dim OR_mode As Boolean = False
            Dim CONT_mode As Boolean = True
            Dim theListedField As String = Nothing
            Dim OnlyThisField As Boolean = False

            Dim theKeyWord As String = SearchXmlDialog(AND_mode, OR_mode, CONT_mode, theListedField, OnlyThisField)
            ' Len of Nothing is 0, so a cancelled or empty keyword ends here; the Finally block
            ' still calls NotBusy.
            If Len(theKeyWord) > 0 Then

                ' The result table must be prepared before the request is sent; if preparation
                ' fails, the search stops.
                If Me.InitTableResult = False Then Exit Sub

                BusyMgnt.Busy(StatusInfoLabel, LanguageMgnt.GetMessage(39, Nothing) & "... " & theKeyWord)       ' Select string...

                ' Get result
                Dim theServerName As String = TextServer.Text.Trim
                Dim thePortNumber As String = TextPort.Text.Trim

                ' WARNING: Do not forget that database data must be escaped correctly.
                Dim theRequestValue As String = "DBSEARCH" & Me.GetSelectedDomain & "]|[" & theKeyWord & ";" & AND_mode & ";" & OR_mode & ";" & CONT_mode & "]|[" & Me.ListViewRemoteDB.SelectedItems(0).Tag.ToString & "]|[" & Me.TheCurrentPassword & "]|[" & Me.GetCategoriesList & "]|["
                Dim theTargetFile As String = "LOGIN"

                Dim retrievedResult As String = ServerPOSTrequest(theServerName, thePortNumber, theRequestValue, theTargetFile, Nothing, Nothing)

                ' Only an empty reply is treated as a failure here; any other text, including a
                ' server error message, is handed to SetTableWithResult.
                If Len(retrievedResult) <= 0 Then
                    AddError("Remote search result is empty." & vbCrLf & "Please check computer network access." & "|" & "CATEGORY", True)

                Else
                    Me.SetTableWithResult(retrievedResult)

                End If

            End If

        Catch ex As Exception
            AddError("DBnetworkDlg- searching records from remote server operation failed." & "|" & ex.Message)

        Finally

            If theErrorList IsNot Nothing Then
                StatusInfoErrorButton.Enabled = theErrorList.stateErrorList
            End If

            NotBusy(StatusInfoLabel)

        End Try

    End Sub

    ''' <summary>
    ''' Manage Categories list select state
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CheckAllOrNot_CheckedChanged(sender As Object, e As EventArgs) Handles CheckAllOrNot.CheckedChanged

        Dim theItem As ListViewItem

        Try
            ' Each category item is set to the state of the check-all box, so unchecking the box
            ' clears every item.
            If ListViewRemoteCategories.Items.Count <= 0 Then Exit Sub

            For Each theItem In Me.ListViewRemoteCategories.Items
                theItem.Checked = Me.CheckAllOrNot.Checked
            Next

        Catch ex As Exception
            AddError("DBnetworkDlg- selecting or deselecting all categories operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' View record
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonViewRecord_Click(sender As Object, e As EventArgs) Handles ButtonViewRecord.Click

        Try

            ' The display command is enabled only when ViewSelectedRecord returns True. Passing
            ' Nothing leaves the choice of record to ViewSelectedRecord.
            Me.ToolMainCommandDisplay.Enabled = Me.ViewSelectedRecord(Nothing)

        Catch ex As Exception
            AddError("DBnetworkDlg- displaying content record operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Import record
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonImportRecord_Click(sender As Object, e As EventArgs) Handles ButtonImportRecord.Click

        Try

            Me.ImportSelectedRecord()

        Catch ex As Exception
            AddError("DBnetworkDlg- importing content record operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ButtonExportTable_Click(sender As Object, e As EventArgs) Handles ButtonExportTable.Click

        Try

            ' The answer to the yes/no prompt built from message 11 is passed as the third
            ' argument of the CSV export.
            ExportGridToCSV(DataGridRemoteData, "Export", DialogTrueFalse(LanguageMgnt.currentLanguage.GetMessage(11, Nothing)))

        Catch ex As Exception
            AddError("DBnetworkDlg- exporting table content operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub ButtonSearchTable_Click(sender As Object, e As EventArgs) Handles ButtonSearchTable.Click

        Try
            If DataGridRemoteData.Rows.Count <= 0 Then Exit Sub

            LogIt("Ask to search in remote table data.")

            ' Row selection flags are reset before searching, so the count shown afterwards
            ' reflects only this search.
            UnselectedRowsToFalse(DataGridRemoteData)

            If SearchInTable(DataGridRemoteData) Then
                ' Message 81 is followed by the number of rows selected by the search.
                DialogMessage(LanguageMgnt.GetMessage(81, Nothing) & CStr(DataGridRemoteData.SelectedRows.Count))
            End If

        Catch ex As Exception
            AddError("DBnetworkDlg- searching in table values operation failed." & "|" & ex.Message)

        End Try

    End Sub

    Private Sub DataGridRemoteData_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridRemoteData.CellContentClick

    End Sub

    ''' <summary>
    ''' Double click cell event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DataGridRemoteData_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridRemoteData.CellMouseDoubleClick

        Try
            ' A RowIndex of -1 means the header row was clicked, so nothing is opened.
            If DataGridRemoteData.Rows.Count <= 0 Or e.RowIndex < 0 Or e.RowIndex < 0 Then Exit Sub
            ' The placeholder new row has no record behind it. Its id cell is not read.
            If Not DataGridRemoteData.Rows.Item(e.RowIndex).IsNewRow Then
                ' Uses the id cell of the clicked row rather than the current selection, then sets
                ' the display command from the result as the view button does.
                Me.ToolMainCommandDisplay.Enabled = Me.ViewSelectedRecord(DataGridRemoteData.Rows(e.RowIndex).Cells("id").Value.ToString())
            End If

        Catch ex As Exception
            AddError("DBnetworkDlg- double-clicking grid Cell content operation failed: " & e.RowIndex & "|" & ex.Message)

        End Try

    End Sub


    Private Sub DataGridRemoteData_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridRemoteData.DataError

        Try

            ' Handling this event hands all grid data errors to DataErrorDGV instead of the grid's
            ' default error dialog.
            DataErrorDGV(sender, e)

        Catch ex As Exception
            AddError("DBnetworkDlg- getting result table operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Manage debug event on data grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DataGridRemoteData_MouseHover(sender As Object, e As EventArgs) Handles DataGridRemoteData.MouseHover

        Try

            If Me.DataGridRemoteData.Focused = False And Me.DataGridRemoteData.CanFocus = True Then Me.DataGridRemoteData.Focus()

        Catch ex As Exception
            AddError("DBnetworkDlg- focusing grid operation failed." & "|" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Track selection event on grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DataGridRemoteData_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridRemoteData.SelectionChanged


    End Sub

    ''' <summary>
    ''' Inserts or replaces one entry in the form's OtherHeaders dictionary and creates the
    ''' dictionary on first use. Returns False for a Nothing or empty key, or when an exception is
    ''' caught; otherwise returns True. Adding "Licence-ID" twice keeps only the second value.
    ''' </summary>
    Private Function OtherHeadersAdd(ByVal theKey As String, theValue As String) As Boolean
        Dim theResult As Boolean = False

        Try
            If Len(theKey) <= 0 Then Exit Try
            If OtherHeaders Is Nothing Then OtherHeaders = New Dictionary(Of String, String)
            If OtherHeaders Is Nothing Then Exit Try
            If Not OtherHeaders.ContainsKey(theKey) Then
                OtherHeaders.Add(theKey, theValue)

            Else
                OtherHeaders.Item(theKey) = theValue

            End If

            theResult = True

        Catch ex As Exception
            AddError("DBnetworkDlg- adding header value operation failed: " & theKey & "|" & ex.Message)

        End Try

        Return theResult
    End Function

    ''' <summary>
    ''' Complete OtherHeaders
    ''' </summary>
    ''' <param name="theOtherHeaders">Dictionary to be completed</param>
    ''' <returns></returns>
    Private Function SetLicenceHeaders(ByRef theOtherHeaders As Dictionary(Of String, String)) As Boolean

        ' Returns True once the licence headers have been written. The headers go through
        ' OtherHeadersAdd into the OtherHeaders field.
        Dim theResult As Boolean = False
        Dim theCurrentHash As String

        Try

            If theOtherHeaders Is Nothing Then theOtherHeaders = New Dictionary(Of String, String)

            If theOtherHeaders Is Nothing Then Exit Try

            ' The licence is loaded only the first time, from "Licence.lic" appended directly to
            ' CurrentMainDir. CurrentMainDir therefore needs its trailing separator.
            If currentLicence Is Nothing Then

                currentLicence = New ClassLicence(LogActivity)

                With currentLicence
                    ' A failed OpenKeys is only logged; currentLicence stays set, so the headers
                    ' are still built from whatever it holds.
                    If .OpenKeys(Me.CurrentMainDir & "Licence.lic") = False Then
                        LogIt("DBnetworkDlg- unable to open Licence file. Please check source: " & Me.CurrentMainDir)
                    End If

                End With
            End If

            If currentLicence IsNot Nothing Then

                OtherHeadersAdd("Licence-ID", currentLicence.Id.ToString)

                OtherHeadersAdd("Licence-Date", currentLicence.LicenceDate)

                ' The hash joins GetCurrentMd5 and an MD5 of label 1, key 1, key 2 and the licence
                ' date, separated by "-". The combined string then goes through localCode.
                theCurrentHash = GetCurrentMd5() & "-" & GetHashDataMD5(currentLicence.CustomerLabel1 & currentLicence.EncryptKey1 & currentLicence.EncryptKey2 & currentLicence.LicenceDate)
                OtherHeadersAdd("Licence-Hash", ContactServerMgnt.localCode(theCurrentHash))

                ' The number is appended to the name, giving "Licence-Label1" and
                ' "Licence-Label2".
                OtherHeadersAdd("Licence-Label" & 1, ContactServerMgnt.localCode(currentLicence.CustomerLabel1, Me.LogActivity))

                OtherHeadersAdd("Licence-Label" & 2, ContactServerMgnt.localCode(currentLicence.CustomerLabel2, Me.LogActivity))

                OtherHeadersAdd("Licence-Key" & 1, ContactServerMgnt.localCode(currentLicence.EncryptKey1))

                OtherHeadersAdd("Licence-Key" & 2, ContactServerMgnt.localCode(currentLicence.EncryptKey2))

                ' The public key header is added only when a public key is present; the other
                ' headers are always written.
                If Len(currentLicence.PublicKey) > 0 Then OtherHeadersAdd("Licence-Public", ContactServerMgnt.localCode(currentLicence.PublicKey, Me.LogActivity))

                OtherHeadersAdd("Licence-Edition", currentLicence.AppEdition)

                OtherHeadersAdd("Licence-Edition-id", currentLicence.AppEditionIndex.ToString)

                OtherHeadersAdd("Licence-Application-Name", currentLicence.AppName)

                ' A negative minor version is written as 0, so major 3 with minor -1 gives "3.0".
                OtherHeadersAdd("Licence-Application-Version", currentLicence.AppVersionMajor & "." & If(currentLicence.AppVersionMinor < 0, 0, currentLicence.AppVersionMinor))

                theResult = True

            End If

        Catch ex As Exception
            AddError("DBnetworkDlg- adding licence headers operation failed." & "|" & ex.Message)

        End Try

        Return theResult
    End Function

#End Region

End Class
