' Stores prospecting records in an XML document under /Root/Prospects and turns them into objects,
' statistics and display tables. ClassProspectView reads one Prospect node into its fields,
' including its category, rank, notes and custom entries. ClassProspectDB, an XmlMgnt subclass,
' opens or creates the file, counts the records, builds a DataTable for display and keeps
' per-language column choices under /Root/Preferences/Prospect. Imports come from another XmlMgnt
' document: each node is read into a ClassProspectView, given a new Id when its Id is already
' present, pushed into this document and added to the counters. UpdateStats rebuilds the counters
' from the whole document when the database is built, and AddStatistics and SubstractStatistics
' adjust them one record at a time afterward.
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports System.Data

Imports LibraryGlobal
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ClassCategoryMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.GridViewMgnt

''' <summary>
''' Holds the prospect view and database classes and the XML names they share.
''' </summary>
Public Module ClassProspectingMgnt

#Region "Xml structure of Prospect file"
    ''' <summary>
    ''' Element name of one record node. It is also the InfoLabel of ClassProspectView and the name
    ''' of the DataTable built by GetTable.
    ''' </summary>
    Public Const XmlProspect As String = "Prospect"

    ''' <summary>
    ''' Name of the container element under /Root. It is also the default root for SetFromXml, the
    ''' InfoLabel of ClassProspectDB and the key of the total-record counter.
    ''' </summary>
    Public Const XmlProspects As String = "Prospects"

    ''' <summary>
    ''' XPath of the container whose child nodes are the records. GetTable, UpdateStats, Save and
    ''' the import all read its children.
    ''' </summary>
    Private Const XmlProspectPath As String = "/Root/Prospects"

    ''' <summary>
    ''' Base path of the column preferences. The current language's country and a branch name are
    ''' appended to it, giving /Root/Preferences/Prospect/&lt;country&gt;/Columns.
    ''' </summary>
    Private Const XmlPrefsProspectPath As String = "/Root/Preferences/Prospect"

#End Region

#Region "Objects of Prospecting"

    ''' <summary>
    ''' Pairs a date with a switch that tells whether the date is in use.
    ''' </summary>
    Class ProspectingDate

        Public OnOff As Boolean = False

        ''' <summary>
        ''' Evaluated when each instance is built, so a new ProspectingDate holds the moment it was
        ''' created.
        ''' </summary>
        Public TheDate As Date = Now()

    End Class

    ''' <summary>
    ''' In-memory view of one Prospect record, filled from an XmlNode through SetFromXmlNode and
    ''' written back through PushToXml when imported into ClassProspectDB.
    ''' </summary>
    Class ClassProspectView

        Inherits ClassLogIt

#Region "Class Parameters"

#Region "Accounting"

        ''' <summary>
        ''' Allocated at once. DateToRecall and DateNextProject stay Nothing until they are
        ''' assigned, so code reading those two must test for Nothing.
        ''' </summary>
        Public DateLastCall As New ProspectingDate()

        ''' <summary>
        ''' Date to do a new call for this prospecting
        ''' </summary>
        ''' <remarks></remarks>
        Public DateToRecall As ProspectingDate = Nothing

        Public DateNextProject As ProspectingDate = Nothing

#End Region

#Region "Properties"

        ''' <summary>
        ''' SetFromXmlNode creates it on demand with this object's logging flag and the Prospect
        ''' label, then fills it from the same node.
        ''' </summary>
        Public Property theCategory As ClassCategory = Nothing

        ''' <summary>
        ''' Status of the prospecting
        ''' </summary>
        ''' <remarks></remarks>
        Public Property theStatus As String = Nothing

        Public Property ProspectingName As String = Nothing

        ''' <summary>
        ''' Global qualification of the relation
        ''' </summary>
        ''' <remarks></remarks>
        Public Property RelationQuality As String = Nothing

        ''' <summary>
        ''' Account manager Id
        ''' </summary>
        ''' <remarks></remarks>
        Public Property AccountManager As Long = 0

        ''' <summary>
        ''' Color level of the prospecting
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Rank As Integer = 0

        ''' <summary>
        ''' Prospect notes
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Notes As String = Nothing

        ''' <summary>
        ''' Starts as Nothing. SetFromXmlNode passes it to XmlSetDictionaryList together with the
        ''' node's Customs child.
        ''' </summary>
        Public Property customDetail As Generic.Dictionary(Of String, String) = Nothing

#End Region

#End Region

#Region "Class setting"

        ''' <summary>
        ''' Builds an empty view. InfoLabel must be set before SetDefaultLabels, because the labels
        ''' are registered under that name.
        ''' </summary>
        Public Sub New(Optional ByVal traceActivity As Boolean = False,
               Optional ByVal updateMsg As Boolean = False)

            Try

                logActivity = traceActivity

                InfoLabel = XmlProspect

                SetDefaultLabels(updateMsg)

            Catch ex As Exception

                AddError(InfoLabel & "- new object.|" & ex.Message)

            End Try

        End Sub

        ''' <summary>
        ''' Builds a view straight from a record node. A failed read is only logged, so the object
        ''' still exists with whatever fields were set before the failure. The constructor alone
        ''' does not tell callers that the read failed.
        ''' </summary>
        Public Sub New(ByRef theXml As XmlMgnt, ByVal theNode As XmlNode,
               Optional ByVal traceActivity As Boolean = False,
               Optional ByVal updateMsg As Boolean = False)

            Try

                InfoLabel = XmlProspect

                logActivity = traceActivity

                ''' --------------
                ''' --------------
                If Not SetFromXmlNode(theXml, theNode) Then

                    logIt("Unable to initialize new object")

                End If

                SetDefaultLabels(updateMsg)

            Catch ex As Exception

                AddError(InfoLabel & "- new view from Xml Node|" & ex.Message)

            End Try

        End Sub

        ''' <summary>
        ''' Registers French and English titles, and message 1, for this class with the shared
        ''' currentLanguage object. Returns False and does nothing when there is no language object.
        ''' A title failure is recorded with AddError but does not stop the other language or change
        ''' the result.
        ''' </summary>
        Private Function SetDefaultLabels(Optional updateMsg As Boolean = False) As Boolean

            SetDefaultLabels = False

            Try

                If currentLanguage IsNot Nothing Then

                    ' Local key for the language. It is reused for the second language below.
                    Dim currentCountry As String = "France"

                    If Not currentLanguage.SetClassTitle(InfoLabel, "Prospection",
                                                         currentCountry, True, updateMsg) Then

                        AddError(InfoLabel & "- unable to set default class title: " & updateMsg & "|Prospect")

                    End If

                    currentLanguage.SetClassMessage(InfoLabel, 1, "Prospection", currentCountry)

                    currentCountry = "English"

                    If Not currentLanguage.SetClassTitle(InfoLabel, "Prospecting",
                                                         currentCountry, True, updateMsg) Then

                        AddError(InfoLabel & "- unable to set default class title: " & updateMsg & "|Prospect")

                    End If

                    currentLanguage.SetClassMessage(InfoLabel, 1, "Prospecting", currentCountry)

                    SetDefaultLabels = True

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- setting default Prospecting class labels operation failed.|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Looks up a record by its id attribute under /Root/&lt;theRoot&gt; and loads it into this
        ''' object. Automatic file loading and saving are turned off for the read and restored in
        ''' Finally, so an exception still leaves the caller's flags as they were. Returns True only
        ''' when the branch, a Prospect child and a matching node are all found and the node loads.
        ''' </summary>
        Public Function SetFromXml(ByRef theXml As XmlMgnt,
                                   ByVal uncryptKey As String,
                                   ByVal idProspecting As Long,
                                   Optional ByVal theRoot As String = XmlProspects,
                                   Optional ByVal setId As Long = Nothing) As Boolean

            SetFromXml = False

            ' Checked before the Try so that the Finally block, which dereferences theXml, never
            ' runs on Nothing.
            If theXml Is Nothing Then Exit Function

            ' Both flags are saved before being forced off, so Finally can put the caller's values
            ' back.
            Dim actualLoad As Boolean = theXml.AutoFileLoading

            Dim actualSave As Boolean = theXml.AutoFileSaving

            Try

                If theXml Is Nothing OrElse _
                    idProspecting <= 0 Then Exit Function

                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                logIt("Xml values setting Load & Save to false: " _
                     & theXml.AutoFileLoading &
                     "-" & theXml.AutoFileSaving)

                ' With the default root this gives /Root/Prospects.
                Dim theRootPath As String = "/Root/" & theRoot

                ''' ----------------------------------
                ''' check if Xml branch exist 
                If theXml.isPathExist(theRootPath, True, Nothing, -1) >= 0 Then

                    logIt("Xml node exist: " & theRootPath)

                    ' A result above zero is required here, whereas the branch check above also
                    ' accepts zero.
                    If theXml.isPathExist(theRootPath & "/" & XmlProspect, False, Nothing, -1) > 0 Then

                        logIt("Xml Prospecting node exist: " & XmlProspect)

                        ''' load Prospect node record content 
                        If SetFromXmlNode(theXml, theXml.FindElement(theRootPath, XmlProspect, "id", idProspecting.ToString)) Then

                            logIt("Xml Prospecting node is found and setted: " & idProspecting.ToString)

                            ' setId defaults to Nothing, which is 0 for a Long, so by default the
                            ' loaded Id is kept. A positive value replaces it, so the data becomes
                            ' a new record rather than the loaded one.
                            If setId > 0 Then

                                logIt("Set Id to another: [" & Id & "][" & setId & "]")

                                ''' then reset the Id, dont do a copy of this old record but a new one
                                Id = setId

                            End If

                            SetFromXml = True

                        End If

                    End If

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- data seting from id failed: " & idProspecting & "|" & ex.Message)

            Finally

                With theXml

                    .AutoFileLoading = actualLoad
                    .AutoFileSaving = actualSave

                    logIt("SetFrom- Xml values setting Load & Save to default: " _
                         & theXml.AutoFileLoading &
                         "-" & theXml.AutoFileSaving)

                End With

            End Try

        End Function

        ''' <summary>
        ''' Fills this object from one record node. The id attribute is required: without it the
        ''' method stops with False and reads nothing else. Missing created or changed attributes
        ''' fall back to the current time, and a missing Rank or Notes keeps the previous value. The
        ''' category, custom entries and SetFromXmlNodeDetails follow, and their failures are logged
        ''' without failing the load. Returns True once every step has run without an exception.
        ''' </summary>
        Public Function SetFromXmlNode(ByRef theXml As XmlMgnt, ByVal theNode As XmlNode) As Boolean

            SetFromXmlNode = False

            Try

                If theNode Is Nothing Then Exit Function

                Dim theXmlAttribute As XmlAttribute = Nothing

                theXmlAttribute = DirectCast(theNode.Attributes.GetNamedItem("id"), XmlAttribute)

                If theXmlAttribute IsNot Nothing Then

                    ' CLng throws on a non-numeric id. The Catch turns that into an error and a
                    ' False result.
                    Id = CLng(theXmlAttribute.InnerText)

                Else

                    AddError(InfoLabel & "- unable to load Prospecting node with empty: id|" & theNode.Name)

                    Exit Function

                End If

                ''' --------------
                ''' --------------
                ''' Get creation and update date
                Created = Now

                theXmlAttribute = DirectCast(theNode.Attributes.GetNamedItem("created"), XmlAttribute)

                ' CDate parses with the current culture, so date text in another format throws and
                ' stops the load.
                If theXmlAttribute IsNot Nothing Then Created = CDate(theXmlAttribute.InnerText)

                Changed = Now

                theXmlAttribute = DirectCast(theNode.Attributes.GetNamedItem("changed"), XmlAttribute)

                If theXmlAttribute IsNot Nothing Then Changed = CDate(theXmlAttribute.InnerText)

                ''' --------------
                ''' --------------
                If theCategory Is Nothing Then theCategory = New ClassCategory(logActivity, XmlProspect)
                ' The category reads its own data from the same record node.
                If Not theCategory.SetFromXmlNode(theXml, theNode) Then

                    logIt("Unable to set category data from Xml database.")

                End If

                ''' --------------
                ''' --------------
                If theNode.SelectSingleNode("Rank") IsNot Nothing Then

                    ' Val reads the leading numeric part and yields 0 for non-numeric text: "3abc"
                    ' gives 3 and "x" gives 0. CInt then rounds any fraction.
                    Rank = CInt(Val(theNode.SelectSingleNode("Rank").InnerText))

                End If

                If theNode.SelectSingleNode("Notes") IsNot Nothing Then

                    Notes = theNode.SelectSingleNode("Notes").InnerText

                End If

                ' SelectSingleNode returns Nothing when there is no Customs child, and that value
                ' goes to XmlSetDictionaryList as it is. A False result is only logged.
                If Not theXml.XmlSetDictionaryList(theNode.SelectSingleNode("Customs"), customDetail) Then

                    logIt("Unable to load Xml customs list.")

                End If

                ' Its result is not checked, so the detail fields do not affect the return value.
                SetFromXmlNodeDetails(theNode)

                ''' --------------
                ''' --------------
                SetFromXmlNode = True

            Catch ex As Exception

                AddError(InfoLabel & "- setting Prospecting object from Xml Node failed|" & ex.Message)

            End Try

        End Function

#End Region

    End Class

#End Region

    ''' <summary>
    ''' Prospect database backed by one XML file. It inherits document handling from XmlMgnt and
    ''' adds record statistics, a display DataSet, per-language column preferences and import.
    ''' </summary>
    Class ClassProspectDB

        Inherits XmlMgnt

#Region "Class parameters"

#Region "Statistics data"
        ''' <summary>
        ''' Keep different counters, one for total record number, then rank and date counters
        ''' </summary>
        ''' <remarks></remarks>
        Public theCounters As Generic.Dictionary(Of String, Integer) = Nothing

#End Region

#Region "Database parameters"

        ''' <summary>
        ''' Holds the table built by GetTable. It is created on first use and then reused, and its
        ''' Prospect table is replaced on each call.
        ''' </summary>
        Public Property DisplayTableProcess As DataSet = Nothing

        Public Property isChanged As Boolean = False

#End Region

#End Region

#Region "Class setting"

        ''' <summary>
        ''' Opens or creates the prospect file, and the order of steps matters. The password is set
        ''' before any load so an encrypted file can be read. The file name is resolved before the
        ''' existence check, and a default root is created only when the file is absent. After a
        ''' successful load, ID and date attributes are checked and the file is saved at once if
        ''' either check reports a change. Statistics are computed last, from the loaded content.
        ''' </summary>
        Public Sub New(Optional ByVal theFile As String = Nothing,
                       Optional ByVal theFolder As String = Nothing,
                       Optional ByVal uncryptValue As String = Nothing,
                       Optional ByVal traceActivity As Boolean = False,
                       Optional ByVal readOnlyMode As Boolean = False)

            ' The base constructor gets no file, so nothing is loaded until LoadTheFile below.
            MyBase.New(False, False, Nothing)

            Try

                ''' Init parameters
                AutoFileLoading = False

                ''' allow Save file automatically
                AutoFileSaving = True

                logActivity = traceActivity

                ''' Manage xml file coming from sync. processing or not
                isReadOnlyAccess = readOnlyMode

                InfoLabel = XmlProspects

                ''' XmlFile is set in next sub step
                theXmlFile = theFile

                ''' ------------------------------------------

                ''' set the password before starting the application
                SetPassword(uncryptValue)

                ' Len of Nothing is 0, so an omitted file name lands here. A given folder yields
                ' that folder, through CheckPath, followed by Prospect.xml; otherwise the path
                ' from AppMgnt.GetDocumentsPath is used.
                If Len(theXmlFile) <= 0 Then

                    ''' get default file 
                    theXmlFile = If(Len(theFolder) > 0, CheckPath(theFolder), AppMgnt.GetDocumentsPath(False, False)) & "Prospect.xml"

                End If

                ''' set to default Xml structure
                If Not File.Exists(theXmlFile) Then

                    CreateDefaultRoot(Nothing, Id.ToString)

                End If

                If LoadTheFile(theXmlFile, uncryptValue) Then

                    logIt("Propect Database from: " & theXmlFile)

                    ' Or, rather than OrElse, runs both checks, so the date attributes are checked
                    ' even when the ID check already reports a change.
                    If CheckAttributeID("/Root/") Or CheckAttributesDate("/Root/") Then

                        SaveIt(True, uncryptValue)

                    End If

                End If

                ''' --------------
                ''' --------------
                UpdateStats()

            Catch ex As Exception

                AddError(InfoLabel & "- new object: " & theFile & "|" & ex.Message)

            End Try

        End Sub

        ''' <summary>
        ''' Writes the document unless it was opened read-only; in read-only mode it returns True
        ''' without writing. Before saving, the count attribute of /Root/Prospects is set to its
        ''' current number of child nodes, so three records give count="3". A non-empty password
        ''' replaces the stored one first, so it also applies to later saves.
        ''' </summary>
        Public Function Save(Optional ByVal uncryptValue As String = Nothing) As Boolean

            Save = False

            Try

                ''' ----------------------------------------------------------
                ''' get the encryption value
                If Len(uncryptValue) > 0 Then SetPassword(uncryptValue)

                If Not isReadOnlyAccess Then

                    ''' --------------------------------------
                    ''' set attribute "count"
                    Dim ProspectNode As XmlNode = GetNode(XmlProspectPath)

                    If ProspectNode IsNot Nothing Then

                        SetAttribute(CheckXmlPath(XmlProspectPath), "count", ProspectNode.ChildNodes.Count.ToString)

                    End If

                    ''' save file, if necessary
                    If Not SaveIt(True, PasswordValue, False, False, False, Id.ToString & "_") Then

                        logIt("Unable to save Prospect database content to" & If(Len(PasswordValue) > 0, " encrypted ", " ") & "file.")

                        Exit Function

                    End If

                End If

                ''' --------------
                ''' --------------
                Save = True

            Catch ex As Exception

                AddError(InfoLabel & "- saving Prospect data operation failed.|" & ex.Message)

            End Try

        End Function

#End Region

#Region "Statistics data management"

        Public Sub updateStatusMetricsView(ByRef theList As ListView,
                                           ByVal theStat As Generic.Dictionary(Of String, Integer),
                                           Optional groupId As Integer = 1)

            Try

                If theList IsNot Nothing And theStat IsNot Nothing Then

                    Dim theMax As Integer = theList.Groups.Count

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- unable to setup statistics status list.|" & ex.Message)

            End Try

        End Sub

#Region "Statistic management"

        ''' <summary>
        ''' Resets the counters to just the total key at zero, then lets the shared rank and date
        ''' helpers add their own keys. It runs before any per-record counting.
        ''' </summary>
        Private Sub SetUpStatistics()

            Try

                If theCounters Is Nothing Then theCounters = New Generic.Dictionary(Of String, Integer)

                If theCounters.Count > 0 Then theCounters.Clear()

                ''' update statistic counters
                theCounters.Add(XmlProspects, 0)

                SetupStatisticRankList(theCounters)
                SetupStatisticDateList(theCounters)

            Catch ex As Exception

                AddError(InfoLabel & "- unable to set up statistics list.|" & ex.Message)

            End Try

        End Sub

        ''' <summary>
        ''' Adds one record to the total and its rank and date to the buckets. The result reflects
        ''' only the date step, and the rank step's outcome is ignored.
        ''' </summary>
        Private Function AddStatistics(ByVal theProspecting As ClassProspectView) As Boolean
            AddStatistics = False

            Try

                ' A missing or an empty dictionary is rebuilt, so counting starts from the full
                ' set of keys.
                If theCounters Is Nothing Then SetUpStatistics()

                If theCounters.Count <= 0 Then SetUpStatistics()

                If theProspecting IsNot Nothing Then

                    ' ContainsKey skips the total rather than creating it when the key is absent.
                    If theCounters.ContainsKey(XmlProspects) Then theCounters(XmlProspects) += 1

                    ''' --------------
                    ''' --------------
                    AddRankToStatistic(theCounters, theProspecting.Rank)

                    ''' --------------
                    ''' --------------
                    AddStatistics = AddDateToStatistics(theCounters,
                                                        theProspecting.Created,
                                                        theProspecting.Changed)

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- unable to add Prospecting statistics from record.|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Reverse of AddStatistics, used for a record being removed. A missing dictionary is set
        ''' up fresh at zero. An empty one ends the call, because there is nothing to subtract from.
        ''' </summary>
        Friend Sub SubstractStatistics(ByVal theProspecting As ClassProspectView)

            Try

                If theCounters Is Nothing Then SetUpStatistics()

                If theCounters.Count <= 0 Then Exit Sub

                If theProspecting IsNot Nothing Then

                    logIt("Removing Prospect statistics: " & theProspecting.ProspectingName)

                    If theCounters.ContainsKey(XmlProspects) Then theCounters(XmlProspects) -= 1

                    SubtractRankToStatistic(theCounters, theProspecting.Rank)

                    SubstractDateToStatistics(theCounters, theProspecting.Created, theProspecting.Changed)

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- unable to substract statistics from record.|" & ex.Message)

            End Try

        End Sub

        ''' <summary>
        ''' Recounts everything from the document. The counters are reset, each record node is read
        ''' into a temporary view and passed to AddStatistics, and then the total is overwritten
        ''' with the raw child count. Nodes that fail to load therefore still count toward the
        ''' total: 10 children of which 2 lack an id give a total of 10, while the rank and date
        ''' buckets hold 8. Returns False when /Root/Prospects is absent.
        ''' </summary>
        Public Function UpdateStats() As Boolean

            UpdateStats = False

            Try

                If theCounters Is Nothing Then theCounters = New Generic.Dictionary(Of String, Integer)

                If theCounters Is Nothing Then Exit Function

                If theCounters.Count > 0 Then theCounters.Clear()

                SetUpStatistics()

                ''' set totals 
                Dim theNode As XmlNode = GetNode(XmlProspectPath)

                If theNode IsNot Nothing Then

                    For i As Integer = 0 To theNode.ChildNodes.Count - 1

                        Dim theProspecting As New ClassProspectView()

                        If theProspecting.SetFromXmlNode(Me, theNode.ChildNodes.Item(i)) Then

                            AddStatistics(theProspecting)

                        End If

                        theProspecting = Nothing

                    Next

                    theCounters(XmlProspects) = theNode.ChildNodes.Count

                    ''' --------------
                    ''' --------------
                    UpdateStats = True

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- unable to update statistics.|" & ex.Message)

            End Try

        End Function

#End Region

#End Region

#Region "Prospect Display management"

#Region "Column display selection management"

        ''' <summary>
        ''' Lets the user pick columns and stores the choice for the current language. The list
        ''' starts from the defaults with their flags. Every column stored in the file is then added
        ''' or switched on, so stored columns come up checked and new defaults keep their own flag.
        ''' The result is written only when DialogCheckList returns a positive value; otherwise the
        ''' stored choice is left unchanged and False is returned.
        ''' </summary>
        Public Function DisplayColumns(Optional ByVal theDefaultCol As Generic.Dictionary(Of String, Boolean) = Nothing,
                                       Optional branchPath As String = "Columns") As Boolean

            DisplayColumns = False

            Try

                ''' --------------------------------------------
                ''' get default columns parameter list
                ''' if no list
                ''' add column from data file
                ''' Check if List
                Dim theCols As New Generic.Dictionary(Of String, Boolean)

                If theCols Is Nothing Then

                    logIt("Unable to allocate memory to display Prospect columns selection: " & branchPath)

                    Exit Function

                End If

                ''' ---------------------------------
                ''' 1=copy from default columns list
                If theDefaultCol IsNot Nothing Then

                    For Each aKey As String In theDefaultCol.Keys

                        theCols.Add(aKey, theDefaultCol(aKey))

                    Next

                End If

                ''' ---------------------------------
                ''' 2=copy from data file
                ''' get data file name
                ''' superposition on default to get the order and add it if necessary
                Dim theXmlCols As Generic.Dictionary(Of String, String) = GetXmlColumns(branchPath)

                If theXmlCols IsNot Nothing Then

                    For Each aKey As String In theXmlCols.Keys

                        ' The stored column name is the dictionary value; the key is not used
                        ' here.
                        If Not theCols.ContainsKey(theXmlCols(aKey).ToString) Then

                            theCols.Add(theXmlCols(aKey).ToString, True)

                        Else

                            theCols(theXmlCols(aKey).ToString) = True

                        End If

                    Next

                End If

                ''' ---------------------------------
                ''' Call the dialog box
                If DialogCheckList(theCols) > 0 Then

                    ''' give time to reset the Busy
                    BusyMgnt.Busy(Nothing, False, False)

                    ''' ----------------------------------------------------------------
                    ''' Save selected columns test
                    DisplayColumns = SetXmlColumns(theCols, branchPath)

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- unable to display Prospect columns list: " & branchPath & "|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Rebuilds the "Prospect" table on each call. The old table is removed first because
        ''' DataSet.Tables.Add throws on a duplicate table name.
        ''' </summary>
        Public Function GetTable(Optional ByVal upCaseCustom As Boolean = True,
                                 Optional ByVal addCaptionColumn As Boolean = False,
                                 Optional CategoryList As List(Of String) = Nothing,
                                 Optional onlyThisRecord As String = Nothing) As Boolean

            GetTable = False

            Try

                If DisplayTableProcess Is Nothing Then DisplayTableProcess = New DataSet

                If DisplayTableProcess Is Nothing Then

                    AddError(InfoLabel & "- unable to allocate object Invoice tables.")

                    Exit Function

                End If

                If DisplayTableProcess.Tables.Contains(XmlProspect) Then DisplayTableProcess.Tables.Remove(XmlProspect)

                Dim theTable As New DataTable(XmlProspect)

                If theTable Is Nothing Then Exit Function

                DisplayTableProcess.Tables.Add(theTable)

                With theTable

                    ''' Set default DataBase format 
                    ''' For Identification of each prospect
                    Dim idColumn As DataColumn = .Columns.Add("id", Type.GetType("System.String"))

                    ' Without this, DataColumn.Caption falls back to the column name.
                    If addCaptionColumn Then idColumn.Caption = "Id"

                    ' Unique makes a second row with the same id throw a ConstraintException while
                    ' SetTableContent fills the table. The Catch records that as an error.
                    theTable.Columns("id").Unique = True
                    ' When /Root/Prospects is absent, Nothing is passed as the node list.
                    ' onlyThisRecord is passed on to SetTableContent as it is.
                    SetTableContent(theTable, If(GetNode(XmlProspectPath) Is Nothing, Nothing, GetNode(XmlProspectPath).ChildNodes), onlyThisRecord)

                    ' An empty table stays in the DataSet, but the result is False.
                    If .Rows.Count > 0 Then GetTable = True

                End With

            Catch ex As Exception

                AddError(InfoLabel & "- unable to set Prospect tables.|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Rebuilds the grid's columns from the stored column list of the current language. Each
        ''' stored name is added through AddColumn, in dictionary order. Returns True when at least
        ''' one column results. When no list is stored, GetXmlColumns returns Nothing, the loop
        ''' throws and the Catch reports it.
        ''' </summary>
        Public Function UpdateColumnsTable(ByRef theGrid As DataGridView) As Boolean

            UpdateColumnsTable = False

            Try

                If theGrid Is Nothing Then Exit Function

                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()

                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()

                ''' -------------------------
                ''' Get Xml data file customized list structure
                Dim xmlList As Generic.Dictionary(Of String, String) = GetXmlColumns("Columns")

                For Each aKey As String In xmlList.Keys

                    AddColumn(theGrid, xmlList(aKey).ToString)

                Next

                ''' return true if grid contains any kind of column
                If theGrid.ColumnCount > 0 Then UpdateColumnsTable = True

            Catch ex As Exception

                AddError(InfoLabel & "- unable to update columns grid view.|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Like the grid overload, this one names the columns by the chosen column names, the
        ''' dictionary values.
        ''' </summary>
        Public Function UpdateColumnsTable(ByRef theTable As DataTable) As Boolean

            UpdateColumnsTable = False

            Try

                If theTable Is Nothing Then Exit Function

                If theTable.Rows.Count > 0 Then theTable.Rows.Clear()

                If theTable.Columns.Count > 0 Then theTable.Columns.Clear()

                ' With no stored list this loop throws, as in the grid overload, and ends in the
                ' Catch. Columns.Add with only a name creates a String column.
                For Each aKey As String In GetXmlColumns("Columns").Values

                    theTable.Columns.Add(aKey)

                Next

                If theTable.Columns.Count > 0 Then UpdateColumnsTable = True

            Catch ex As Exception

                AddError(InfoLabel & "- unable to update columns table.|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Reads the stored columns for the current language from
        ''' /Root/Preferences/Prospect/&lt;country&gt;/&lt;branchPath&gt;. Returns Nothing when
        ''' there is no language object or the path is absent. Returns an empty or partly filled
        ''' dictionary when GetValueList fails.
        ''' </summary>
        Private Function GetXmlColumns(Optional ByVal branchPath As String = "Columns") As Generic.Dictionary(Of String, String)

            GetXmlColumns = Nothing

            Try

                If currentLanguage Is Nothing Then

                    logIt("Unable to process columns getting, current language is null: " & branchPath)

                    Exit Function

                End If

                Dim thePath As String = XmlPrefsProspectPath & "/" & currentLanguage.currentCountry & "/" & branchPath

                ' Here zero counts as found. SetXmlColumns needs a result above zero before it
                ' deletes.
                If isPathExist(thePath, True, Nothing, -1) >= 0 Then

                    ''' --------------------------------------------
                    ''' get Data in data file
                    GetXmlColumns = New Generic.Dictionary(Of String, String)

                    If Not GetValueList(thePath, GetXmlColumns) Then

                        logIt("Unable to get recorded Prospect columns from Xml: " & currentLanguage.currentCountry & "/" & branchPath)

                    End If

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- unable to get columns list from data file: " & currentLanguage.currentCountry & "/" & branchPath & "|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Replaces the stored list with the checked columns only, numbered from 1 in dictionary
        ''' order. Keys A (checked), B (unchecked) and C (checked) give Column1=A and Column2=C.
        ''' Unchecked columns are dropped, so a later DisplayColumns shows them only if they come
        ''' from the defaults.
        ''' </summary>
        Private Function SetXmlColumns(ByVal theColumns As Generic.Dictionary(Of String, Boolean),
                                       Optional ByVal branchPath As String = "Columns") As Boolean

            SetXmlColumns = False

            Try

                If currentLanguage Is Nothing Then

                    logIt("Unable to process columns setting, current language is null: " & branchPath)

                    Exit Function

                End If

                Dim indexing As Integer = 0

                Dim thePath As String = XmlPrefsProspectPath & "/" & currentLanguage.currentCountry & "/" & branchPath

                ''' --------------------------------------------
                ''' if columns path exist then delete
                If isPathExist(thePath, False, Nothing, -1) > 0 Then

                    ' The old branch is removed so that elements left from a longer previous list
                    ' do not remain.
                    DeleteElement(XmlPrefsProspectPath & "/" & currentLanguage.currentCountry, branchPath)

                End If

                ''' -----------------------------------------------
                ''' add each selected column
                For Each aKey In theColumns.Keys

                    If theColumns(aKey) Then

                        indexing += 1

                        ''' -----------------------------------------------
                        ''' ajout de l'element Xml
                        AddElement(thePath,
                                   "Column" & indexing, aKey, True)

                    End If

                Next

                SetXmlColumns = True

            Catch ex As Exception

                AddError(InfoLabel & "- unable to set columns list from data file: " & currentLanguage.currentCountry & "/" & branchPath & "|" & ex.Message)

            End Try

        End Function

#End Region

#End Region

#Region "Identification control  management"

#Region "Is Id unique"

        ''' <summary>
        ''' Searches the dictionary from GetXmlIds. True means the id is already present.
        ''' </summary>
        Private Function CheckUniqueId(ByVal theId As Long) As Boolean

            CheckUniqueId = False

            Try

                CheckUniqueId = CheckUniqueId(theId, GetXmlIds)

            Catch ex As Exception

                AddError(InfoLabel & "- checking unique Prospect ID operation failed: " & theId & "|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Compares the id as text against the dictionary values, so 42 matches the value "42". A
        ''' Nothing list throws, and the Catch leaves the result False.
        ''' </summary>
        Public Function CheckUniqueId(ByVal theId As Long, ByVal theIdList As Generic.Dictionary(Of String, String)) As Boolean

            CheckUniqueId = False

            Try

                Return theIdList.ContainsValue(theId.ToString)

            Catch ex As Exception

                AddError(InfoLabel & "- checking unique Prospect ID from list operation failed: " & theId & "|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Starts from the dictionary returned by GetXmlColumns and lets GetAttributeList add the
        ''' id attribute of the records under /Root/Prospects. A False result is only logged.
        ''' </summary>
        Private Function GetXmlIds() As Generic.Dictionary(Of String, String)

            GetXmlIds = Nothing

            Try

                ''' --------------------------------------------
                ''' get Data in data file
                GetXmlIds = GetXmlColumns("Columns")

                ''' --------------------------------------------
                ''' get Data in data file
                If Not GetAttributeList(XmlProspectPath, GetXmlIds, "id") Then

                    logIt("Unable to get recorded Prospect Id list from Xml database.")

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- unable to get Id list from data file.|" & ex.Message)

            End Try

        End Function

#End Region

#End Region

#Region "Xml informations management"

#Region "PUSH method"

        ''' <summary>
        ''' Writes one view into this document through its PushToXml and counts it in the statistics
        ''' when the write succeeds. The return value reflects only the write; a statistics failure
        ''' is logged.
        ''' </summary>
        Public Function Import(ByVal theProspect As ClassProspectView,
                    Optional ByVal dontDeletePrevious As Boolean = False) As Boolean

            Import = False

            Try

                If theProspect Is Nothing Then Exit Function

                ''' --------------
                ''' --------------
                Import = theProspect.PushToXml(Me, dontDeletePrevious)
                If Import Then

                    ''' --------------------------------
                    ''' update Prospect statistic
                    If Not AddStatistics(theProspect) Then

                        logIt("Error on updating Prospect statistic of imported data.")

                    End If

                Else

                    logIt("Error on pushing Prospect imported values to XML file.")

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- importing values from Prospect object operation failed.|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Copies every record under /Root/Prospects of another document into this one. With
        ''' askConfirmation, the user first sees the number of records, and any answer but Yes stops
        ''' the import; afterward the number imported is shown. Each node that loads gets a new Id
        ''' if its Id already exists here, then goes through Import. Returns True when at least one
        ''' record was imported; nodes that fail are skipped and only logged.
        ''' </summary>
        Public Function ImportXmlNodes(ByVal importNodes As XmlMgnt, Optional askConfirmation As Boolean = False) As Boolean

            ImportXmlNodes = False

            Try

                If importNodes Is Nothing Then

                    logIt("Unable to import Prospect content from null Xml object.")

                    Exit Function

                End If

                ''' --------------------------------------------
                ''' get Data in data file
                Dim ProspectingsPath As String = XmlProspectPath

                If Not importNodes.isPathExist(ProspectingsPath) Then

                    logIt("Unable to load from file without Xml Prospect path: " & ProspectingsPath)

                    Exit Function

                End If

                ''' --------------------------
                ''' process all Prospect sub elements
                Dim theNode As XmlNode = importNodes.GetNode(ProspectingsPath)

                Dim aCount As Integer = 0

                ' The labels come from the AddressBook class text entries. No and Cancel both end
                ' the call with False.
                If askConfirmation AndAlso
                    DialogYesNo(LanguageMgnt.GetClassLabel("AddressBook", 5, Nothing, False) & vbCrLf & vbCrLf _
                                 & LanguageMgnt.GetClassLabel("AddressBook", 6, Nothing, False) & theNode.ChildNodes.Count,
                                Nothing, MsgBoxStyle.YesNoCancel) <> vbYes Then

                    Exit Function

                End If

                For Each aNode As XmlNode In theNode.ChildNodes

                    ''' --------------------------------
                    ''' a Prospect
                    Dim tmpProspecting As New ClassProspectView(logActivity)

                    If tmpProspecting IsNot Nothing Then
                        ''' --------------------------------
                        ''' get the loaded Id 
                        If Not tmpProspecting.SetFromXmlNode(importNodes, aNode) Then

                            logIt("Unable to initialize Prospect View from XmlNode.")

                        Else

                            ''' --------------------------------------
                            ''' check if Prospect Id already exist then a new one is be new created
                            If CheckUniqueId(tmpProspecting.Id) Then

                                ' GenerateId then replaces the Id, so the imported record is added
                                ' as a separate one instead of matching the existing record.
                                logIt("Prospect Id is not unique: " & tmpProspecting.Id)

                                ''' otherwise the same Id create the same prospecting
                                tmpProspecting.GenerateId()

                            End If

                            ''' --------------------------------
                            ''' update Prospect data
                            If Import(tmpProspecting) Then

                                aCount += 1

                                logIt("Successful of Prospect values setting from file: " & tmpProspecting.Id)

                            End If

                        End If

                    End If

                    tmpProspecting = Nothing

                Next

                ' No imports, including an empty source branch, end with False and no message to
                ' the user.
                If aCount > 0 Then

                    If askConfirmation Then

                        DialogMessage(LanguageMgnt.GetClassLabel("AddressBook", 3, Nothing, False) & aCount)

                    End If

                    ImportXmlNodes = True

                Else

                    logIt("Ending of import Prospect process: #" & aCount)

                End If

            Catch ex As Exception

                AddError(InfoLabel & "- importing Xml Prospect Nodes operation failed.|" & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Opens the file as its own XmlMgnt document and passes it to the node-based overload. A
        ''' missing file returns False at once.
        ''' </summary>
        Public Function ImportXmlNodes(ByVal theFile As String, Optional askConfirmation As Boolean = False) As Boolean

            ImportXmlNodes = False

            Dim importNodes As XmlMgnt = Nothing

            Try

                If Not File.Exists(theFile) Then Exit Function

                ''' open the selected files
                ''' call an instance of the imported Xml file
                importNodes = New XmlMgnt(theFile, False, Nothing, "Root", False, Nothing, False, Nothing, True)

                If importNodes Is Nothing Then

                    logIt("Unable to allocate new Xml object to import Prospect content from: " & theFile)

                    Exit Function

                End If

                ''' --------------------------------
                ''' import data 
                ImportXmlNodes = ImportXmlNodes(importNodes, askConfirmation)

            Catch ex As Exception

                AddError(InfoLabel & "- importing Xml Prospect Nodes from file operation failed.|" & ex.Message)

            Finally

                If importNodes IsNot Nothing Then importNodes = Nothing

            End Try

        End Function

#End Region

#End Region

    End Class

End Module
