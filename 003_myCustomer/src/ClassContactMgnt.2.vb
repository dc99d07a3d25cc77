' Moves contact records between this XML-backed contact store and outside files, grid views and
' callers. It opens a contact file, asking for a password when the file is not plain XML, and
' imports each child of the customer branch as a contact. It exports chosen contact nodes by id
' into a new XML file. It also keeps per-country grid column choices under the preferences branch
' and rebuilds a DataGridView's columns from them. Most lookups by numeric id build a fresh
' ClassContactView and fill it from this store with SetFromXml, so that view carries data between
' stored nodes and callers. Each method catches its own exceptions, reports them through AddError
' or logIt, and signals failure with False or Nothing instead of throwing.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Xml
Imports LibraryGlobal
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryOfficeConverter
Imports LibraryTool

Partial Public Module ClassContactMgnt

    Partial Public Class ClassContactDB
        Inherits XmlMgnt


        ' IMPORT

        Public Function OpenXmlNodesFile(ByVal theFile As String, Optional ByVal askConfirmation As Boolean = False, Optional ByVal filePassword As String = Nothing) As XmlMgnt

            ' The result stays Nothing on every early exit, because Exit Function returns the
            ' function's default value; callers see Nothing for a missing file, a refused password
            ' or a construction error.
            Dim theObj As XmlMgnt = Nothing

            Try

                ' A missing file is not reported as an error; the caller only receives Nothing.
                If Not File.Exists(theFile) Then Exit Function

                With filePassword
                    ' A password is needed only when IsXmlFile rejects the file and none was
                    ' passed in; plain XML files, or calls that already carry a password, go
                    ' straight to construction. Len of Nothing is 0, so a null password counts as
                    ' empty.
                    If Not IsXmlFile(theFile) And Len(filePassword) <= 0 Then

                        If askConfirmation Then
                            logIt("Asking password to read the crypted contact file...")

                            ' The entered text replaces the filePassword argument and is what the
                            ' XmlMgnt constructor below receives.
                            filePassword = DialogText(GetMessage(73), Application.ProductName, , True)

                            ' Cancelling or leaving the prompt blank ends the open with Nothing.
                            If Len(filePassword) <= 0 Then
                                logIt("Password is empty. Unable to open and import the contact file: " & theFile)
                                Exit Function
                            End If

                            Busy("Import: " & theFile)
                            logIt("Openning the contact file with a password: " & theFile)

                        Else
                            ' Without askConfirmation there is no prompt, so a non-XML file with
                            ' no password is recorded as an error instead of being opened.
                            AddError("Unable to open and import the contact file without password." & "|" & theFile)
                            Exit Function
                        End If

                    End If
                End With

                ' filePassword is Nothing here for plain XML files and holds the given or typed
                ' password otherwise; the document is rooted at "Root", as are the export files
                ' written by SaveXmlNodes.
                theObj = New XmlMgnt(theFile, False, , "Root", logActivity, filePassword, , , True)

                If theObj Is Nothing Then AddError("Unable to allocate new Xml object to import contact content." & "|" & theFile)

            Catch nExec As Exception
                ' Any constructor failure lands here, and theObj is still Nothing when returned.
                AddError(InfoLabel & "- opening Xml Contact Nodes from file operation failed: " & nExec.Message & "|" & theFile)
            End Try

            Return theObj

        End Function

        ''' <summary>
        ''' Adds each child of the customer branch of importNodes to this store as a contact. Each
        ''' child is parsed into its own ClassContactView, and a parse failure or refused Import is
        ''' skipped without stopping the loop. Returns True when at least one contact was added: 5
        ''' children with 1 unparsable node and 4 successful imports give iAdd = 4 and True.
        ''' </summary>
        Public Function ImportXmlNodes(ByVal importNodes As XmlMgnt, Optional ByVal askConfirmation As Boolean = False) As Boolean

            Dim isDone As Boolean = False

            Try

                ' Source
                If importNodes Is Nothing Then
                    logIt("Unable to import Contact content from null Xml object.")
                    Exit Function
                End If

                Dim nodePath As String = XmlCustomerPath

                ' The source must use the same customer branch path as this store; otherwise
                ' nothing is read.
                If Not importNodes.isPathExist(nodePath) Then
                    logIt("Unable to load from file without Xml Contact path: " & nodePath)
                    Exit Function
                End If

                Dim theCustomerNodes As XmlNode = importNodes.GetNode(nodePath)

                Dim iAdd As Int32 = 0

                ' Destination
                If askConfirmation Then
                    ' The dialog result is compared with 6, the Yes value of MsgBoxResult, so No
                    ' and Cancel both abandon the import before any contact is added. The prompt
                    ' shows how many child nodes are about to be processed.
                    If DialogYesNo(GetClassLabel("AddressBook", 5) & vbCrLf & vbCrLf & GetClassLabel("AddressBook", 6) & CStr(theCustomerNodes.ChildNodes.Count), , MsgBoxStyle.YesNoCancel) <> 6 Then Exit Function
                End If

                ' Contact
                For Each itemNode As XmlNode In theCustomerNodes.ChildNodes

                    Dim customerView As New ClassContactView(logActivity)

                    If customerView IsNot Nothing Then

                        If Not customerView.SetFromXmlNode(importNodes, itemNode) Then
                            logIt("Unable to initialize Contact View from XmlNode.")
                        Else
                            ' When CheckUniqueId returns True the imported Id is treated as a
                            ' clash, and GenerateId gives the contact a new Id before it is
                            ' imported.
                            If CheckUniqueId(customerView.Id) Then
                                logIt("Contact Id is not unique: " & CStr(customerView.Id))
                                customerView.GenerateId()
                            End If

                            ' Only contacts that Import accepts are counted; a refused contact
                            ' leaves iAdd unchanged and is not logged here.
                            If Import(customerView) Then
                                iAdd += 1
                                logIt("Successful of Contact values setting from file: " & CStr(customerView.Id))
                            End If
                        End If

                    End If

                    ' Releases the view before the next node, so each iteration works on a fresh
                    ' object.
                    customerView = Nothing

                Next

                ' Zero additions is not an error: it is only logged, and the method returns False.
                If iAdd > 0 Then

                    ' The summary dialog appears only in interactive mode and reports the number
                    ' of added contacts.
                    If askConfirmation Then DialogMessage(GetClassLabel("AddressBook", 3) & CStr(iAdd))
                    isDone = True

                Else
                    logIt("Ending of import Contact process: #" & CStr(iAdd))
                End If

            Catch nExec As Exception
                AddError(InfoLabel & "- importing Xml Contact Nodes operation failed." & "|" & nExec.Message)
            End Try

            Return isDone

        End Function

        ''' <summary>
        ''' File-based entry point: opens theFile with OpenXmlNodesFile, which may prompt for a
        ''' password, and hands the loaded nodes to the XmlMgnt overload with the same
        ''' askConfirmation flag.
        ''' </summary>
        Public Function ImportXmlNodes(ByVal theFile As String, Optional ByVal askConfirmation As Boolean = False, Optional ByVal filePassword As String = Nothing) As Boolean

            Dim isDone As Boolean = False

            Dim tmpNode As XmlMgnt = Nothing

            Try

                tmpNode = OpenXmlNodesFile(theFile, askConfirmation, filePassword)

                ' OpenXmlNodesFile has already logged or reported its own reason, so only a short
                ' note is added here.
                If tmpNode Is Nothing Then
                    logIt("Unable to open Xml file to import contact content: " & theFile)
                Else
                    isDone = ImportXmlNodes(tmpNode, askConfirmation)
                End If

            Catch nExec As Exception
                AddError(InfoLabel & "- importing Xml Contact Nodes from file operation failed." & "|" & nExec.Message)
            Finally
                ' Drops the local reference to the temporary XML object once the import ends,
                ' whether it succeeded or threw.
                If tmpNode IsNot Nothing Then tmpNode = Nothing
            End Try

            Return isDone

        End Function

        ' EXPORT

        Public Function SaveXmlNodes(ByVal idList As Collection, ByVal theFile As String) As Boolean

            ' Writes the contacts whose ids are listed in idList into a new XML file at theFile.
            ' Each id is matched against this store's customer branch, and the matching node is
            ' copied into the same branch of the new file. Unknown ids are logged and skipped, and
            ' the file is still saved with isDone True. Returns False for a null or empty list, an
            ' empty path, or a root that cannot be created.
            Dim isDone As Boolean = False

            Dim tmpExport As XmlMgnt = Nothing

            Try

                If idList Is Nothing Or Len(theFile) <= 0 Then Exit Function
                ' The count is tested on its own line because Or evaluates both operands, so
                ' idList.Count could not be read safely in the same condition when idList is
                ' Nothing.
                If idList.Count <= 0 Then Exit Function

                tmpExport = New XmlMgnt(theFile, , , "Root", , , , , True)

                If tmpExport Is Nothing Then
                    logIt("Unable to allocate new Xml object to export to: " & theFile)
                    Exit Function
                End If

                ' Header
                If tmpExport.CreateRoot("Xml Contact Nodes - " & Application.ProductName & " " & Application.ProductVersion, , Id.ToString()) Then

                    ' Customer
                    Dim theSearchAutoFileLoading As Boolean = tmpExport.AutoFileLoading
                    ' The auto load and save flags are switched off for the copy loop and restored
                    ' before the single explicit SaveIt, so the object keeps its previous settings
                    ' afterwards.
                    Dim theSearchAutoFileSaving As Boolean = tmpExport.AutoFileSaving

                    tmpExport.AutoFileLoading = False
                    tmpExport.AutoFileSaving = False

                    ' Called with True and its result ignored, just before the same branch is read
                    ' as the parent that receives every copied node.
                    tmpExport.isPathExist(XmlCustomerPath, True)

                    Dim customerPrefs As XmlNode = tmpExport.GetNode(XmlCustomerPath)

                    ' Each entry is read as a string and matched against the "id" attribute of
                    ' XmlCustomer elements in this store (Me), not in the export file.
                    For Each strCoded As String In idList

                        ' XMLCustomerPath - XMLcustomerTag
                        Dim customerNodes As XmlNode = FindElement(XmlCustomerPath, XmlCustomer, "id", strCoded)

                        If customerNodes IsNot Nothing Then
                            If Not tmpExport.CopyNode(XmlCustomerPath, customerNodes, customerPrefs) Then
                                logIt("Unable to add found Node to new destination: " & strCoded)
                            End If
                        Else
                            logIt("Unable to find Node to new destination: " & strCoded)
                        End If

                    Next

                    tmpExport.AutoFileLoading = theSearchAutoFileLoading
                    tmpExport.AutoFileSaving = theSearchAutoFileSaving

                    ' The file is saved once, after the flags are restored; isDone is then set
                    ' however many ids were found.
                    tmpExport.SaveIt()

                    isDone = True

                End If

            Catch nExec As Exception
                AddError(InfoLabel & "- getting node list operation failed." & "|" & nExec.Message)
            Finally
                If tmpExport IsNot Nothing Then tmpExport = Nothing
            End Try

            Return isDone

        End Function

        ' GRID Columns & Rows

        Private Function GetXmlColumns(Optional ByVal branchPath As String = "Columns") As Dictionary(Of String, String)

            ' Reads the column list stored for the current country as a key-to-value dictionary;
            ' for a country value "FR" the branch is /Root/Preferences/Contact/FR/Columns, which
            ' SetXmlColumns fills with Column1, Column2 and so on. Returns Nothing when no
            ' language is set or the path check is negative, and an empty dictionary when
            ' GetValueList fails.
            Dim theColumns As Dictionary(Of String, String) = Nothing

            Try

                If LanguageMgnt.currentLanguage Is Nothing Then
                    logIt("Unable to process contact columns getting, current language is null: " & branchPath)
                    Exit Function
                End If

                Dim thePrefPath As String = "/Root/Preferences/Contact/" & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath

                ' isPathExist is compared as a number here; only a negative result skips reading
                ' and leaves the return value Nothing.
                If isPathExist(thePrefPath, True) >= 0 Then

                    theColumns = New Dictionary(Of String, String)

                    If Not GetValueList(thePrefPath, theColumns) Then logIt("Unable to get recorded Contact columns from Xml: " & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath)

                End If

            Catch nExec As Exception
                AddError(InfoLabel & "- unable to get columns list from data file: " & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath & "|" & nExec.Message)
            End Try

            Return theColumns

        End Function

        ''' <summary>
        ''' Rewrites the current country's column branch from a title-to-visible map. The old branch
        ''' is deleted, then each title mapped to True is added as Column1, Column2 and so on, in
        ''' the dictionary's enumeration order. For example {Name:True, Phone:False, City:True}
        ''' yields Column1=Name and Column2=City, so hidden columns leave no gap in the numbering.
        ''' </summary>
        Private Function SetXmlColumns(ByVal theColumns As Dictionary(Of String, Boolean), Optional ByVal branchPath As String = "Columns") As Boolean

            Dim isDone As Boolean = False

            Try

                If LanguageMgnt.currentLanguage Is Nothing Then
                    logIt("Unable to process Contact columns setting, current language is null: " & branchPath)
                    Exit Function
                End If

                Dim indexColumn As Integer = 0
                Dim thePrefPath As String = "/Root/Preferences/Contact/" & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath

                ' The existing branch is removed first so that entries from an earlier, longer
                ' list do not survive beside the new numbering.
                If isPathExist(thePrefPath, False) > 0 Then
                    DeleteElement("/Root/Preferences/Contact/" & LanguageMgnt.currentLanguage.currentCountry, branchPath)
                End If

                For Each theColumnTitle As String In theColumns.Keys

                    If theColumns(theColumnTitle) Then
                        indexColumn += 1
                        AddElement(thePrefPath, "Column" & CStr(indexColumn), theColumnTitle, True)
                    End If

                Next

                ' isDone is True even when no title is marked visible, which leaves no stored
                ' columns.
                isDone = True


            Catch nExec As Exception
                AddError(InfoLabel & "- unable to get Contact columns list from data file: " & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath & "|" & nExec.Message)
            End Try

            Return isDone

        End Function

        ''' <summary>
        ''' Empties the grid, then adds one column per stored entry for the current country, passing
        ''' each dictionary value to GridViewMgnt.AddColumn as the column text. Returns True only
        ''' when at least one column exists afterwards. When GetXmlColumns returns Nothing, reading
        ''' its Keys throws, and the Catch reports it and returns False.
        ''' </summary>
        Public Function UpdateColumnsTable(ByRef theGrid As DataGridView) As Boolean

            Dim isDone As Boolean = False

            Try

                If theGrid Is Nothing Then Exit Function

                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()
                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()

                Dim theColumns As Dictionary(Of String, String) = GetXmlColumns()

                For Each theColumnTitle As String In theColumns.Keys

                    GridViewMgnt.AddColumn(theGrid, theColumns(theColumnTitle).ToString)

                Next

                If theGrid.ColumnCount > 0 Then isDone = True

            Catch nExec As Exception
                AddError(InfoLabel & "- unable to update Contact columns grid view." & "|" & nExec.Message)
            End Try

            Return isDone

        End Function

        Public Function UpdateRowsTable(ByRef theGrid As DataGridView) As Boolean

            Dim isDone As Boolean = False

            Try

                If theGrid Is Nothing Then Exit Function
                ' Rows can only be placed in a grid that already has columns, so
                ' UpdateColumnsTable has to run before this method.
                If theGrid.ColumnCount <= 0 Then Exit Function

                If theGrid.RowCount > 0 Then theGrid.Rows.Clear() ' Clearing prevents double update

                If theGrid.RowCount > 0 Then isDone = True

            Catch nExec As Exception
                AddError(InfoLabel & "- updating contact rows grid view operation failed." & "|" & nExec.Message)
            End Try

            Return isDone

        End Function

        ' ADDRESS

        Public Function GetAddressList(ByVal idContact As Long) As Collection

            ' Loads the contact with idContact from this store into a temporary view and returns
            ' its address list. The result is Nothing when the contact cannot be loaded or the
            ' view has no Contact part.
            Dim theAddressList As Collection = Nothing

            Dim customerView As ClassContactView = Nothing

            Try

                ' Init
                customerView = New ClassContactView(logActivity)

                If customerView Is Nothing Then
                    logIt("Unable to allocate new Contact object to get it: " & CStr(idContact))
                    Exit Function
                End If

                ' Getting Contact address
                If Not customerView.SetFromXml(Me, idContact, XmlCustomers, customerView.Id) Then
                    logIt("Unable to access object from Xml Contact values with this Id: " & CStr(idContact))
                    Exit Function
                End If

                ' A view without a Contact part leaves theAddressList as Nothing.
                If customerView.Contact IsNot Nothing Then theAddressList = customerView.Contact.GetAddressList()

            Catch nExec As Exception
                AddError(InfoLabel & "- getting Contact DB address list operation failed: " & CStr(idContact) & "|" & nExec.Message)
            Finally
                customerView = Nothing
            End Try

            Return theAddressList

        End Function

        Public Function GetDefaultAddress(ByVal idContact As Long) As String

            ' Follows the same loading steps as GetAddressList and returns the contact's default
            ' address text. With no Contact part on the view, the call below throws, and the Catch
            ' turns it into an AddError entry and a Nothing result.
            Dim theAddress As String = Nothing

            Dim customerView As ClassContactView = Nothing

            Try

                ' Init
                customerView = New ClassContactView(logActivity)

                If customerView Is Nothing Then
                    logIt("Unable to allocate new Contact object to get it: " & CStr(idContact))
                    Exit Function
                End If

                ' Getting Contact address
                If Not customerView.SetFromXml(Me, idContact, XmlCustomers, customerView.Id) Then
                    logIt("Unable to access object from Xml Contact values with this Id: " & CStr(idContact))
                    Exit Function
                End If

                theAddress = customerView.Contact.GetDefaultAddress()

            Catch nExec As Exception
                AddError(InfoLabel & "- getting default Contact address operation failed: " & CStr(idContact) & "|" & nExec.Message)
            Finally
                customerView = Nothing
            End Try

            Return theAddress

        End Function

        ' CONTACT

        Public Function GetContact(ByVal idContact As Long) As ClassContactView

            ' Returns a view filled from this store for idContact. Ids of zero or below are
            ' rejected before any object is built. On any early exit the result is Nothing rather
            ' than the partly built aContact, because Exit Function skips the final Return.
            Dim aContact As ClassContactView = Nothing

            Try

                If idContact <= 0 Then
                    logIt(InfoLabel & "- Unable to get Contact object with and empty ID!")
                    Exit Function
                End If

                ' Init
                aContact = New ClassContactView(logActivity)

                If aContact Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new Contact object. Getting it cancelled: " & CStr(idContact))
                    Exit Function
                End If

                ' Getting customer values
                If Not aContact.SetFromXml(Me, idContact, XmlCustomers) Then
                    logIt("Getting cancelled. Unable to set object from Xml Contact values with this Id: " & CStr(idContact))
                    Exit Function
                End If

            Catch nExec As Exception
                AddError(InfoLabel & "- getting Contact node operation failed: " & CStr(idContact) & "|" & nExec.Message)
            End Try

            Return aContact

        End Function

        ''' <summary>
        ''' Removes a contact's nodes from this store, subtracts its values from the statistics,
        ''' then saves the data file unless dontSaveDB is set. The contact is loaded into a view
        ''' first because DeleteXmlNode and SubstractStatistics both work from that loaded view.
        ''' </summary>
        Public Function DeleteContact(ByVal idContact As Long, Optional ByVal dontSaveDB As Boolean = False) As Boolean

            Dim isDone As Boolean = False

            Try

                ' Init
                Dim aContact As New ClassContactView(logActivity)

                If aContact Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new Contact object. Deletion cancelled.")
                    Exit Function
                End If

                ' Getting customer values
                If Not aContact.SetFromXml(Me, idContact, XmlCustomers) Then
                    logIt("Deletion cancelled. Unable to set object from Xml Contact values with this Id: " & CStr(idContact))
                    Exit Function
                End If

                ' Deleting contact branches
                If aContact.DeleteXmlNode(Me, XmlCustomers) Then

                    ' Removind Contact statistics values
                    SubstractStatistics(aContact)

                    ' With dontSaveDB the deletion and statistics change stay in memory and True
                    ' is returned at once. Otherwise the result is Save's result, so a failed save
                    ' reports False even though the nodes were removed.
                    If dontSaveDB Then
                        isDone = True
                        Return isDone
                    End If

                    ' Saving Contact savings from Xml File
                    isDone = Save()

                End If

            Catch nExec As Exception
                AddError(InfoLabel & "- deleting Contact record operation failed: " & CStr(idContact) & "|" & nExec.Message)
            End Try

            Return isDone

        End Function

        ''' <summary>
        ''' Writes one contact node to theDir &amp; theXMLfile for display. When theLogoFile is
        ''' given, it reopens that file to extract the logo and run the note, web, custom and
        ''' external-link passes on the /Contact/Contact/ node. theDir is joined by plain
        ''' concatenation, so it must end with a path separator: "C:\out\" and the default name give
        ''' "C:\out\ContactNode.xml".
        ''' </summary>
        Public Function DisplayXml(ByVal idContact As Long, ByVal theDir As String, Optional ByVal theXMLfile As String = "ContactNode.xml", Optional ByVal theLogoFile As String = Nothing, Optional ByVal displayPrivate As Boolean = True) As Boolean

            Dim isDone As Boolean = False
            Dim DBObject As ClassContactView = Nothing

            Try

                ' A zero or negative id, an empty directory or an empty file name ends the call
                ' with False before any file is touched.
                If idContact <= 0 Or Len(theDir) <= 0 Then Exit Function
                If Len(theXMLfile) <= 0 Then Exit Function

                DBObject = New ClassContactView(logActivity)

                If DBObject Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new Contact object to push it to Xml file." & "|" & theXMLfile, True)
                    Exit Function
                End If

                ' Existence is checked first, so an unknown id is only logged, not reported as an
                ' error.
                If DBObject.XmlContactExists(Me, idContact, XmlCustomers) Is Nothing Then
                    logIt("Displaying Contact values operation stopped. ID does not exist: " & CStr(idContact))
                    Exit Function
                End If

                ' displayPrivate is passed on to the writer and also decides whether a write
                ' failure is raised as an error or just ends with False.
                If Not DBObject.WriteXmlNodeToFile(Me, idContact, theDir & theXMLfile, XmlCustomers, displayPrivate) Then

                    If displayPrivate Then AddError(InfoLabel & "- unable to write object from Xml Contact values with this ID." & "|" & CStr(idContact))
                    Exit Function

                End If

                ' Logo copy
                If Len(theLogoFile) > 0 Then

                    ' Any logo file left from an earlier display is removed before SaveLogo writes
                    ' the new one, so a contact without a logo does not show an older image.
                    If File.Exists(theDir & theLogoFile) Then
                        File.Delete(theDir & theLogoFile)
                    End If

                    ' The passes below run only in this logo branch; without theLogoFile the
                    ' written XML is left as the writer produced it.
                    Dim tmpXml As New XmlMgnt(theDir & theXMLfile, , , "Root", , , , , True)

                    If tmpXml Is Nothing Then
                        logIt("Unable to create Xml Contact file: " & theDir & theXMLfile)
                    Else
                        Dim nodePath As String = "/Contact/Contact/"

                        ' A missing logo or missing external links are only logged, and the method
                        ' still returns True.
                        If Not tmpXml.SaveLogo(nodePath, theDir & theLogoFile) Then logIt("No Contact logo in Xml data")
                        tmpXml.ChangeNotes(nodePath)
                        tmpXml.CheckWeb(nodePath)
                        tmpXml.CheckCustom(nodePath, "Customs")
                        If Not ExternalLinkMgnt.CheckXmlExternalLinks(tmpXml, nodePath) Then logIt("No Contact external links in Xml data: " & nodePath)
                    End If

                End If

                isDone = True

            Catch nExec As Exception
                AddError(InfoLabel & "- writing Xml object operation failed: " & CStr(idContact) & "|" & nExec.Message)
            Finally
                DBObject = Nothing
            End Try

            Return isDone

        End Function

    End Class

End Module
