' Builds the in-memory schema for contact data and lets the user pick a contact from a grid.
' BuildTable first empties the DataSet through InitTable, then creates the main contact table with
' BuildTableContact. It then adds Addresses, Phones and Customs child tables, each tied to the
' contact "id" column by a DataRelation. SelectContactFromTable works separately: it loads a fresh
' DataSet through GetTable, can cut the contact table down to a few summary columns, shows it in a
' grid dialog and splits the dialog's returned string into fields. InitTable must remove relations
' and constraints before the tables themselves can be cleared.
Imports System.Data.SqlClient
Imports System.Net.Mail

Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox
Imports LibraryGlobal.ProcessMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryTool.ImageTools
Imports LibraryTool.XMLTools

Imports myCustomer.ClassPersonMgnt
Imports System.Data.SQLite
Imports LibraryGlobal.ClassDataMgnt.ClassDBManagement
Imports Thought.vCards
Imports System.Web


Public Partial Module ClassContactMgnt
#Region "Common Contact Application declarations"
#Enable Warning IDE1006 ' Naming Styles

    Public Partial Class ClassContactDB
        Inherits LibraryGlobal.XmlDataMgnt.XmlMgnt

#Region "Contact select main methods"


#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
        ''' <summary>
        ''' Returns Nothing when GetTable reports failure or an exception is caught, because those
        ''' paths never reach a Return. The caller's DataSet reference is always replaced with the
        ''' newly loaded one, since the parameter is ByRef.
        ''' </summary>
        Public Function SelectContactFromTable(ByRef theDataSet As DataSet, Optional fullDisplay As Boolean = False, Optional theTitle As String = Nothing) As String()
            Try
                ' Any DataSet passed in is dropped, so the next check always allocates a new one.
                ' Nothing already in the caller's DataSet is reused.
                If theDataSet IsNot Nothing Then
                    theDataSet = Nothing
                End If
                If theDataSet Is Nothing Then
                    theDataSet = New DataSet
                End If
                If theDataSet Is Nothing Then
                    logIt("Allocating new Table operation failed. Unable to select one Contact from DB.", False, False, EventLogEntryType.Information)
                    Exit Try
                End If
                ' Nothing is shown unless GetTable reports success. Otherwise control falls to the
                ' end of the Try and the function returns Nothing.
                If GetTable(theDataSet, True, True, Nothing, True, False, Nothing, True, False, False) Then
                    ' Columns are gathered in one loop and removed in a second one. Removing from
                    ' Columns while For Each walks it would throw an InvalidOperationException.
                    If Not fullDisplay Then
                        Dim sList As List(Of String) = New List(Of String)
                        For Each element As DataColumn In theDataSet.Tables(XmlCustomers).Columns
                            ' Unique columns and the eight named columns are kept, and every other
                            ' column is queued for removal. For example, a table with id,
                            ' Lastname, City and Notes keeps id and Lastname and loses City and
                            ' Notes.
                            If element.Unique Then
                            Else
                                Select Case element.ColumnName
                                    Case "id", "hash", "Lastname", "Firstname", "Email", "Phone", "JobTitle", "changed"
                                    Case Else
                                        If sList IsNot Nothing Then
                                            sList.Add(element.ColumnName)
                                        End If
                                End Select
                            End If
                        Next
                        For Each element As String In sList
                            ' Contains guards the removal, so a name that is no longer present is
                            ' skipped instead of raising an error.
                            If theDataSet.Tables(XmlCustomers).Columns.Contains(element) Then
                                theDataSet.Tables(XmlCustomers).Columns.Remove(element)
                            End If
                        Next
                    End If
                    ' The dialog gets the contact table, the title and the column names "id" and
                    ' "hash". Its string result is split on the three-character delimiter "]|[".
                    ' For example, "a]|[b]|[c" becomes {"a", "b", "c"}.
                    Return Split(LibraryGlobal.GridViewMgnt.DialogDGV(theDataSet.Tables(XmlCustomers), theTitle, New String() {"id", "hash"}, False, False, Nothing, DataGridViewAutoSizeColumnsMode.DisplayedCells, True, Nothing), "]|[")
                End If
            Catch ex As Exception
                ' Failures are reported through AddError rather than rethrown, so the caller only
                ' sees a Nothing result.
                AddError(InfoLabel & "- getting one Contact values from table operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
            End Try
        End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42106 ' Function doesn't return a value on all code paths

        ''' <summary>
        ''' Empties a DataSet so that BuildTable can add tables with the same names again without a
        ''' duplicate-name error. A Nothing DataSet is left as it is.
        ''' </summary>
        Private Sub InitTable(ByRef theDataSet As DataSet)
            Try
                If theDataSet Is Nothing Then
                    Exit Try
                End If
                ' Constraints on the child tables are cleared first, because the foreign-key
                ' constraints created by the relations live on those tables.
                If theDataSet.Tables.Contains("Addresses") Then
                    theDataSet.Tables("Addresses").Constraints.Clear()
                End If
                If theDataSet.Tables.Contains("Phones") Then
                    theDataSet.Tables("Phones").Constraints.Clear()
                End If
                If theDataSet.Tables.Contains("Customs") Then
                    theDataSet.Tables("Customs").Constraints.Clear()
                End If
                ' Relations and constraints are removed before Tables.Clear, because a DataSet
                ' refuses to drop tables that still take part in them. All tables are cleared only
                ' when the contact table is present; otherwise any child tables stay in the set.
                If theDataSet.Tables.Contains(XmlCustomers) Then
                    theDataSet.Relations.Clear()
                    theDataSet.Tables(XmlCustomers).Constraints.Clear()
                    theDataSet.Tables.Clear()
                End If
            Catch ex As Exception
                AddError(InfoLabel & "- initializing Contact tables operation failed.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
            End Try
        End Sub
        ''' <summary>
        ''' Creates a new string-only contact table and hands it back through the ByRef parameter.
        ''' It returns True on success and False when an exception is caught. fullView adds the
        ''' detail columns. A Nothing CategoryList adds a "Categories" column, and the list's
        ''' contents are not otherwise used here. With fullView False and no CategoryList the table
        ''' has 22 columns; with fullView True and a CategoryList it has 38.
        ''' </summary>
        Private Function BuildTableContact(ByRef ContactsTable As DataTable, Optional addCaptionColumn As Boolean = False,
                                           Optional CategoryList As List(Of String) = Nothing,
                                           Optional fullView As Boolean = False) As Boolean
            BuildTableContact = False
            Try
                ' A VB array bound of 2 gives three slots, and only slot 0 is filled, with the id
                ' column.
                Dim PrimaryKeyColumns(2) As DataColumn
                Dim F As DataColumn = Nothing
                ContactsTable = New DataTable(XmlCustomers)
                If ContactsTable Is Nothing Then
                    Exit Try
                End If
                F = ContactsTable.Columns.Add("id", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = "id".ToUpper
                ' With id both unique and the primary key, adding a second row with an id already
                ' in the table raises a ConstraintException.
                ContactsTable.Columns("id").Unique = True
                PrimaryKeyColumns(0) = ContactsTable.Columns("id")
                ContactsTable.PrimaryKey = PrimaryKeyColumns
                F = ContactsTable.Columns.Add("hash", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = "hash".ToUpperInvariant
                ' Column order depends on fullView. Without it the table starts id, hash,
                ' Lastname, Firstname, CompanyName. With it, Title comes before Lastname, and
                ' Secondname, Surname, Suffixename and Gender come after Firstname.
                If fullView Then
                    F = ContactsTable.Columns.Add("Title", Type.GetType("System.String"))
                    ' Captions are looked up only when addCaptionColumn is set; otherwise each
                    ' caption stays equal to the column name. The first argument of GetClassLabel
                    ' picks the label group and the number picks the entry within it.
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 1, Nothing, False)
                End If
                F = ContactsTable.Columns.Add("Lastname", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 4, Nothing, False)
                F = ContactsTable.Columns.Add("Firstname", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 2, Nothing, False)
                If fullView Then
                    F = ContactsTable.Columns.Add("Secondname", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 3, Nothing, False)
                    F = ContactsTable.Columns.Add("Surname", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 5, Nothing, False)
                    F = ContactsTable.Columns.Add("Suffixename", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 6, Nothing, False)
                    F = ContactsTable.Columns.Add("Gender", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 48, Nothing, False)
                End If
                F = ContactsTable.Columns.Add("CompanyName", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 49, Nothing, False)
                F = ContactsTable.Columns.Add("JobTitle", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 14, Nothing, False)
                F = ContactsTable.Columns.Add("Notes", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 11, Nothing, False)
                F = ContactsTable.Columns.Add("Rank", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 13, Nothing, False)
                F = ContactsTable.Columns.Add("Web", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 12, Nothing, False)

                ' From here on, captions come from the "Email", "Street" and "Phone" label groups
                ' instead of the customer group.
                F = ContactsTable.Columns.Add("Email", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel("Email", 3, Nothing, False)
                If fullView Then
                    F = ContactsTable.Columns.Add("Email2", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Email", 2, Nothing, False)

                    F = ContactsTable.Columns.Add("Street", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 1, Nothing, False)
                    F = ContactsTable.Columns.Add("Zipcode", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 2, Nothing, False)
                End If
                F = ContactsTable.Columns.Add("City", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel("Street", 3, Nothing, False)
                If fullView Then
                    F = ContactsTable.Columns.Add("State", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 4, Nothing, False)
                End If
                F = ContactsTable.Columns.Add("Country", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel("Street", 5, Nothing, False)

                F = ContactsTable.Columns.Add("Phone", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel("Phone", 5, Nothing, False)
                If fullView Then
                    F = ContactsTable.Columns.Add("PhoneMobile", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Phone", 2, Nothing, False)
                    F = ContactsTable.Columns.Add("PhoneOffice", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Phone", 3, Nothing, False)

                    F = ContactsTable.Columns.Add("Partner", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 41, Nothing, False)
                End If
                F = ContactsTable.Columns.Add("created", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 27, Nothing, False)
                F = ContactsTable.Columns.Add("changed", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 15, Nothing, False)
                If fullView Then
                    ' These column names come from the CelebrationType member names, so renaming
                    ' an enum member renames the column.
                    F = ContactsTable.Columns.Add(CelebrationType.Birthday.ToString, Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 8, Nothing, False)
                    F = ContactsTable.Columns.Add(CelebrationType.Mariage.ToString, Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 9, Nothing, False)
                    F = ContactsTable.Columns.Add(CelebrationType.Deadth.ToString, Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 10, Nothing, False)

                    F = ContactsTable.Columns.Add("Celebration", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 80, Nothing, False)
                    F = ContactsTable.Columns.Add("CelebrationReason", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 81, Nothing, False)
                End If
                F = ContactsTable.Columns.Add("Emailing", Type.GetType("System.String"))
                ' This caption is a fixed literal, unlike the others, which come from
                ' GetClassLabel.
                If addCaptionColumn Then F.Caption = "Emailing"
                F = ContactsTable.Columns.Add("Nationality", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 7, Nothing, False)
                F = ContactsTable.Columns.Add("Personal", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 28, Nothing, False)
                F = ContactsTable.Columns.Add("Reminder", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 29, Nothing, False)
                F = ContactsTable.Columns.Add("Category", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 30, Nothing, False)
                ' The "Categories" column exists only when the caller passes no CategoryList, so
                ' code that reads it must allow for its absence.
                If CategoryList Is Nothing Then
                    F = ContactsTable.Columns.Add("Categories", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 30, Nothing, False)
                End If
                F = ContactsTable.Columns.Add("Tags", Type.GetType("System.String"))
                If addCaptionColumn Then F.Caption = GetClassLabel(XmlCustomer, 47, Nothing, False)
                Return True
            Catch ex As Exception
                AddError(InfoLabel & "- unable to build the main Contact table.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
            End Try
        End Function
        ''' <summary>
        ''' Rebuilds the whole contact schema in theDataSet and returns the tables through ByRef
        ''' parameters. It returns True on success and False on an early exit or a caught exception,
        ''' in which case the DataSet may be left partly built. When buildSmallTable is True, no new
        ''' Addresses or Phones table is created. Whatever tables the caller passed in are used, and
        ''' a Nothing argument means that table and its relation are skipped.
        ''' </summary>
        Private Function BuildTable(ByRef theDataSet As DataSet,
                                    ByRef ContactsTable As DataTable,
                                    ByRef addressesTable As DataTable,
                                    ByRef phonesTable As DataTable,
                                    ByRef customsTable As DataTable,
                                    Optional addCaptionColumn As Boolean = False,
                                    Optional CategoryList As List(Of String) = Nothing,
                                    Optional buildSmallTable As Boolean = False,
                                    Optional fullView As Boolean = False) As Boolean
            BuildTable = False
            Try
                If theDataSet Is Nothing Then
                    Exit Try
                End If
                ' The DataSet is emptied first. Otherwise adding tables named like existing ones
                ' would raise a DuplicateNameException.
                InitTable(theDataSet)
                If Not BuildTableContact(ContactsTable, addCaptionColumn, CategoryList, fullView) Then
                    logIt("Unable to build the main Contact Table.", False, False, EventLogEntryType.Information)
                    Exit Try
                End If
                ' The contact table must be in the DataSet before any relation uses its id column.
                ' Relations.Add needs both parent and child columns to belong to tables in the
                ' same DataSet.
                theDataSet.Tables.Add(ContactsTable)
                ' This column is the parent of all three relations. By default each relation adds
                ' a foreign-key constraint on its child table, so a child row whose id is not in
                ' the contact table is rejected while constraints are enforced.
                Dim IdParentRelationColumn As DataColumn = ContactsTable.Columns("id")

                If Not buildSmallTable Then addressesTable = New DataTable("Addresses")
                If addressesTable IsNot Nothing Then
                    theDataSet.Tables.Add(addressesTable)
                    ' The child table is added to the DataSet before its id column is linked, for
                    ' the same-DataSet rule that Relations.Add enforces.
                    Dim F As DataColumn = addressesTable.Columns.Add("id", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = "id".ToUpper
                    Dim R1 As New DataRelation("addressID", IdParentRelationColumn, F)
                    If R1 IsNot Nothing Then
                        ' With Nested False, child rows are written as separate elements when the
                        ' DataSet is written as XML, not placed inside their contact element.
                        R1.Nested = False
                        theDataSet.Relations.Add(R1)
                    End If
                    F = addressesTable.Columns.Add("default", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 6, Nothing, False)

                    F = addressesTable.Columns.Add("Street", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 1, Nothing, False)
                    F = addressesTable.Columns.Add("Zipcode", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 2, Nothing, False)
                    F = addressesTable.Columns.Add("City", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 3, Nothing, False)
                    F = addressesTable.Columns.Add("State", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 4, Nothing, False)
                    F = addressesTable.Columns.Add("Country", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Street", 5, Nothing, False)
                    F = addressesTable.Columns.Add("hash", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = "hash".ToUpperInvariant
                    ' AcceptChanges commits pending row changes across the whole DataSet, so any
                    ' rows already in a table passed in for the small build are marked unchanged.
                    theDataSet.AcceptChanges()
                End If
                If Not buildSmallTable Then phonesTable = New DataTable("Phones")
                If phonesTable IsNot Nothing Then
                    theDataSet.Tables.Add(phonesTable)
                    Dim F As DataColumn = phonesTable.Columns.Add("id", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = "id".ToUpper
                    Dim R2 As New DataRelation("phoneID", IdParentRelationColumn, F)
                    If R2 IsNot Nothing Then
                        R2.Nested = False
                        theDataSet.Relations.Add(R2)
                    End If
                    F = phonesTable.Columns.Add("Type", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Phone", 20, Nothing, False)
                    F = phonesTable.Columns.Add("Phone", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = GetClassLabel("Phone", 21, Nothing, False)
                    F = phonesTable.Columns.Add("hash", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = "hash".ToUpperInvariant
                    theDataSet.AcceptChanges()
                End If
                ' Customs is always created anew, whatever buildSmallTable says, so any table the
                ' caller passed in this parameter is replaced. It gets only the id and hash
                ' columns.
                customsTable = New DataTable("Customs")
                If customsTable IsNot Nothing Then
                    theDataSet.Tables.Add(customsTable)
                    Dim F As DataColumn = customsTable.Columns.Add("id", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = "id".ToUpper
                    Dim R3 As New DataRelation("customID", IdParentRelationColumn, F)
                    If R3 IsNot Nothing Then
                        R3.Nested = False
                        theDataSet.Relations.Add(R3)
                    End If
                    F = customsTable.Columns.Add("hash", Type.GetType("System.String"))
                    If addCaptionColumn Then F.Caption = "hash".ToUpperInvariant
                    theDataSet.AcceptChanges()
                End If
                ' True is reached only after all tables and relations have been added without an
                ' exception.
                Return True
            Catch ex As Exception
                ' The error is logged and False is returned, and tables added before the failure
                ' stay in the DataSet.
                AddError(InfoLabel & "- unable to build all Contact tables.|" & ex.Message, False, False, True, True, LibraryGlobal.LogEventManagement.TypeOfLog.Error)
            End Try
        End Function
#End Region

    End Class
#End Region
End Module
