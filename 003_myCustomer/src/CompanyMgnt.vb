' Keeps an address book's companies as company elements under /Root/Companies in an XML file, and
' serves the statistics, grid tables, search, import and export, editing dialogs and mass emailing
' built on them. ClassCompanyDB inherits the library XML manager. The constructor resolves and
' loads the file, then UpdateStats rebuilds the in-memory counters (theCounters) and metric tables
' (theMetrics). AddStatistics and SubstractStatistics keep those in step as cards are imported,
' changed or deleted. Single-card operations load a fresh ClassCompanyView by id, act on it and,
' when editing, push it back through Import, which also adds its statistics. Table views go
' through BuildTable, which defines the DataSet shape, and SetTableFrom, which fills one company
' row plus its child rows; Save refreshes the stored count attribute before writing the document.
Imports System.IO
Imports System.Xml
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.ClassCategoryMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.EmailMgnt
Imports LibraryGlobal.GraphicsMgnt
Imports myCustomer.ZipCodeMgnt
Imports myCustomer.ClassPersonMgnt
Imports LibraryGlobal.TableMgnt
Imports LibraryGlobal.ListMgnt
Imports System.Windows.Forms
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryGlobal.HistoryView
Imports LibraryGlobal.VbGUImgnt
Imports System.Data.SQLite
Imports myCustomer.AddressBookGeneric
Imports LibraryGlobal.AppMgnt
Imports LibraryGlobal.DataExport

''' <summary>
''' Element names shared by the XML file, the DataTable builders and the statistics. Several public
''' names (Companies, GroupName, CompanyName, Addresses, Rank) are at once an XML element, a column
''' name and a key in theCounters, so renaming one changes all three uses together.
''' </summary>
Public Module CompanyMgnt

    Public Const XmlCompanies As String = "Companies"
    Public Const XmlCompany As String = "Company"
    Public Const XmlCompanyDB As String = "CompanyDB"

    ''' <summary>
    ''' Parent of all company nodes. Each child is one company element whose id attribute is the
    ''' record key looked up by FindElement, GetTable, the exports and the per-card methods below.
    ''' </summary>
    Private Const XmlCompanyPath As String = "/Root/Companies"
    ''' <summary>
    ''' Column preferences are kept per language under this branch, followed by the current country
    ''' name and the branch name; see GetXmlColumns and SetXmlColumns.
    ''' </summary>
    Private Const XmlPrefsCompanyPath As String = "/Root/Preferences/Company"

    Public Const XmlGroupName As String = "GroupName"
    Public Const XmlCpyName As String = "CompanyName"
    Public Const XmlRank As String = "Rank"
    Public Const XmlPartner As String = "Partner"
    Public Const XmlAddresses As String = "Addresses"
    Public Const XmlAddress As String = "Address"
    Public Const XmlOutlook As String = "Outlook"
    Public Const XmlOutlookEntry As String = "EntryID"
    Public Const XmlOutlookStore As String = "StoreID"
    Public Const XmlOutlookDate As String = "OutlookDateSync"

    ' *************************************************************************
    '   XML DataBase management
    ' *************************************************************************

    Public Class ClassCompanyDB
        Inherits LibraryGlobal.XmlDataMgnt.XmlMgnt

        Private Property zipCodeData As ClassZipCodeDB = Nothing
        ''' <summary>
        ''' Counter per key (companies, e-mails, web sites, addresses, phones, tags, plus rank and
        ''' date buckets added by library helpers). Rebuilt from scratch by UpdateStats, then
        ''' adjusted record by record by AddStatistics and SubstractStatistics, and written to
        ''' /Root/Metrics by XmlSaveStats.
        ''' </summary>
        Public Property theCounters As Dictionary(Of String, Integer) = Nothing
        ''' <summary>
        ''' Holds one table each for Rank, Country and Category, with Label and count columns,
        ''' filled through IncreaseTableMetrics and DecreaseTableMetrics and shown by
        ''' DisplayMetrics.
        ''' </summary>
        Public Property theMetrics As DataSet = Nothing
        ''' <summary>
        ''' DataSet reused by the parameterless GetTable and by UpdateTable, which refreshes a
        ''' single row in it without rebuilding the whole set.
        ''' </summary>
        Public Property DisplayTableProcess As DataSet = Nothing

        Public Property isChanged As Boolean = False

        ' *********************************************************************
        '   get values
        ' *********************************************************************

        Public Sub New(Optional ByVal theFile As String = Nothing, Optional theZipData As ClassZipCodeDB = Nothing, Optional ByVal theFolder As String = Nothing, Optional uncryptValue As String = Nothing, Optional traceActivity As Boolean = False, Optional ByVal updateMsg As Boolean = False, Optional ByVal readOnlyMode As Boolean = False)
            ' Loading happens explicitly further down with LoadTheFile, once the path and password
            ' are settled; AutoFileLoading is turned off just after this call.
            MyBase.New(False, False, Nothing)

            Try

                MyBase.AutoFileLoading = False
                MyBase.AutoFileSaving = True
                MyBase.logActivity = traceActivity

                ' Save consults this flag and skips writing when it is set, while still reporting
                ' success.
                MyBase.isReadOnlyAccess = readOnlyMode

                ' This label prefixes every error message of the class and is the class key under
                ' which SetDefaultLabels registers the title.
                MyBase.InfoLabel = XmlCompanyDB
                MyBase.theXmlFile = theFile

                '   zip code component
                zipCodeData = theZipData


                ' The password is stored before the file is located and loaded, so the later
                ' LoadTheFile call and any repair save in this constructor work on the same
                ' encrypted content.
                MyBase.SetPassword(uncryptValue)

                ' set missing language item message
                SetDefaultLabels(XmlCompany, updateMsg)

                ' Without an explicit file the name Company.xml is appended to the checked folder,
                ' or to the documents path when no folder is given; the two strings are joined as
                ' they are, so for a folder "D:\Data\" the file becomes "D:\Data\Company.xml".
                If Len(MyBase.theXmlFile) <= 0 Then
                    MyBase.theXmlFile = If(Len(theFolder) > 0, CheckPath(theFolder, False, Nothing), GetDocumentsPath(False, False)) & "Company.xml"
                End If

                ' A missing file is replaced by a default root stamped with this manager's Id, so
                ' LoadTheFile below always has a document to open.
                If Not File.Exists(MyBase.theXmlFile) Then
                    MyBase.CreateDefaultRoot(Nothing, MyBase.Id.ToString)
                End If

                ' When loading fails, the log line and the attribute repairs are skipped, but
                ' UpdateStats still runs and builds empty counters.
                If MyBase.LoadTheFile(MyBase.theXmlFile, uncryptValue) Then
                    MyBase.logIt("Company Database from: " & MyBase.theXmlFile, False, False, EventLogEntryType.Information)

                    ' Or, unlike OrElse, evaluates both checks, so the id and the date attributes
                    ' of the root are both examined; the file is rewritten only when at least one
                    ' of them reported a change.
                    If MyBase.CheckAttributeID("/Root/") Or MyBase.CheckAttributesDate("/Root/") Then
                        MyBase.SaveIt(True, uncryptValue, False, False, False, Nothing)
                    End If
                End If

                ' Counters and metric tables are rebuilt from the loaded nodes before the object
                ' is handed to callers.
                UpdateStats()

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- new object: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Sub

        ''' <summary>
        ''' Writes the document to disk. Returns True also in read-only mode, where nothing is
        ''' written, and False when the write fails or raises.
        ''' </summary>
        Public Function Save(Optional uncryptValue As String = Nothing) As Boolean
            Save = False

            Try

                ' An empty argument keeps the password already stored, so callers can call Save()
                ' without repeating it.
                If Len(uncryptValue) > 0 Then
                    MyBase.SetPassword(uncryptValue)
                End If

                If Not MyBase.isReadOnlyAccess Then

                    Dim topNode As XmlNode = MyBase.GetNode(XmlCompanyPath)

                    If topNode IsNot Nothing Then
                        ' The count attribute on /Root/Companies mirrors the number of company
                        ' nodes at save time; with 12 company elements it is written as
                        ' count="12".
                        MyBase.SetAttribute(CheckXmlPath(XmlCompanyPath), "count", topNode.ChildNodes.Count.ToString)
                    End If

                    ' The stored PasswordValue is used, not the argument directly, so a password
                    ' set by the constructor or by an earlier Save keeps applying.
                    If Not MyBase.SaveIt(True, MyBase.PasswordValue, False, False, False, MyBase.Id.ToString & "_") Then
                        MyBase.logIt("Unable to save Company database content to" & If(Len(MyBase.PasswordValue) > 0, " encrypted ", " ") & "file.", False, False, EventLogEntryType.Information)
                        Return False
                    End If

                End If

                Save = True
            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- saving Company data operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Registers the French and English default texts for the company labels. Numbers matter:
        ''' BuildTable captions and the emailing tags read 1 to 5, 11 and 12 through GetClassLabel,
        ''' so renumbering here changes the labels shown there.
        ''' </summary>
        Private Function SetDefaultLabels(Optional ByVal theInfoLabel As String = "Company", Optional updateMsg As Boolean = False) As Boolean
            SetDefaultLabels = False

            Try

                ' Without a language manager nothing is registered and the function returns False.
                If currentLanguage Is Nothing Then Exit Function

                Const defaultCountry As String = "France"

                ' The title is registered under MyBase.InfoLabel (CompanyDB) while the messages
                ' below go under theInfoLabel, which the constructor passes as Company.
                If Not currentLanguage.SetClassTitle(MyBase.InfoLabel, "Société", defaultCountry, True, updateMsg) Then
                    AddError(MyBase.InfoLabel & "- unable to set default class title: " & updateMsg & "|" & XmlCompany, False, False, True, True, TypeOfLog.ERROR)
                End If

                ' Messages 1 to 5 also act as mail-merge tags in DisplayEmailing, where each label
                ' text is matched against the tags of the message template.
                currentLanguage.SetClassMessage(theInfoLabel, 1, "Groupe", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 2, "Société", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 3, "Site Web", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 4, "Notes", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 5, "Classement", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 6, "Identité", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 7, "Communication", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 8, "Adresse", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 9, "Information", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 10, "Profession", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 11, "Lien Externe", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 12, "Label Lien Externe", defaultCountry, True, updateMsg)

                ' A separate block, 21 to 28, holds words for the kind of relation with a company.
                currentLanguage.SetClassMessage(theInfoLabel, 21, "Ami", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 22, "Professionnel", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 23, "Client", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 24, "Prospect", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 25, "Relation", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 26, "Locataire", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 27, "Service", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 28, "Restaurant", defaultCountry, True, updateMsg)

                ' Block 30 to 50 names the detailed company fields (sector, founders, legal form,
                ' fiscal numbers and so on).
                currentLanguage.SetClassMessage(theInfoLabel, 30, "Secteur d'Activité", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 31, "Court Descriptif", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 32, "Slogan(s)", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 33, "Date de Création", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 34, "Fondateur(s)", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 35, "Forme Juridique", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 36, "Place de Quotation", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 37, "Effectifs", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 38, "Chiffre d'Affaires", defaultCountry, True, updateMsg)

                currentLanguage.SetClassMessage(theInfoLabel, 39, "Fin Exercice Fiscal", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 40, "N° SIRET", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 41, "N° TVA", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 42, "A contacter le", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 43, "Code Client", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 44, "Dossier", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 45, "Service", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 46, "Condition", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 47, "Type Prospect", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 48, "Livraison", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 49, "Département", defaultCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 50, "Bureau", defaultCountry, True, updateMsg)

                ' The English set repeats the same message numbers, so each number exists in both
                ' languages and the current language picks the text.
                Const defaultNextCountry As String = "English"

                If Not currentLanguage.SetClassTitle(MyBase.InfoLabel, XmlCompany, defaultNextCountry, True, updateMsg) Then
                    AddError(MyBase.InfoLabel & "- unable to set default class title: " & updateMsg & "|" & XmlCompany, False, False, True, True, TypeOfLog.ERROR)
                End If

                currentLanguage.SetClassMessage(theInfoLabel, 1, "Group", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 2, "Company name", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 3, "Web Site", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 4, "Notes", defaultNextCountry, True, updateMsg)
                ' The constants Rank and Address double here as the English label text.
                currentLanguage.SetClassMessage(theInfoLabel, 5, XmlRank, defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 6, "Identity", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 7, "Communication", defaultNextCountry, True, updateMsg)

                currentLanguage.SetClassMessage(theInfoLabel, 8, XmlAddress, defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 9, "Information", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 10, "Profession", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 11, "External Link", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 12, "External Link Label", defaultNextCountry, True, updateMsg)

                currentLanguage.SetClassMessage(theInfoLabel, 21, "Friend", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 22, "Contact", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 23, "Customer", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 24, "Prospect", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 25, "Relation", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 26, "Tenant", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 27, "Service", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 28, "Restaurant", defaultNextCountry, True, updateMsg)

                currentLanguage.SetClassMessage(theInfoLabel, 30, "Activity/Industry", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 31, "Overview", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 32, "Product(s)", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 33, "Founded", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 34, "Founder(s)", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 35, "Legal Form", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 36, "Exchange", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 37, "Employees", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 38, "Revenue Profit Assets", defaultNextCountry, True, updateMsg)

                currentLanguage.SetClassMessage(theInfoLabel, 39, "Fiscal Year End", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 40, "Registration Number", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 41, "VAT/IVA Number", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 42, "Contact to", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 43, "Customer Code", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 44, "Folder", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 45, "Service", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 46, "Terms", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 47, "Prospect Type", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 48, "Delivry", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 49, "Department", defaultNextCountry, True, updateMsg)
                currentLanguage.SetClassMessage(theInfoLabel, 50, "Office", defaultNextCountry, True, updateMsg)

                Return True
            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- setting default company class labels operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' The answer comes from the Companies counter rather than from a node scan; counters are
        ''' rebuilt first when missing, and False is returned when they still cannot be built.
        ''' </summary>
        Public Function isEmpty() As Boolean
            isEmpty = False

            Try

                If theCounters Is Nothing Then UpdateStats()
                If theCounters Is Nothing Then Exit Function

                If theCounters(XmlCompanies) <= 0 Then Exit Function

                isEmpty = True

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- checking is empty database operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ' *********************************************************************
        '   Statistic functions
        ' *********************************************************************

        Private Function SetUpStatistics() As Boolean
            ' Resets both statistic stores. theMetrics becomes a new DataSet with empty Rank,
            ' Country and Category tables, and theCounters is cleared and given every key at 0, so
            ' later increments never meet a missing key.
            SetUpStatistics = False

            Try

                MyBase.logIt("Initializing of Company metrics and counters...", False, False, EventLogEntryType.Information)

                ' The old DataSet is cleared before being dropped, so a dialog or caller still
                ' holding it sees empty tables.
                If theMetrics IsNot Nothing Then
                    theMetrics.Clear()
                    theMetrics = Nothing
                End If
                theMetrics = New DataSet

                BuildMetricTables(theMetrics)

                If theCounters Is Nothing Then theCounters = New Dictionary(Of String, Integer)
                ' Dictionary.Add throws on an existing key, so the dictionary is emptied before
                ' the fixed key list is added again.
                If theCounters.Count > 0 Then theCounters.Clear()

                theCounters.Add(XmlCompanies, 0)
                theCounters.Add("Personal", 0)
                theCounters.Add("Reminder", 0)

                theCounters.Add(XmlGroupName, 0)
                theCounters.Add(XmlCpyName, 0)
                theCounters.Add("Email", 0)
                theCounters.Add("Emailing", 0)

                theCounters.Add("Web", 0)
                theCounters.Add("Notes", 0)

                theCounters.Add(XmlAddresses, 0)
                theCounters.Add("Phones", 0)

                theCounters.Add("Tags", 0)

                ' Rank and date bucket keys come from library helpers; AddRankToStatistic and
                ' AddDateToStatistics later update the same keys, so both sides must use matching
                ' helpers.
                SetupStatisticRankList(theCounters)
                SetupStatisticDateList(theCounters)

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to set up statistics list." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                ' The closing log line is written in Finally, so it appears even when the set-up
                ' raised.
                MyBase.logIt("End of Company statistics initializing.", False, False, EventLogEntryType.Information)
            End Try

        End Function

        ''' <summary>
        ''' Counts one company node during a full rescan by UpdateStats. The Companies counter is
        ''' not touched here because UpdateStats sets it from the child count beforehand; every
        ''' other key is raised only when its element holds non-blank text.
        ''' </summary>
        Private Function AddStatistics(theCompany As XmlNode) As Boolean
            AddStatistics = False

            Try

                'INFO:add statistic: Company
                If theCounters Is Nothing Then SetUpStatistics()
                ' Counters are created on first use, so this can run before UpdateStats.
                If theCounters.Count <= 0 Then SetUpStatistics()

                If theCompany Is Nothing Then Exit Function

                Dim currentChild As XmlNode = Nothing
                Dim currentAttrb As XmlAttribute = Nothing

                '   main node
                currentChild = theCompany.SelectSingleNode(XmlGroupName)
                If currentChild IsNot Nothing Then
                    ' And evaluates both sides; the key test only guards the increment, and each
                    ' counted element must have text left after trimming.
                    If Len(Trim(currentChild.InnerText)) > 0 And theCounters.Keys.Contains(XmlGroupName) Then
                        theCounters(XmlGroupName) += 1
                    End If
                End If

                currentChild = theCompany.SelectSingleNode(XmlCpyName)
                If currentChild IsNot Nothing Then
                    If Len(Trim(currentChild.InnerText)) > 0 And theCounters.Keys.Contains(XmlCpyName) Then
                        theCounters(XmlCpyName) += 1
                    End If
                End If

                '   counters: contact mail
                currentChild = theCompany.SelectSingleNode("Email")
                If currentChild IsNot Nothing Then
                    If Len(Trim(currentChild.InnerText)) > 0 And theCounters.Keys.Contains("Email") Then theCounters("Email") += 1

                    ' The Emailing attribute is read with CBool, so "True" or "False" convert,
                    ' while any other text raises; the Catch then logs it and the remaining
                    ' counters of this node are skipped.
                    currentAttrb = CType(currentChild.Attributes.GetNamedItem("Emailing"), XmlAttribute)
                    If currentAttrb IsNot Nothing Then
                        If CBool(currentAttrb.InnerText) Then theCounters("Emailing") += 1
                    End If
                End If

                currentChild = theCompany.SelectSingleNode("Web")
                If currentChild IsNot Nothing Then If Len(Trim(currentChild.InnerText)) > 0 And theCounters.Keys.Contains("Web") Then theCounters("Web") += 1

                currentChild = theCompany.SelectSingleNode("Notes")
                If currentChild IsNot Nothing Then If Len(Trim(currentChild.InnerText)) > 0 And theCounters.Keys.Contains("Notes") Then theCounters("Notes") += 1

                currentChild = theCompany.SelectSingleNode(XmlAddresses)
                ' Every address child adds to the Addresses counter. The Country metric then comes
                ' only from the first address marked default="True", upper-cased, and the loop
                ' stops there.
                If currentChild IsNot Nothing And theCounters.Keys.Contains(XmlAddresses) Then
                    If theCounters.Keys.Contains(XmlAddresses) Then theCounters(XmlAddresses) += currentChild.ChildNodes.Count
                    For Each addressNode As XmlNode In currentChild.ChildNodes
                        If addressNode.Attributes.GetNamedItem("default") IsNot Nothing Then
                            If CBool(addressNode.Attributes.GetNamedItem("default").InnerText) Then
                                currentChild = addressNode.SelectSingleNode("Country")
                                ' A default address without a Country element ends the search
                                ' without recording any country.
                                If currentChild Is Nothing Then Exit For
                                '   counter country list
                                IncreaseTableMetrics(theMetrics, "Country", UCase(currentChild.InnerText), True)

                                Exit For
                            End If
                        End If
                    Next
                End If

                currentChild = theCompany.SelectSingleNode("Phones")
                ' Each child of Phones counts as one phone, without looking at its content.
                If currentChild IsNot Nothing And theCounters.Keys.Contains("Phones") Then If theCounters.Keys.Contains("Phones") Then theCounters("Phones") += currentChild.ChildNodes.Count

                '   rank classification
                currentChild = theCompany.SelectSingleNode(XmlRank)
                If currentChild IsNot Nothing Then
                    ' Only a numeric rank feeds the rank buckets and the Rank table; its raw text
                    ' becomes the table label.
                    If IsNumeric(currentChild.InnerText) Then
                        AddRankToStatistic(theCounters, CInt(currentChild.InnerText))
                        IncreaseTableMetrics(theMetrics, XmlRank, currentChild.InnerText, True)
                    End If
                End If

                '   date
                Dim dateValue As Date = Now
                Dim changedValue As Date = Now

                currentAttrb = CType(theCompany.Attributes.GetNamedItem("created"), XmlAttribute)
                If currentAttrb IsNot Nothing Then
                    If IsDate(currentAttrb.InnerText) Then dateValue = CDate(currentAttrb.InnerText)
                End If
                currentAttrb = CType(theCompany.Attributes.GetNamedItem("changed"), XmlAttribute)
                If currentAttrb IsNot Nothing Then
                    If IsDate(currentAttrb.InnerText) Then changedValue = CDate(currentAttrb.InnerText)
                End If
                AddDateToStatistics(theCounters, dateValue, changedValue)

                '   personal info
                currentAttrb = CType(theCompany.Attributes.GetNamedItem("Personal"), XmlAttribute)
                ' The Personal and Reminder flags are counted only when their attribute converts
                ' to True.
                If currentAttrb IsNot Nothing And theCounters.Keys.Contains("Personal") Then
                    If CBool(currentAttrb.InnerText) Then theCounters("Personal") += 1
                End If
                currentAttrb = CType(theCompany.Attributes.GetNamedItem("Reminder"), XmlAttribute)
                If currentAttrb IsNot Nothing And theCounters.Keys.Contains("Reminder") Then
                    If CBool(currentAttrb.InnerText) And theCounters.Keys.Contains("Reminder") Then theCounters("Reminder") += 1
                End If

                ' Only the first Category under Categories feeds the Category table.
                currentChild = theCompany.SelectSingleNode("Categories")
                If currentChild IsNot Nothing Then
                    currentChild = currentChild.SelectSingleNode("Category")
                    If currentChild IsNot Nothing Then
                        IncreaseTableMetrics(theMetrics, "Category", currentChild.InnerText, True)
                    End If
                End If

                Return True
            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to add company statistics from record." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Adds one company object to the counters, including the Companies total. Used by Import
        ''' after a card is pushed and by Display to restore counters; a negative count is first
        ''' reset, so the increment starts again at 1.
        ''' </summary>
        Private Function AddStatistics(ByVal theCompany As ClassCompanyView) As Boolean
            AddStatistics = False

            Try

                'INFO:add statistic: Company
                If theCounters Is Nothing Then SetUpStatistics()
                If theCounters.Count <= 0 Then SetUpStatistics()

                If theCompany IsNot Nothing Then

                    ' Companies uses <= 0, so 0 or -3 both become 1, while 4 becomes 5; the other
                    ' keys below use < 0, so 0 becomes 1 and -1 also becomes 1.
                    theCounters(XmlCompanies) = If(theCounters(XmlCompanies) <= 0, 1, theCounters(XmlCompanies) + 1)

                    If theCompany.Personal Then theCounters("Personal") = If(theCounters("Personal") < 0, 1, theCounters("Personal") + 1)
                    If theCompany.Reminder Then theCounters("Reminder") = If(theCounters("Reminder") < 0, 1, theCounters("Reminder") + 1)

                    '   main node
                    If Len(Trim(theCompany.groupName)) > 0 Then theCounters(XmlGroupName) = If(theCounters(XmlGroupName) < 0, 1, theCounters(XmlGroupName) + 1)
                    If Len(Trim(theCompany.companyName)) > 0 Then theCounters(XmlCpyName) = If(theCounters(XmlCpyName) < 0, 1, theCounters(XmlCpyName) + 1)

                    '   counters: contact mail
                    If Len(Trim(theCompany.Email)) > 0 Then theCounters("Email") = If(theCounters("Email") < 0, 1, theCounters("Email") + 1)
                    If theCompany.acceptEmailing Then theCounters("Emailing") = If(theCounters("Emailing") < 0, 1, theCounters("Emailing") + 1)

                    If Len(Trim(theCompany.Web)) > 0 Then theCounters("Web") = If(theCounters("Web") < 0, 1, theCounters("Web") + 1)
                    If Len(Trim(theCompany.Notes)) > 0 Then theCounters("Notes") = If(theCounters("Notes") < 0, 1, theCounters("Notes") + 1)

                    If theCompany.Streets IsNot Nothing Then
                        ' Addresses count the entries with a key (one without is not stored), phones
                        ' all of them; a negative total is taken as 0 first, so -2 plus 3 gives 3.
                        theCounters(XmlAddresses) = If(theCounters(XmlAddresses) < 0, 0, theCounters(XmlAddresses)) + theCompany.Streets.Keys.Where(Function(k) Len(k) > 0).Count
                    End If

                    If theCompany.Phones IsNot Nothing Then
                        theCounters("Phones") = If(theCounters("Phones") < 0, 0, theCounters("Phones")) + theCompany.Phones.Count
                    End If

                    If Len(Trim(theCompany.Tags)) > 0 Then theCounters("Tags") = If(theCounters("Tags") < 0, 1, theCounters("Tags") + 1)

                    ' Rank goes both to the bucket counters and to the Rank table, whose label is
                    ' the number as text, e.g. rank 3 under label "3".
                    AddRankToStatistic(theCounters, theCompany.Rank)
                    IncreaseTableMetrics(theMetrics, XmlRank, theCompany.Rank.ToString, True)

                    '   date
                    AddDateToStatistics(theCounters, theCompany.Created, theCompany.Changed)

                    ' The category recorded is the single Category value of the object, not its
                    ' full selection list.
                    If (theCompany.theCategory IsNot Nothing) Then
                        IncreaseTableMetrics(theMetrics, "Category", theCompany.theCategory.Category, True)
                    End If

                    ' Country comes from the default street and is upper-cased, so "france" and
                    ' "France" land in the same "FRANCE" row.
                    IncreaseTableMetrics(theMetrics, "Country", UCase(theCompany.GetDefaultStreetValue("Country")), True)

                    Return True
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to add company statistics from record." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Removes one company object from the counters, mirroring AddStatistics(ClassCompanyView).
        ''' It must receive the card values as they were when counted; Display therefore calls it
        ''' before SetFromWindow changes the object. Every decrement stops at 0 instead of going
        ''' negative.
        ''' </summary>
        Private Sub SubstractStatistics(ByVal theCompany As ClassCompanyView)

            Try

                'INFO:substract a statistic: Company

                If theCounters Is Nothing Then SetUpStatistics()
                ' After a fresh set-up the keys exist at 0 and the decrements below leave them at
                ' 0.
                If theCounters.Count <= 0 Then Exit Sub

                If theCompany IsNot Nothing Then

                    MyBase.logIt("Removing Company statistics: " & theCompany.companyName, False, False, EventLogEntryType.Information)

                    ' A counter at 0 stays 0; one at 5 becomes 4.
                    theCounters(XmlCompanies) = If(theCounters(XmlCompanies) <= 0, 0, theCounters(XmlCompanies) - 1)

                    If theCompany.Personal Then theCounters("Personal") = If(theCounters("Personal") <= 0, 0, theCounters("Personal") - 1)
                    If theCompany.Reminder Then theCounters("Reminder") = If(theCounters("Reminder") <= 0, 0, theCounters("Reminder") - 1)

                    '   main node
                    If Len(Trim(theCompany.groupName)) > 0 Then theCounters(XmlGroupName) = If(theCounters(XmlGroupName) <= 0, 0, theCounters(XmlGroupName) - 1)
                    If Len(Trim(theCompany.companyName)) > 0 Then theCounters(XmlCpyName) = If(theCounters(XmlCpyName) <= 0, 0, theCounters(XmlCpyName) - 1)

                    '   counters: contact mail
                    If Len(Trim(theCompany.Email)) > 0 Then theCounters("Email") = If(theCounters("Email") <= 0, 0, theCounters("Email") - 1)
                    If theCompany.acceptEmailing Then theCounters("Emailing") = If(theCounters("Emailing") <= 0, 0, theCounters("Emailing") - 1)

                    If Len(Trim(theCompany.Web)) > 0 Then theCounters("Web") = If(theCounters("Web") <= 0, 0, theCounters("Web") - 1)

                    If Len(Trim(theCompany.Notes)) > 0 Then theCounters("Notes") = If(theCounters("Notes") <= 0, 0, theCounters("Notes") - 1)

                    If theCompany.Streets IsNot Nothing Then
                        ' The whole number of streets is taken off at once and floored at 0, so 2
                        ' minus 3 streets gives 0.
                        theCounters(XmlAddresses) = If(theCounters(XmlAddresses) - theCompany.Streets.Count < 0, 0, theCounters(XmlAddresses) - theCompany.Streets.Count)
                    End If

                    If theCompany.Phones IsNot Nothing Then
                        theCounters("Phones") = If(theCounters("Phones") - theCompany.Phones.Count < 0, 0, theCounters("Phones") - theCompany.Phones.Count)
                    End If

                    If Len(theCompany.Tags) > 0 Then theCounters("Tags") = If(theCounters("Tags") <= 0, 0, theCounters("Tags") - 1)

                    '   delete rank
                    SubtractRankToStatistic(theCounters, theCompany.Rank)
                    DecreaseTableMetrics(theMetrics, XmlRank, theCompany.Rank.ToString)

                    '   delete date
                    SubstractDateToStatistics(theCounters, theCompany.Created, theCompany.Changed)

                    If (theCompany.theCategory IsNot Nothing) Then
                        ' The category text is trimmed before lookup in the Category table.
                        DecreaseTableMetrics(theMetrics, "Category", Trim(theCompany.theCategory.Category))
                    End If

                    DecreaseTableMetrics(theMetrics, "Country", UCase(theCompany.GetDefaultStreetValue("Country")))

                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to substract Company statistics from record." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Sub

        ''' <summary>
        ''' Rebuilds all statistics from the XML: counters and tables are reset, the Companies total
        ''' is taken from the child count, each node is scanned by AddStatistics, and the counters
        ''' are written back under /Root/Metrics.
        ''' </summary>
        Public Function UpdateStats() As Boolean
            UpdateStats = False

            Try

                ' SetUpStatistics clears and refills the dictionary anyway; these lines only make
                ' sure it exists.
                If theCounters Is Nothing Then theCounters = New Dictionary(Of String, Integer)
                If theCounters Is Nothing Then Exit Function
                If theCounters.Count > 0 Then theCounters.Clear()

                SetUpStatistics()

                Dim CompanyNodes As XmlNode = MyBase.GetNode(XmlCompanyPath)

                ' Without a /Root/Companies node the counters stay at their zero state and the
                ' result is False.
                If CompanyNodes IsNot Nothing Then

                    '   setup counter
                    theCounters(XmlCompanies) = CompanyNodes.ChildNodes.Count

                    '   scan all
                    For Each CompanyNode As XmlNode In CompanyNodes.ChildNodes

                        ' Each child, whatever its element name, is scanned as a company.
                        AddStatistics(CompanyNode)

                    Next

                    ' The result reflects only the write of the counters into the document.
                    UpdateStats = XmlSaveStats()

                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to update Company statistics." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Writes theCounters into the document under /Root/Metrics, creating that node on first
        ''' use.
        ''' </summary>
        Public Function XmlSaveStats() As Boolean
            XmlSaveStats = False

            Dim bufferPull As Boolean = MyBase.AutoFileLoading
            Dim bufferPush As Boolean = MyBase.AutoFileSaving

            Try

                ' Both auto flags are off while the node is created and the counters pushed, and
                ' are restored in Finally even when a step raises.
                MyBase.AutoFileLoading = False
                MyBase.AutoFileSaving = False

                If Not MyBase.isPathExist("/Root/Metrics") Then
                    Call MyBase.CreateNode("/Root/", "Metrics", Nothing, Nothing)
                End If

                Dim theRoot As XmlNode = MyBase.GetNode("/Root/")
                ' XmlCompanies is passed as the list name; XmlReadStats reads back the Companies
                ' child of /Root/Metrics.
                XmlSaveStats = MyBase.XmlPushDictionaryList(theRoot, "/Root/Metrics", theCounters, XmlCompanies)


            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to save statistic values: " & XmlCompanies & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                MyBase.AutoFileLoading = bufferPull
                MyBase.AutoFileSaving = bufferPush
            End Try

        End Function

        ''' <summary>
        ''' Loads saved counter values from /Root/Metrics/Companies into theCounters.
        ''' </summary>
        Public Function XmlReadStats() As Boolean
            XmlReadStats = False

            Try

                XmlReadStats = MyBase.XmlSetDictionaryList(MyBase.GetNode("/Root/Metrics/Companies"), theCounters)

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to read statistic values: " & XmlCompanies & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ''' <summary>
        ''' Creates one two-column table per metric name (Rank, Country, Category), replacing any
        ''' existing table of the same name so repeated set-ups start empty.
        ''' </summary>
        Private Function BuildMetricTables(ByRef theDataSet As DataSet) As Boolean
            BuildMetricTables = False

            Try

                If theDataSet Is Nothing Then Exit Function

                Dim plusCounterArray As String() = {XmlRank, "Country", "Category"}

                For Each plusCount As String In plusCounterArray

                    If theDataSet.Tables.Contains(plusCount) Then theDataSet.Tables.Remove(plusCount)
                    Dim theTable As New DataTable(plusCount)
                    If theTable Is Nothing Then Exit For

                    ' Both Label and count are stored as strings.
                    theTable.Columns.Add("Label", System.Type.GetType("System.String"))
                    theTable.Columns.Add("count", System.Type.GetType("System.String"))
                    theDataSet.Tables.Add(theTable)

                    ' Changes are accepted after each table is added, so the fresh tables carry no
                    ' pending row states.
                    theDataSet.AcceptChanges()

                Next

                Return True
            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- building Company metrics tables operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try
        End Function

        ''' <summary>
        ''' Opens the metrics dialog on the current tables and counters; nothing is shown before
        ''' statistics exist.
        ''' </summary>
        Public Sub DisplayMetrics()
            Dim theDialog As CompanyMetricDialog = Nothing

            Try

                If theMetrics Is Nothing Then
                    MyBase.logIt("Unable to display metric Company dialog. Metrics content is empty.", False, False, EventLogEntryType.Information)
                    Exit Sub
                End If

                ' Ouvrir le formulaire avec la table sélectionnée
                theDialog = New CompanyMetricDialog(theMetrics, theCounters, MyBase.logActivity, False)
                If theDialog Is Nothing Then
                    MyBase.logIt("Unable to allocate metric Company dialog.", False, False, EventLogEntryType.Information)
                    Exit Sub
                Else
                    theDialog.ShowDialog()
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- displaying Company metrics dialog operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                ' The dialog is disposed in Finally whether it closed normally or raised.
                If theDialog IsNot Nothing Then theDialog.Dispose()
                theDialog = Nothing
            End Try

        End Sub

        ''' <summary>
        ''' Lets the user pick one company in a grid dialog and returns the dialog's answer split on
        ''' "]|[". The caller's DataSet argument is replaced by a fresh one filled by GetTable with
        ''' custom values upper-cased and captions set.
        ''' </summary>
        Public Function SelectCompanyFromTable(ByRef theDataSet As DataSet, Optional ByVal fullDisplay As Boolean = False) As String()
            SelectCompanyFromTable = Nothing

            Try

                ' The argument is ByRef, so the caller's variable ends up pointing at the new
                ' DataSet built here.
                If theDataSet IsNot Nothing Then theDataSet = Nothing

                If theDataSet Is Nothing Then theDataSet = New DataSet

                If theDataSet Is Nothing Then
                    MyBase.logIt("Allocating new Table operation failed. Unable to select one Company from DB.", False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If GetTable(theDataSet, True, True) Then
                    If Not fullDisplay Then
                        Dim removeColumns As New List(Of String)
                        For Each colUnselect As DataColumn In theDataSet.Tables(XmlCompanies).Columns
                            ' Unique columns are always kept, which covers id; among the rest only
                            ' group name, company name and hash remain in the compact view.
                            If Not colUnselect.Unique Then
                                Select Case colUnselect.ColumnName
                                    Case XmlGroupName, XmlCpyName, "id", "hash"
                                    Case Else
                                        If removeColumns IsNot Nothing Then removeColumns.Add(colUnselect.ColumnName)
                                End Select
                            End If
                        Next

                        ' Names are gathered first and removed afterwards, because a collection
                        ' cannot be changed while For Each walks it.
                        For Each colRest As String In removeColumns
                            If theDataSet.Tables(XmlCompanies).Columns.Contains(colRest) Then theDataSet.Tables(XmlCompanies).Columns.Remove(colRest)
                        Next
                    End If

                    ' Without a dataset from GetTable (no rows), the result stays Nothing.
                    SelectCompanyFromTable = Split(DialogDGV(theDataSet.Tables(XmlCompanies), Nothing, Nothing, False, False, Nothing, DataGridViewAutoSizeColumnsMode.DisplayedCells, True, Nothing), "]|[")
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- getting one Company values from table operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ' *********************************************************************
        '   get and set values
        ' *********************************************************************

        Private Sub InitTable(ByRef theDataSet As DataSet)

            Try

                ' Clears an existing company DataSet so BuildTable can recreate it.
                If theDataSet Is Nothing Then Exit Sub

                ' Child constraints are cleared first: a table that still takes part in a relation
                ' or constraint cannot be removed from a DataSet.
                If theDataSet.Tables.Contains(XmlAddresses) Then theDataSet.Tables(XmlAddresses).Constraints.Clear()
                If theDataSet.Tables.Contains("Phones") Then theDataSet.Tables("Phones").Constraints.Clear()
                If theDataSet.Tables.Contains("Customs") Then theDataSet.Tables("Customs").Constraints.Clear()

                If theDataSet.Tables.Contains(XmlCompanies) Then
                    ' Relations go before the parent constraints and the tables, for the same
                    ' reason; nothing is cleared when there is no Companies table.
                    theDataSet.Relations.Clear()
                    theDataSet.Tables(XmlCompanies).Constraints.Clear()
                    theDataSet.Tables.Clear()
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- initializing Companies tables operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Sub

        ''' <summary>
        ''' Defines the DataSet for company views: a Companies table keyed by id, and optional
        ''' Addresses, Phones and Customs child tables linked to it by id relations. Column sets
        ''' depend on fullView and CategoryList, and SetTableFrom tests for these columns before
        ''' filling them, so both must change together.
        ''' </summary>
        Private Function BuildTable(ByRef theDataSet As DataSet, ByRef CompaniesTable As DataTable, ByRef addressesTable As DataTable, ByRef phonesTable As DataTable, ByRef customsTable As DataTable, Optional ByVal addCaptionColumn As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal buildSmallTable As Boolean = False, Optional ByVal fullView As Boolean = False) As Boolean
            BuildTable = False

            Try

                If theDataSet Is Nothing Then Exit Function

                ' Any previous tables and relations in the same DataSet are removed first, so the
                ' set can be rebuilt.
                InitTable(theDataSet)

                Dim PrimaryKeyColumns As DataColumn() = New DataColumn(2) {}
                Dim IDuniqueColumn As DataColumn = Nothing
                Dim theColumn As DataColumn = Nothing

                '   build main table
                CompaniesTable = New DataTable(XmlCompanies)
                If CompaniesTable Is Nothing Then Exit Function
                theDataSet.Tables.Add(CompaniesTable)

                ' The unique id column rejects a second row with the same id when it is added;
                ' FormatedSearch relies on this to list each company once.
                IDuniqueColumn = CompaniesTable.Columns.Add("id", System.Type.GetType("System.String"))
                If addCaptionColumn Then IDuniqueColumn.Caption = "id".ToUpper
                CompaniesTable.Columns("id").Unique = True

                theColumn = CompaniesTable.Columns.Add("hash", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = "hash".ToUpperInvariant

                theColumn = CompaniesTable.Columns.Add(XmlGroupName, System.Type.GetType("System.String"))
                ' Captions come from the message numbers registered by SetDefaultLabels and by
                ' other classes (Email, Street, Phone, Contact); without captions the column names
                ' are shown.
                If addCaptionColumn Then theColumn.Caption = GetClassLabel(XmlCompany, 1, Nothing, False)

                theColumn = CompaniesTable.Columns.Add(XmlCpyName, System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel(XmlCompany, 2, Nothing, False)

                theColumn = CompaniesTable.Columns.Add("Notes", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel(XmlCompany, 4, Nothing, False)

                theColumn = CompaniesTable.Columns.Add(XmlRank, System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel(XmlCompany, 5, Nothing, False)

                theColumn = CompaniesTable.Columns.Add("Email", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Email", 3, Nothing, False)

                theColumn = CompaniesTable.Columns.Add("Web", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel(XmlCompany, 3, Nothing, False)

                ' Street, zip code, state, extra phones and links exist only in the full view used
                ' by ExportCSV.
                If fullView Then
                    theColumn = CompaniesTable.Columns.Add("Street", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 1, Nothing, False)

                    theColumn = CompaniesTable.Columns.Add("Zipcode", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 2, Nothing, False)
                End If

                theColumn = CompaniesTable.Columns.Add("City", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 3, Nothing, False)

                If fullView Then
                    theColumn = CompaniesTable.Columns.Add("State", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 4, Nothing, False)
                End If

                theColumn = CompaniesTable.Columns.Add("Country", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 5, Nothing, False)

                theColumn = CompaniesTable.Columns.Add("Phone", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Phone", 5, Nothing, False)

                If fullView Then
                    theColumn = CompaniesTable.Columns.Add("PhoneMobile", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Phone", 2, Nothing, False)

                    theColumn = CompaniesTable.Columns.Add("PhoneOffice", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Phone", 3, Nothing, False)
                End If

                theColumn = CompaniesTable.Columns.Add("created", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Contact", 27, Nothing, False)

                theColumn = CompaniesTable.Columns.Add("changed", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Contact", 15, Nothing, False)

                theColumn = CompaniesTable.Columns.Add("Emailing", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = "Emailing"

                theColumn = CompaniesTable.Columns.Add("Personal", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Contact", 28, Nothing, False)

                theColumn = CompaniesTable.Columns.Add("Reminder", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Contact", 29, Nothing, False)

                ' SetTableFrom checks for LinkLabel to decide whether to fill Link and LinkLabel.
                If fullView Then
                    theColumn = CompaniesTable.Columns.Add("LinkLabel", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel(XmlCompany, 12, Nothing, False)

                    theColumn = CompaniesTable.Columns.Add("Link", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel(XmlCompany, 11, Nothing, False)
                End If

                theColumn = CompaniesTable.Columns.Add("Category", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Contact", 30, Nothing, False)

                ' With a category filter list the joined Categories column is left out entirely.
                If CategoryList Is Nothing Then
                    theColumn = CompaniesTable.Columns.Add("Categories", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Contact", 30, Nothing, False)
                End If

                theColumn = CompaniesTable.Columns.Add("Tags", System.Type.GetType("System.String"))
                If addCaptionColumn Then theColumn.Caption = GetClassLabel("Contact", 47, Nothing, False)

                ' The id column becomes the primary key, so rows can be found by key.
                PrimaryKeyColumns(0) = IDuniqueColumn
                CompaniesTable.PrimaryKey = PrimaryKeyColumns

                '   build address table
                If Not buildSmallTable Then addressesTable = New DataTable(XmlAddresses)

                ' With buildSmallTable the ByRef table keeps whatever the caller passed; GetTable
                ' passes Nothing, so no address table or relation is made.
                If addressesTable IsNot Nothing Then

                    theDataSet.Tables.Add(addressesTable)

                    Dim foreignAddressKey As DataColumn = addressesTable.Columns.Add("id", System.Type.GetType("System.String"))
                    If addCaptionColumn Then foreignAddressKey.Caption = "id".ToUpper
                    ' The relation ties each address row to its company by the shared id value;
                    ' Nested is False, so the tables stay flat when written as XML.
                    Dim addressRelation As New DataRelation("addressID", IDuniqueColumn, foreignAddressKey)
                    If addressRelation IsNot Nothing Then
                        addressRelation.Nested = False
                        theDataSet.Relations.Add(addressRelation)
                    End If

                    theColumn = addressesTable.Columns.Add("default", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 6, Nothing, False)

                    theColumn = addressesTable.Columns.Add("Street", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 1, Nothing, False)

                    theColumn = addressesTable.Columns.Add("Zipcode", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 2, Nothing, False)

                    theColumn = addressesTable.Columns.Add("City", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 3, Nothing, False)

                    theColumn = addressesTable.Columns.Add("State", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 4, Nothing, False)

                    theColumn = addressesTable.Columns.Add("Country", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Street", 5, Nothing, False)

                    theColumn = addressesTable.Columns.Add("hash", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = "hash".ToUpperInvariant

                    ' Accepting here leaves the newly built schema with no pending changes before
                    ' rows are added.
                    theDataSet.AcceptChanges()
                End If

                '   build Phone table
                If Not buildSmallTable Then phonesTable = New DataTable("Phones")
                If phonesTable IsNot Nothing Then

                    theDataSet.Tables.Add(phonesTable)

                    Dim foreignPhoneKey As DataColumn = phonesTable.Columns.Add("id", System.Type.GetType("System.String"))
                    If addCaptionColumn Then foreignPhoneKey.Caption = "id".ToUpper
                    Dim phoneRelation As New DataRelation("phoneID", IDuniqueColumn, foreignPhoneKey)
                    If phoneRelation IsNot Nothing Then
                        phoneRelation.Nested = False
                        theDataSet.Relations.Add(phoneRelation)
                    End If

                    theColumn = phonesTable.Columns.Add("Type", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Phone", 20, Nothing, False)

                    theColumn = phonesTable.Columns.Add("Phone", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = GetClassLabel("Phone", 21, Nothing, False)

                    theColumn = phonesTable.Columns.Add("hash", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = "hash".ToUpperInvariant

                    theDataSet.AcceptChanges()
                End If

                '   build custom table
                customsTable = New DataTable("Customs")
                ' The Customs table and its relation are built in every mode, small tables
                ' included.
                If customsTable IsNot Nothing Then

                    theDataSet.Tables.Add(customsTable)

                    Dim foreignCustomKey As DataColumn = customsTable.Columns.Add("id", System.Type.GetType("System.String"))
                    If addCaptionColumn Then foreignCustomKey.Caption = "id".ToUpper
                    Dim customRelation As New DataRelation("customID", IDuniqueColumn, foreignCustomKey)
                    If customRelation IsNot Nothing Then
                        customRelation.Nested = False
                        theDataSet.Relations.Add(customRelation)
                    End If

                    theColumn = customsTable.Columns.Add("hash", System.Type.GetType("System.String"))
                    If addCaptionColumn Then theColumn.Caption = "hash".ToUpperInvariant

                    theDataSet.AcceptChanges()
                End If


                Return True
            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to build Company tables." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Fills one company row from a company node, adding a new row or, with updateRowFromId,
        ''' overwriting the row with the same id. Address, phone and custom rows are added through
        ''' helper calls, then a hash of the row is stored in the hash column. Returns False when
        ''' the node, table or row is missing or any step raises.
        ''' </summary>
        Private Function SetTableFrom(ByRef CompaniesTable As DataTable, ByRef addressesTable As DataTable, ByRef phonesTable As DataTable, ByRef customsTable As DataTable, ByVal currentID As String, ByVal companyChild As XmlNode, Optional ByVal upCaseCustom As Boolean = True, Optional ByVal theCategory As ClassCategory = Nothing, Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal updateRowFromId As Boolean = False, Optional ByVal formatedDate As Boolean = False) As Boolean
            SetTableFrom = False

            Try

                If companyChild Is Nothing Then Exit Function
                If CompaniesTable Is Nothing Then Exit Function

                Dim theRow As DataRow = Nothing
                Dim currentAttrb As XmlAttribute = Nothing
                Dim currentChild As XmlNode = Nothing

                ' The existing row is matched by comparing the id as text; when none matches,
                ' theRow stays Nothing and the function returns False.
                If updateRowFromId Then

                    For Each currentRow As DataRow In CompaniesTable.Rows
                        If currentRow("id").ToString = currentID Then
                            theRow = currentRow
                            Exit For
                        End If
                    Next

                End If

                If Not updateRowFromId Then theRow = CompaniesTable.NewRow

                If theRow Is Nothing Then Exit Function
                ' The id text is converted with CULng, so a non-numeric id raises and the whole
                ' row is abandoned through the Catch; the value is stored as text in the String
                ' column.
                theRow("id") = CULng(currentID)

                '   main fields
                For Each dateElementKey As String In New String() {"created", "changed"}
                    ' Each date defaults to the current time; with formatedDate a valid attribute
                    ' is shown as a short date only.
                    theRow(dateElementKey) = Now
                    currentAttrb = CType(companyChild.Attributes.GetNamedItem(dateElementKey), XmlAttribute)
                    If currentAttrb IsNot Nothing Then
                        If IsDate(currentAttrb.InnerText) Then
                            If formatedDate Then
                                theRow(dateElementKey) = FormatDateTime(CDate(currentAttrb.InnerText), DateFormat.ShortDate)
                            Else
                                theRow(dateElementKey) = CDate(currentAttrb.InnerText)
                            End If
                        End If
                    End If
                Next

                '   main fields
                For Each BooleanElementKey As String In New String() {"Personal", "Reminder"}
                    ' Personal and Reminder default to False and otherwise take the raw attribute
                    ' text.
                    theRow(BooleanElementKey) = False
                    currentAttrb = CType(companyChild.Attributes.GetNamedItem(BooleanElementKey), XmlAttribute)
                    If currentAttrb IsNot Nothing Then theRow(BooleanElementKey) = currentAttrb.InnerText
                Next

                ' The row enters the table before the remaining fields are set, so the assignments
                ' below change a row already in the table; a duplicate id raises at this point,
                ' before any child rows are written.
                If Not updateRowFromId Then CompaniesTable.Rows.Add(theRow)

                For Each singleElementKey As String In New String() {XmlGroupName, XmlCpyName, "Notes", "Web", "Tags"}
                    ' Missing elements leave the field empty; present ones are trimmed.
                    theRow(singleElementKey) = Nothing
                    currentChild = companyChild.SelectSingleNode(singleElementKey)
                    If currentChild IsNot Nothing Then theRow(singleElementKey) = Trim(currentChild.InnerText)
                Next

                ' Rank defaults to 0 and keeps it unless the element text is numeric.
                theRow(XmlRank) = 0
                currentChild = companyChild.SelectSingleNode(XmlRank)
                If currentChild IsNot Nothing Then
                    If IsNumeric(currentChild.InnerText) Then
                        theRow(XmlRank) = CInt(currentChild.InnerText)
                    End If
                End If


                '   default mail value
                theRow("Email") = Nothing
                theRow("Emailing") = False

                currentChild = companyChild.SelectSingleNode("Email")
                If currentChild IsNot Nothing Then
                    theRow("Email") = Trim(currentChild.InnerText)

                    '   mail attribute
                    currentAttrb = CType(currentChild.Attributes.GetNamedItem("Emailing"), XmlAttribute)
                    If currentAttrb IsNot Nothing Then theRow("Emailing") = currentAttrb.InnerText
                End If

                ' Only the full view has link columns.
                If theRow.Table.Columns.Contains("LinkLabel") Then

                    theRow("Link") = Nothing
                    theRow("LinkLabel") = Nothing

                    currentChild = companyChild.SelectSingleNode("ExternalLinks")
                    If currentChild IsNot Nothing Then

                        Dim exLinkNode As XmlNode = Nothing
                        ' For Each takes ChildNodes once at the start, so reusing currentChild
                        ' inside the loop does not change what is iterated.
                        For Each exLinkNode In currentChild.ChildNodes

                            currentChild = exLinkNode.SelectSingleNode("LinkCategory")
                            If currentChild IsNot Nothing Then theRow("LinkLabel") = currentChild.InnerText

                            currentChild = exLinkNode.SelectSingleNode("LinkLabel")
                            ' Category and label are joined with a slash, e.g. category "Social"
                            ' and label "Page" give "Social/Page"; without a category only the
                            ' label remains.
                            If currentChild IsNot Nothing Then theRow("LinkLabel") = CStr(If(Len(theRow("LinkLabel")) > 0, theRow("LinkLabel").ToString & "/", "")).ToString & currentChild.InnerText

                            currentChild = exLinkNode.SelectSingleNode("Data")
                            If currentChild IsNot Nothing Then
                                theRow("Link") = currentChild.InnerText
                            End If
                            ' Only the first external link is shown in the row.
                            Exit For

                        Next

                    End If

                End If

                '   set address content
                Call SetTableAddresses(addressesTable, companyChild, theRow, updateRowFromId)

                '   set phones content
                Call SetTablePhones(phonesTable, companyChild, theRow, updateRowFromId)

                ' The Category column keeps the single category of the object; the joined
                ' selection goes to Categories, separated by "|".
                theRow("Category") = Nothing
                If theCategory IsNot Nothing Then

                    theRow("Category") = theCategory.Category

                    If CompaniesTable.Columns.Contains("Categories") Then
                        theRow("Categories") = Nothing
                        If CategoryList Is Nothing Then
                            theRow("Categories") = ListToString(theCategory.CategorySelected, "|")
                        End If
                    End If
                End If

                '   set customs content
                Call SetTableCustoms(customsTable, companyChild, theRow, upCaseCustom, updateRowFromId)

                '   update hash value
                Dim hashFromList As New List(Of String)
                If hashFromList IsNot Nothing Then
                    ' The listed column names, including some absent from the compact table, are
                    ' what RowHashCode receives for the hash.
                    For Each CollKey As String In New String() {"id", "hash", "Date", "created", "changed", "Personal", "Reminder", "Notes", "Tags", "Web", XmlRank, "State", "Category", "Categories", "PhoneMobile", "PhoneOffice", "Link", "LinkLabel"}
                        hashFromList.Add(CollKey)
                    Next
                End If

                theRow("hash") = RowHashCode(theRow, hashFromList, True)

                Return True
            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to set the Company Node to Table." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Builds the company tables and fills them from the XML, applying, in order, the category
        ''' filter, the private-record filter and the id filter. Returns True only when at least one
        ''' company row was added.
        ''' </summary>
        Public Function GetTable(ByRef theDataSet As DataSet, Optional ByVal upCaseCustom As Boolean = True, Optional ByVal addCaptionColumn As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal addPrivateRecord As Boolean = True, Optional ByVal buildSmallTable As Boolean = False, Optional onlyThisRecord As SortedSet(Of Long) = Nothing, Optional ByVal displayProgress As Boolean = True, Optional ByVal formatedDate As Boolean = False, Optional ByVal fullView As Boolean = False) As Boolean
            GetTable = False

            Dim CompaniesTable As DataTable = Nothing
            Dim addressesTable As DataTable = Nothing
            Dim phonesTable As DataTable = Nothing
            Dim customsTable As DataTable = Nothing

            Try

                '   build dataset structure
                If Not BuildTable(theDataSet, CompaniesTable, addressesTable, phonesTable, customsTable, addCaptionColumn, CategoryList, buildSmallTable, fullView) Then Exit Function

                '   add data from Node
                Dim AddressNodes As XmlNode = MyBase.GetNode(XmlCompanyPath)
                If AddressNodes IsNot Nothing Then

                    Dim currentAttrb As XmlAttribute = Nothing
                    ' One category object is reused and reloaded from each node by SetFromXmlNode,
                    ' so no selection carries over from the previous company.
                    Dim CategoriesFound As New ClassCategory(MyBase.logActivity, "Service")
                    Dim CompanyID As String = Nothing

                    Dim progressCounter As Integer = 0
                    Dim progressValue As Double = 0

                    Dim AddressCounter As Integer = AddressNodes.ChildNodes.Count

                    '   progress bar: initialization
                    Dim AddressBusy As String = Nothing
                    ' Progress is shown only for whole-table loads, not when specific ids are
                    ' requested.
                    If onlyThisRecord Is Nothing And displayProgress Then
                        InitProgressBar(AddressCounter, True, False, False)
                        AddressBusy = GetClassTitle(XmlCompany, False) & " = #" & AddressCounter & ". " & GetClassLabel("AddressBook", 8, Nothing, False) & " "
                    End If

                    For Each xmlNodes As XmlNode In AddressNodes.ChildNodes

                        If onlyThisRecord Is Nothing And displayProgress Then
                            If AddressCounter > 0 Then
                                progressCounter += 1
                                ' Integer division in Visual Basic yields a Double; for the first
                                ' of 8 nodes 1/8*100 = 12.5, which Math.Round takes to the even
                                ' value 12.
                                progressValue = Math.Round(CDbl(progressCounter / AddressCounter * 100), 0)
                                Busy(AddressBusy & progressValue & "%", True, False)
                            End If
                        End If

                        '   categories filter
                        If CategoriesFound IsNot Nothing Then
                            If Not CategoriesFound.SetFromXmlNode(Me, xmlNodes) Then MyBase.logIt("Unable to set company categories from Xml: " & MyBase.Id, False, False, EventLogEntryType.Information)
                        End If

                        '   categories from list
                        If CategoryList IsNot Nothing Then
                            If CategoryList.Count > 0 Then
                                '   suppose categories are selected
                                If CategoriesFound IsNot Nothing Then
                                    ' A record passes only when ListContainsList accepts the
                                    ' filter list against its selected categories; an empty filter
                                    ' list lets every record through.
                                    If Not ListContainsList(CategoryList, CategoriesFound.CategorySelected) Then
                                        Continue For
                                    End If
                                End If
                            End If
                        End If

                        ' With addPrivateRecord False, cards whose Personal attribute converts to
                        ' True are skipped.
                        If Not addPrivateRecord Then
                            currentAttrb = CType(xmlNodes.Attributes.GetNamedItem("Personal"), XmlAttribute)
                            If currentAttrb IsNot Nothing Then
                                If CBool(currentAttrb.InnerText) Then
                                    Continue For
                                End If
                            End If
                        End If

                        ' A company node without an id attribute is never added to the table.
                        currentAttrb = CType(xmlNodes.Attributes.GetNamedItem("id"), XmlAttribute)

                        If currentAttrb IsNot Nothing Then
                            CompanyID = currentAttrb.InnerText

                            ' OrElse means CLng is evaluated only when an id filter exists.
                            If onlyThisRecord Is Nothing OrElse onlyThisRecord.Contains(CLng(CompanyID)) Then

                                SetTableFrom(CompaniesTable, addressesTable, phonesTable, customsTable, CompanyID, xmlNodes, upCaseCustom, CategoriesFound, CategoryList, False, formatedDate)

                                '   remove current id from search list
                                If onlyThisRecord IsNot Nothing Then
                                    If Not onlyThisRecord.Contains(CLng(CompanyID)) Then onlyThisRecord.Remove(CLng(CompanyID))
                                    If onlyThisRecord.Count <= 0 Then Exit For
                                End If
                            End If
                        End If

                    Next

                    ' The Companies counter is set to the number of child nodes, regardless of how
                    ' many rows passed the filters.
                    If theCounters IsNot Nothing Then theCounters(XmlCompanies) = AddressNodes.ChildNodes.Count

                End If

                If CompaniesTable.Rows.Count > 0 Then
                    Return True
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- setting Company tables operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Fills DisplayTableProcess with the other overload, leaving display progress on and dates
        ''' raw in the compact view, since those arguments are not passed on.
        ''' </summary>
        Public Function GetTable(Optional ByVal upCaseCustom As Boolean = True, Optional ByVal addCaptionColumn As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing, Optional ByVal addPrivateRecord As Boolean = True, Optional ByVal buildSmallTable As Boolean = False, Optional onlyThisRecord As SortedSet(Of Long) = Nothing) As Boolean
            GetTable = False

            Try

                If DisplayTableProcess Is Nothing Then DisplayTableProcess = New DataSet
                If DisplayTableProcess Is Nothing Then
                    AddError(MyBase.InfoLabel & "- unable to allocate object Company table.", False, False, True, True, TypeOfLog.ERROR)
                    Exit Function
                End If

                GetTable = GetTable(DisplayTableProcess, upCaseCustom, addCaptionColumn, CategoryList, addPrivateRecord, buildSmallTable, onlyThisRecord)

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to set object Company tables." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Refreshes the row of one company in DisplayTableProcess from its XML node, or builds the
        ''' whole set when none exists yet. The tables are looked up by name, so a set built as a
        ''' small table has no address or phone table to update.
        ''' </summary>
        Public Function UpdateTable(ByVal onlyThisRecord As String, Optional ByVal upCaseCustom As Boolean = False, Optional ByVal CategoryList As List(Of String) = Nothing) As Boolean
            UpdateTable = False

            Try

                If DisplayTableProcess Is Nothing Then
                    UpdateTable = GetTable()
                    Exit Function
                End If

                Dim companyNode As XmlNode = MyBase.FindElement(XmlCompanyPath, XmlCompany, "id", onlyThisRecord)
                If companyNode IsNot Nothing Then

                    Dim CategoriesFound As New ClassCategory(MyBase.logActivity, "Service")
                    If CategoriesFound IsNot Nothing Then
                        If Not CategoriesFound.SetFromXmlNode(Me, companyNode) Then logIt("Unable to collect company categories from Xml: " & onlyThisRecord, False, False, EventLogEntryType.Information)
                    End If

                    Dim CompaniesTable As DataTable = DisplayTableProcess.Tables(XmlCompanies)
                    Dim addressesTable As DataTable = DisplayTableProcess.Tables(XmlAddresses)
                    Dim phonesTable As DataTable = DisplayTableProcess.Tables("Phones")
                    Dim customsTable As DataTable = DisplayTableProcess.Tables("Customs")

                    ' updateRowFromId is True, so only an existing row is overwritten and a
                    ' company absent from the table returns False.
                    UpdateTable = SetTableFrom(CompaniesTable, addressesTable, phonesTable, customsTable, onlyThisRecord, companyNode, upCaseCustom, CategoriesFound, CategoryList, True)

                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- updating Company tables from object operation failed: " & onlyThisRecord & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ''' <summary>
        ''' Collects every company address into the caller's table, renamed Companies, for use as a
        ''' zip code source. Columns are added each call, so a table that already has them raises on
        ''' the duplicate name and the Catch returns False.
        ''' </summary>
        Public Function GetTableZipCod(ByRef theData As DataTable) As Boolean
            GetTableZipCod = False

            Try

                If theData Is Nothing Then Exit Function

                theData.TableName = XmlCompanies
                theData.Columns.Add("Zipcode", System.Type.GetType("System.String"))
                theData.Columns.Add("City", System.Type.GetType("System.String"))
                theData.Columns.Add("State", System.Type.GetType("System.String"))
                theData.Columns.Add("Country", System.Type.GetType("System.String"))
                theData.Columns.Add("Street", System.Type.GetType("System.String"))
                theData.Columns.Add("default", System.Type.GetType("System.String"))
                theData.Columns.Add("id", System.Type.GetType("System.String"))

                Dim CompanyNodes As XmlNode = MyBase.GetNode(XmlCompanyPath)
                If CompanyNodes IsNot Nothing Then

                    '   scan all
                    For Each CompanyNode As XmlNode In CompanyNodes.ChildNodes
                        ' No parent row is given, so the helper receives only the address table
                        ' and the company node.
                        SetTableAddresses(theData, CompanyNode, Nothing, False)
                    Next

                    Return True
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to get zip code table from the Company DB." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ' *********************************************************************
        '   Set Column default's settings
        ' *********************************************************************

        Public Function UpdateColumnsTable(ByRef theGrid As DataGridView) As Boolean
            UpdateColumnsTable = False

            Try

                If theGrid Is Nothing Then
                    Exit Function
                End If

                '   erase current values
                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()
                ' Both rows and columns are dropped before the stored column list is applied.
                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()

                '   get value list to display
                Dim theValueList As Dictionary(Of String, String) = GetXmlColumns()

                ' Each stored column name becomes the header of a grid column, in the stored
                ' order; when no list is stored the loop raises, and the Catch logs it.
                For Each itemKey As String In theValueList.Keys
                    AddColumn(theGrid, CStr(theValueList(itemKey)), Nothing, False, False, DataGridViewContentAlignment.MiddleLeft, False)
                Next

                If theGrid.ColumnCount > 0 Then UpdateColumnsTable = True

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to update columns grid view." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Same as the grid overload, but for a DataTable whose columns are named after the stored
        ''' values.
        ''' </summary>
        Public Function UpdateColumnsTable(ByRef theTable As DataTable) As Boolean
            UpdateColumnsTable = False

            Try

                If theTable Is Nothing Then
                    Exit Function
                End If

                '   erase current values
                If theTable.Rows.Count > 0 Then theTable.Rows.Clear()
                If theTable.Columns.Count > 0 Then theTable.Columns.Clear()

                For Each itemKey As String In GetXmlColumns().Values
                    theTable.Columns.Add(itemKey)
                Next

                If theTable.Columns.Count > 0 Then UpdateColumnsTable = True

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to update columns table." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ''' <summary>
        ''' Loads the card for the id into a new view object and returns its address collection;
        ''' Nothing when the id cannot be loaded.
        ''' </summary>
        Public Function GetAddressList(ByVal idCompany As Long) As Collection
            GetAddressList = Nothing

            Dim theCompany As ClassCompanyView = Nothing

            Try

                theCompany = New ClassCompanyView(MyBase.logActivity)
                If theCompany Is Nothing Then
                    MyBase.logIt("Unable to allocate new Company object to get it: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, theCompany.Id) Then
                    MyBase.logIt("Unable to access object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Return theCompany.GetAddressList()

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- getting Company address list operation failed: " & idCompany & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                theCompany = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Same loading path as GetAddressList, returning the default address text of the card.
        ''' </summary>
        Public Function GetDefaultAddress(ByVal idCompany As Long) As String
            GetDefaultAddress = Nothing

            Dim theCompany As ClassCompanyView = Nothing

            Try

                theCompany = New ClassCompanyView(MyBase.logActivity)
                If theCompany Is Nothing Then
                    MyBase.logIt("Unable to allocate new Company object to get it: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, theCompany.Id) Then
                    MyBase.logIt("Unable to access object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Return theCompany.GetDefaultAddress()

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- getting default Company address operation failed: " & idCompany & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                theCompany = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Reads the selected column names for the current language. With currentCountry "English"
        ''' the path is /Root/Preferences/Company/English/Columns; Nothing comes back when the
        ''' language manager is missing or the path test does not succeed.
        ''' </summary>
        Private Function GetXmlColumns(Optional ByVal branchPath As String = "Columns") As Dictionary(Of String, String)
            GetXmlColumns = Nothing

            Try

                If CurrentLanguage Is Nothing Then
                    MyBase.logIt("Unable to process columns getting, current language is null: " & branchPath, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Dim columnNodePath As String = XmlPrefsCompanyPath & "/" & CurrentLanguage.currentCountry & "/" & branchPath

                If MyBase.isPathExist(columnNodePath, True, Nothing, -1) >= 0 Then

                    GetXmlColumns = New Dictionary(Of String, String)
                    If Not MyBase.GetValueList(columnNodePath, GetXmlColumns, Nothing) Then
                        MyBase.logIt("Unable to get recorded Company columns from Xml: " & CurrentLanguage.currentCountry & "/" & branchPath, False, False, EventLogEntryType.Information)
                    End If
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to get columns list from data file: " & currentLanguage.currentCountry & "/" & branchPath & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Replaces the stored column list with the keys set to True, numbered Column1, Column2 and
        ''' so on in dictionary order.
        ''' </summary>
        Private Function SetXmlColumns(ByVal theColumns As Dictionary(Of String, Boolean), Optional ByVal branchPath As String = "Columns") As Boolean
            SetXmlColumns = False

            Try

                If CurrentLanguage Is Nothing Then
                    MyBase.logIt("Unable to process columns setting, current language is null: " & branchPath, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Dim index As Integer = 0
                Dim fullPath As String = XmlPrefsCompanyPath & "/" & CurrentLanguage.currentCountry & "/" & branchPath

                '   delete node content if it exists
                If MyBase.isPathExist(fullPath, False, Nothing, -1) > 0 Then
                    MyBase.DeleteElement(XmlPrefsCompanyPath & "/" & CurrentLanguage.currentCountry, branchPath)
                End If

                '   add nodes
                For Each theKey As String In theColumns.Keys
                    ' Unchecked keys are skipped without using a number, so numbering stays
                    ' contiguous: {Web: True, Notes: False, Email: True} gives Column1=Web and
                    ' Column2=Email.
                    If theColumns(theKey) Then
                        index += 1
                        MyBase.AddElement(fullPath, "Column" & index, theKey, True)
                    End If
                Next

                Return True
            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to get columns list from data file: " & currentLanguage.currentCountry & "/" & branchPath & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try
        End Function

        ''' <summary>
        ''' Checks the id against the list from GetXmlIds.
        ''' </summary>
        Public Function CheckUniqueId(ByVal theId As Long) As Boolean
            CheckUniqueId = False

            Try

                CheckUniqueId = CheckUniqueId(theId, GetXmlIds)

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- checking unique company ID operation failed: " & theId & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        Public Function CheckUniqueId(ByVal theId As Long, ByVal theIdList As Dictionary(Of String, String)) As Boolean
            CheckUniqueId = False

            Try

                ' True when the id text is found among the values, i.e. already in use;
                ' ImportXmlNodes and Display call GenerateId when this returns True.
                Return theIdList.ContainsValue(theId.ToString)

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- checking unique company ID from list operation failed: " & theId & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Starts from the dictionary of GetXmlColumns and lets GetAttributeList add the id
        ''' attribute of each company node to it.
        ''' </summary>
        Public Function GetXmlIds() As Dictionary(Of String, String)
            GetXmlIds = Nothing

            Try

                GetXmlIds = GetXmlColumns()

                If Not MyBase.GetAttributeList(XmlCompanyPath, GetXmlIds, "id") Then
                    MyBase.logIt("Unable to get recorded Company Id list from Xml database.", False, False, EventLogEntryType.Information)
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to get Id list from data file." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ''' <summary>
        ''' Returns a separate category object filled from the card's categories by CopyFrom, or
        ''' Nothing when the card or its category is missing.
        ''' </summary>
        Public Function GetCategroriesFromXml(ByVal idCompany As Long) As ClassCategory
            GetCategroriesFromXml = Nothing

            Dim theCompany As ClassCompanyView = Nothing

            Try

                theCompany = New ClassCompanyView(MyBase.logActivity)
                If theCompany Is Nothing Then
                    AddError(MyBase.InfoLabel & "- unable to allocate new Company object." & "|" & idCompany, False, False, True, True, TypeOfLog.ERROR)
                    Exit Function
                End If

                If Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, 0) Then
                    MyBase.logIt("Unable to access object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If theCompany.theCategory IsNot Nothing Then
                    GetCategroriesFromXml = New ClassCategory(MyBase.logActivity, "Service")
                    If GetCategroriesFromXml Is Nothing Then
                        logIt("Unable to allocate category object.", False, False, EventLogEntryType.Information)
                        Exit Function
                    End If

                    If Not GetCategroriesFromXml.CopyFrom(theCompany.theCategory, True, False) Then
                        logIt("Unable to copy category object content from Company: " & idCompany, False, False, EventLogEntryType.Information)
                    End If
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- getting company categories list operation failed: " & idCompany & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                theCompany = Nothing
            End Try

        End Function


        ' *********************************************************************
        '   Import / Export Data management
        ' *********************************************************************

        Public Function OpenXmlNodesFile(ByVal theFile As String, Optional ByVal askConfirmation As Boolean = False, Optional filePassword As String = Nothing) As XmlMgnt
            ' Opens another company file for import and returns its XML manager, or Nothing when
            ' the file is missing, the password is refused or creation fails.
            OpenXmlNodesFile = Nothing

            Try

                If Not File.Exists(theFile) Then Exit Function

                Dim usePassword As String = filePassword

                ' A file that does not start as plain XML is treated as encrypted; without a given
                ' password, one is asked for only when askConfirmation is set, otherwise the
                ' import stops.
                If Not IsXmlFile(theFile, "<?xml") And Len(usePassword) <= 0 Then
                    If askConfirmation Then

                        MyBase.logIt("Asking password to read the crypted company file...", False, False, EventLogEntryType.Information)
                        ' An empty answer in the password dialog cancels the opening.
                        usePassword = DialogText(GetMessage(73, Nothing), Application.ProductName, Nothing, True, Nothing, True, False, False)
                        If Len(usePassword) <= 0 Then
                            MyBase.logIt("Password is empty. Unable to open and import the company file: " & theFile, False, False, EventLogEntryType.Information)
                            Exit Function
                        End If

                        Busy(theFile, False, False)

                        MyBase.logIt("Openning the company file with a password: " & theFile, False, False, EventLogEntryType.Information)
                    Else
                        '   stop import
                        '   NOTE: do not erase first the current DB, at the end the XML DB is only updated
                        '   and empty itself. This is more secure.
                        AddError("Unable to open and import the company file without password." & "|" & theFile, False, False, True, True, TypeOfLog.ERROR)

                        Exit Function
                    End If

                End If

                ' The file is opened with the password obtained above, which stays Nothing for
                ' plain XML files.
                OpenXmlNodesFile = New XmlMgnt(theFile, False, Nothing, "Root", MyBase.logActivity, usePassword, False, Nothing, True)

                If OpenXmlNodesFile Is Nothing Then
                    AddError("Unable to allocate new Xml object to import company file content." & "|" & theFile, False, False, True, True, TypeOfLog.ERROR)
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- opening Xml company Nodes from file operation failed: " & ex.Message & "|" & theFile, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Copies every company node of another XML manager into this database, each through a
        ''' ClassCompanyView so that statistics are updated. Ids already present are replaced by
        ''' generated ones. Returns True only when at least one card was imported; Save is not
        ''' called here.
        ''' </summary>
        Public Function ImportXmlNodes(ByVal importNodes As XmlMgnt, Optional ByVal askConfirmation As Boolean = False) As Boolean
            ImportXmlNodes = False

            Try

                '   title
                If importNodes Is Nothing Then
                    MyBase.logIt("Unable to import Company content from null Xml object.", False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                '   root company
                Dim xmlNodeCompanyPath As String = XmlCompanyPath
                ' The source must have the same /Root/Companies layout as this database.
                If Not importNodes.isPathExist(xmlNodeCompanyPath) Then
                    MyBase.logIt("Unable to load from file without Xml Company path: " & xmlNodeCompanyPath, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Dim rootCompanyNodes As XmlNode = importNodes.GetNode(xmlNodeCompanyPath)
                If rootCompanyNodes Is Nothing Then
                    MyBase.logIt("Unable to open the Xml root company node from path: " & xmlNodeCompanyPath, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                '   ask confirmation
                If askConfirmation Then
                    ' The confirmation shows the number of company nodes to import; any answer
                    ' other than Yes cancels the whole import.
                    If DialogYesNo(GetClassLabel("AddressBook", 5, Nothing, False) & vbCrLf & vbCrLf & GetClassLabel("AddressBook", 6, Nothing, False) & rootCompanyNodes.ChildNodes.Count, Nothing, MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                        Exit Function
                    End If
                End If

                Dim imported As Integer = 0

                For Each nodeItem As XmlNode In rootCompanyNodes.ChildNodes

                    '   read node item content
                    Dim currentImport As New ClassCompanyView(MyBase.logActivity)
                    ' A node that cannot be read into a view is logged and skipped, and the loop
                    ' moves on.
                    If currentImport Is Nothing Then
                    ElseIf Not currentImport.SetFromXmlNode(importNodes, nodeItem) Then
                        MyBase.logIt("Unable to initialize Company View from XmlNode.", False, False, EventLogEntryType.Information)

                    Else

                        '   check if Id is unique: if not, create a new one
                        If CheckUniqueId(currentImport.Id) Then
                            ' The imported card gets a new id so an existing card with the same id
                            ' is not overwritten.
                            MyBase.logIt("Company Id is not unique: " & currentImport.Id, False, False, EventLogEntryType.Information)
                            currentImport.GenerateId()
                        End If

                        '   push into the current DB
                        If Import(currentImport) Then
                            ' Import pushes the card into the XML and adds its statistics.
                            imported += 1
                            MyBase.logIt("Successful of Company values setting from file: " & currentImport.Id, False, False, EventLogEntryType.Information)
                        End If
                    End If
                    currentImport = Nothing

                Next

                ' The summary message is shown only in interactive mode.
                If imported > 0 Then
                    If askConfirmation Then
                        DialogMessage(GetClassLabel("AddressBook", 3, Nothing, False) & imported, Nothing)
                    End If
                    Return True
                Else
                    MyBase.logIt("Ending of import Company process: #" & imported, False, False, EventLogEntryType.Information)
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- importing Xml Company Nodes operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Opens the file with OpenXmlNodesFile and hands it to the overload above; False when
        ''' opening fails.
        ''' </summary>
        Public Function ImportXmlNodes(ByVal theFile As String, Optional ByVal askConfirmation As Boolean = False, Optional filePassword As String = Nothing) As Boolean
            ImportXmlNodes = False

            Dim importNodes As XmlMgnt = Nothing

            Try

                importNodes = OpenXmlNodesFile(theFile, askConfirmation, filePassword)
                If importNodes Is Nothing Then
                    MyBase.logIt("Unable to open Xml file to import Company content: " & theFile, False, False, EventLogEntryType.Information)
                Else
                    Return ImportXmlNodes(importNodes, askConfirmation)
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- importing Xml Company Nodes from file operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                If importNodes IsNot Nothing Then importNodes = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Writes the company nodes for the listed ids into a new XML file with a /Root/Companies
        ''' branch. Ids that cannot be found are only logged, so True can be returned even when some
        ''' cards are missing.
        ''' </summary>
        Public Function SaveXmlNodes(ByVal idList As Collection, ByVal theFile As String) As Boolean
            SaveXmlNodes = False

            Dim exportNodes As XmlMgnt = Nothing

            Try

                ' Or evaluates both tests, so Len is applied even when the list is Nothing; either
                ' empty input ends the export.
                If idList Is Nothing Or Len(theFile) <= 0 Then Exit Function
                If idList.Count <= 0 Then Exit Function

                ' The export file gets its own manager with a new root titled with the product
                ' name and version.
                exportNodes = New XmlMgnt(theFile, False, Nothing, "Root", False, Nothing, False, Nothing, True)
                If exportNodes Is Nothing Then
                    AddError(MyBase.InfoLabel & "- allocating new Xml file destinatation operation failed." & "|" & theFile, False, False, True, True, TypeOfLog.ERROR)
                ElseIf exportNodes.CreateRoot("Xml Company Nodes - " & Application.ProductName & " " & Application.ProductVersion, Nothing, Nothing) Then

                    '   disable automatic save
                    Dim bufferAutoFileLoading As Boolean = exportNodes.AutoFileLoading
                    Dim bufferAutoFileSaving As Boolean = exportNodes.AutoFileSaving

                    ' Auto flags are off while nodes are copied and restored just before the
                    ' single explicit save.
                    exportNodes.AutoFileLoading = False
                    exportNodes.AutoFileSaving = False

                    '   add destination path
                    exportNodes.isPathExist(XmlCompanyPath, True, Nothing, idList.Count)

                    ' The Companies path is first ensured in the new document, then its node is
                    ' the target of every copy.
                    Dim destinationRootNode As XmlNode = exportNodes.GetNode(XmlCompanyPath)

                    '   add new child nodes
                    For Each nodeId As String In idList
                        ' Nodes are taken from this database by id and copied, leaving the source
                        ' untouched.
                        Dim exportNode As XmlNode = FindElement(XmlCompanyPath, XmlCompany, "id", nodeId)
                        If exportNode IsNot Nothing Then
                            If Not exportNodes.CopyNode(XmlCompanyPath, exportNode, destinationRootNode) Then
                                logIt("Unable to add found Node to new destination: " & nodeId, False, False, EventLogEntryType.Information)
                            End If
                        Else
                            logIt("Unable to find Node to push to the new destination: " & nodeId, False, False, EventLogEntryType.Information)
                        End If
                    Next

                    '   save
                    exportNodes.AutoFileLoading = bufferAutoFileLoading
                    exportNodes.AutoFileSaving = bufferAutoFileSaving

                    ' The export is written with no password argument.
                    exportNodes.SaveIt(True, Nothing, False, False, False, Nothing)
                    Return True
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- getting node list operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                If exportNodes IsNot Nothing Then exportNodes = Nothing
            End Try

        End Function


        ''' <summary>
        ''' Loads one card into a new view object; returns Nothing when it cannot be loaded, so
        ''' callers must check before use.
        ''' </summary>
        Public Function GetCompany(ByVal idCompany As Long) As ClassCompanyView
            GetCompany = Nothing

            Try

                GetCompany = New ClassCompanyView(MyBase.logActivity)
                If GetCompany Is Nothing Then
                    AddError(MyBase.InfoLabel & "- unable to allocate new Company object. Getting it cancelled: " & idCompany, False, False, True, True, TypeOfLog.ERROR)

                ElseIf Not GetCompany.SetFromXml(Me, idCompany, XmlCompanies, 0) Then
                    GetCompany = Nothing
                    MyBase.logIt("Getting cancelled. Unable to set object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- getting Company node operation failed: " & idCompany & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Removes one card, subtracts its statistics and saves, unless dontSaveDB is set so a
        ''' batch of deletions can share one later Save.
        ''' </summary>
        Public Function DeleteCompany(ByVal idCompany As Long, Optional ByVal dontSaveDB As Boolean = False) As Boolean
            DeleteCompany = False

            Try

                Dim theCompany As ClassCompanyView = New ClassCompanyView(MyBase.logActivity)
                If theCompany Is Nothing Then
                    AddError(MyBase.InfoLabel & "- unable to allocate new Company object. Deletion cancelled.", False, False, True, True, TypeOfLog.ERROR)
                    Exit Function
                End If

                If Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, 0) Then
                    MyBase.logIt("Deletion cancelled. Unable to set object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                ' Statistics are subtracted from the loaded values once the node is removed.
                If theCompany.DeleteXmlNode(Me, XmlCompanies, False, True) Then
                    SubstractStatistics(theCompany)
                    ' With dontSaveDB the removal stays in the document until the caller saves.
                    If dontSaveDB Then Return True
                    Return Save()
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- deleting Company operation failed: " & idCompany & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ''' <summary>
        ''' Writes one card to an XML file in theDir for display, and when a logo file name is given
        ''' also extracts the logo and post-processes notes, web, custom values and external links
        ''' in that file. The directory and file name are joined as they are, so theDir must end
        ''' with a path separator.
        ''' </summary>
        Public Function DisplayXml(ByVal idCompany As Long, ByVal theDir As String, Optional ByVal theXMLfile As String = "CompanyNode.xml", Optional theLogoFile As String = Nothing, Optional displayPrivate As Boolean = True) As Boolean
            DisplayXml = False

            Dim theCompany As ClassCompanyView = Nothing

            Try

                ' A non-positive id or an empty directory or file name ends the call with False.
                If idCompany <= 0 Then Exit Function
                If Len(theDir) <= 0 Then Exit Function
                If Len(theXMLfile) <= 0 Then Exit Function

                theCompany = New ClassCompanyView(MyBase.logActivity)
                If theCompany Is Nothing Then
                    AddError(MyBase.InfoLabel & "- unable to allocate new Company object to push it to Xml file." & "|" & theXMLfile, True, False, True, True, TypeOfLog.ERROR)
                ElseIf theCompany.XmlCompanyExists(Me, idCompany, XmlCompanies) Is Nothing Then
                    MyBase.logIt("Displaying Company values operation stopped. ID does not exist: " & idCompany, False, False, EventLogEntryType.Information)
                ElseIf Not theCompany.WriteXmlNodeToFile(Me, idCompany, theDir & theXMLfile, XmlCompanies, displayPrivate) Then
                    If displayPrivate Then AddError(MyBase.InfoLabel & "- unable to write object from Xml Company values with this Id." & "|" & idCompany, False, False, True, True, TypeOfLog.ERROR)
                Else

                    '   export logo
                    If Len(theLogoFile) > 0 Then
                        ' An older logo file of the same name is deleted first, so a card without
                        ' a logo leaves no stale image behind.
                        If File.Exists(theDir & theLogoFile) Then File.Delete(theDir & theLogoFile)

                        ' The file just written is reopened to run the post-processing steps on
                        ' the /Company/ node.
                        Dim writeXml As XmlMgnt = New XmlMgnt(theDir & theXMLfile, False, Nothing, "Root", False, Nothing, False, Nothing, True)
                        If writeXml Is Nothing Then
                            MyBase.logIt("Unable to create Xml Company file: " & theDir & theXMLfile, False, False, EventLogEntryType.Information)
                        Else

                            ' Paths below are relative to the Company root element of the written
                            ' file.
                            Dim DirNode As String = "/Company/"

                            '   change scanned file content
                            writeXml.ChangeNotes(DirNode)

                            '   logo image
                            If Not writeXml.SaveLogo(DirNode, theDir & theLogoFile) Then
                                MyBase.logIt("No Company logo in Xml data", False, False, EventLogEntryType.Information)
                            End If

                            writeXml.CheckWeb(DirNode)
                            writeXml.CheckCustom(DirNode, "Customs")

                            '   lvl 5 feature
                            If Not CheckXmlExternalLinks(writeXml, DirNode) Then
                                MyBase.logIt("No Company external links in Xml data: " & DirNode, False, False, EventLogEntryType.Information)
                            End If

                        End If

                    End If

                    ' Success counts once the card file is written; a missing logo or links are
                    ' only logged.
                    DisplayXml = True
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- writing Xml object operation failed: " & idCompany & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                theCompany = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Turns a list of matching nodes into a company DataSet with captions. Each hit is walked
        ''' up to its company element; a second hit in the same company raises on the unique id
        ''' inside SetTableFrom and is only logged there, so each company appears once.
        ''' </summary>
        Public Function FormatedSearch(ByVal searchResult As List(Of XmlNode)) As DataSet
            FormatedSearch = Nothing

            Try

                If searchResult Is Nothing Then
                    MyBase.logIt("No search result.", False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If searchResult.Count <= 0 Then
                    MyBase.logIt("Empty search result.", False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Dim CompaniesTable As DataTable = Nothing
                Dim addressesTable As DataTable = Nothing
                Dim phonesTable As DataTable = Nothing
                Dim customsTable As DataTable = Nothing

                Dim searchDataSet As New DataSet
                If searchDataSet Is Nothing Then
                    MyBase.logIt("Unable to allocate table to collect search result.", False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                ' No category object is passed to SetTableFrom here, so the Category columns stay
                ' empty in search results.
                If Not BuildTable(searchDataSet, CompaniesTable, addressesTable, phonesTable, customsTable, True) Then
                    MyBase.logIt("Unable to build table to store search result.", False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Dim companyID As XmlAttribute = Nothing
                Dim companyParent As XmlNode = Nothing

                For Each nodeResult As XmlNode In searchResult

                    If nodeResult IsNot Nothing Then

                        ' A hit can be any descendant of a company, e.g. a phone number or a
                        ' street, so the enclosing company element is looked up.
                        companyParent = GetParentNode(nodeResult, XmlCompany)
                        If companyParent IsNot Nothing Then

                            companyID = CType(companyParent.Attributes.GetNamedItem("id"), XmlAttribute)

                            If companyID IsNot Nothing Then
                                SetTableFrom(CompaniesTable, addressesTable, phonesTable, customsTable, companyID.InnerText, companyParent)
                            End If
                        End If
                    End If

                Next

                Return searchDataSet

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- formating found Company data operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        Public Function DisplaySearch(Optional ByVal addedLabel As String = Nothing) As DataSet
            DisplaySearch = Nothing

            Try

                ' The dialog searches the whole /Root/ branch; a cancelled or empty search leaves
                ' the result as Nothing.
                Return FormatedSearch(SearchDialog("/Root/", addedLabel))

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- searching Company data from Dialog operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        Public Function Search(ByVal theValue As String, Optional ByVal upperCase As Boolean = True, Optional ByVal wholeText As Boolean = False, Optional thePath As String = "/Root/", Optional stopOnFirst As Boolean = True) As DataSet
            Search = Nothing

            Try

                ' The value is trimmed, and upperCase is passed inverted to SearchInPath.
                Return FormatedSearch(SearchInPath(Trim(theValue), False, Not upperCase, wholeText, thePath, stopOnFirst))

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- searching Company data operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ' *********************************************************************
        '   Company informations dialog
        ' *********************************************************************

        Public Function DisplayEmailing(ByVal emailList As String, ByVal idList As SortedSet(Of Long), Optional theInfoLabel As String = XmlCompany, Optional theHelpUrl As String = Nothing) As Boolean
            DisplayEmailing = False

            Dim theEmailDialog As LibraryGlobal.DialogEmailing = Nothing
            Dim theCompany As ClassCompanyView = Nothing
            Dim theEmailGroupObject As ClassEmailMngt = Nothing

            Try

                ' Or evaluates both sides, so emailList is read even when the id list is missing;
                ' either empty input ends the call.
                If emailList.Length <= 0 Or idList Is Nothing Then
                    MyBase.logIt("Unable to build emailing with empty company list.", False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                theEmailDialog = New LibraryGlobal.DialogEmailing(MyBase.logActivity, False, theHelpUrl)
                If theEmailDialog IsNot Nothing Then

                    ' The last emailing settings stored under "_" plus the info label are loaded
                    ' into the dialog, and saved back under the same key after OK.
                    ReadEmailingConfiguration(theEmailDialog, emailList, "_" & theInfoLabel)

                    ' custom Tag list
                    For i As Integer = 23 To 25
                        ' Tags 23 to 25 of the address book and labels 1 to 5 of the company class
                        ' become the placeholders offered in the template.
                        theEmailDialog.EmailTagList.Items.Add(GetClassLabel("AddressBook", i, Nothing, False))
                    Next

                    If currentLanguage IsNot Nothing Then
                        For i As Integer = 1 To 5
                            theEmailDialog.EmailTagList.Items.Add(GetClassLabel(theInfoLabel, i, Nothing, False))
                        Next

                    Else
                        AddError(MyBase.InfoLabel & "- unable to access language database." & "|" & "Compnay Emailing will not work correctly.", False, False, True, True, TypeOfLog.ERROR)

                    End If

                    ' Cancelling the dialog sends nothing and returns False.
                    If theEmailDialog.ShowDialog = DialogResult.OK Then
                        Busy(Nothing, False, False)

                        SaveEmailingConfiguration(theEmailDialog, "_" & theInfoLabel)

                        ' One mail group collects every message before a single send at the end.
                        theEmailGroupObject = New ClassEmailMngt(False, False)
                        If theEmailGroupObject Is Nothing Then
                            AddError(MyBase.InfoLabel & "- unable to allocate new emails list object.", False, False, True, True, TypeOfLog.ERROR)
                            Exit Function

                        ElseIf theEmailGroupObject.theSmtpAccess Is Nothing Or theEmailGroupObject.theMessageList Is Nothing Then
                            AddError(MyBase.InfoLabel & "- unable to allocate new smtp access object.", False, False, True, True, TypeOfLog.ERROR)
                            Exit Function

                        Else
                            ' The SMTP settings come from the dialog fields.
                            theEmailGroupObject.theSmtpAccess.SetValueFrom(theEmailDialog)

                            ' A fresh company object is loaded by SetFromXml for each id, so no
                            ' value of the previous company is kept.
                            theCompany = New ClassCompanyView(MyBase.logActivity)
                            If theCompany Is Nothing Then

                                AddError(MyBase.InfoLabel & "- unable to allocate new Company object to email it.", True, False, True, True, TypeOfLog.ERROR)
                                Exit Function
                            Else

                                Dim aPatternValue As String = Nothing
                                For Each currentID As Long In idList
                                    ' Ids of 0 or below are skipped, and ids that cannot be loaded
                                    ' are only logged.
                                    If currentID > 0 Then
                                        theCompany = New ClassCompanyView(MyBase.logActivity)
                                        If Not theCompany.SetFromXml(Me, currentID, XmlCompanies, 0) Then
                                            MyBase.logIt("Unable to access object from Xml Company values with this Id: " & currentID, False, False, EventLogEntryType.Information)
                                        Else

                                            Busy("Emailing: " & theCompany.Email, False, False)

                                            Dim CurrentMail As ClassEmailMessage = New ClassEmailMessage()
                                            If CurrentMail Is Nothing Then
                                                AddError(MyBase.InfoLabel & "- unable to allocate new email content object on: " & theCompany.Email, False, False, True, True, TypeOfLog.ERROR)

                                            Else
                                                ' Each message starts from the dialog's template, so
                                                ' placeholders are replaced in a fresh copy per
                                                ' company.
                                                CurrentMail.SetValueFrom(theEmailDialog)
                                                CurrentMail.theReceiver = theCompany.Email

                                                ' Every "<tag>" in the message is replaced by the
                                                ' company's value for that label; with English
                                                ' labels, "Dear <Company name>" becomes "Dear Acme"
                                                ' for a company named Acme.
                                                For Each itemtag As String In theEmailDialog.EmailTagList.Items
                                                    aPatternValue = Nothing

                                                    Select Case itemtag
                                                        Case GetClassLabel("AddressBook", 25, Nothing, False) ' "Ville"
                                                            aPatternValue = theCompany.GetDefaultCity()

                                                        Case GetFormMessage("AddressBook", 24, Nothing, False)
                                                            aPatternValue = theCompany.GetDefaultPhone(Nothing)

                                                        Case GetFormMessage("AddressBook", 23, Nothing, False)
                                                            aPatternValue = theCompany.Email

                                                        Case GetClassLabel(theInfoLabel, 1, Nothing, False)
                                                            aPatternValue = theCompany.groupName

                                                        Case GetClassLabel(theInfoLabel, 2, Nothing, False)
                                                            aPatternValue = theCompany.companyName

                                                        Case GetClassLabel(theInfoLabel, 3, Nothing, False)
                                                            aPatternValue = theCompany.Web

                                                        Case GetClassLabel(theInfoLabel, 4, Nothing, False)
                                                            aPatternValue = theCompany.Notes

                                                        Case GetClassLabel(theInfoLabel, 5, Nothing, False)
                                                            aPatternValue = theCompany.Rank.ToString

                                                    End Select

                                                    CurrentMail.theMessage = Replace(CurrentMail.theMessage, "<" & itemtag & ">", aPatternValue)

                                                Next

                                                '   Add signature
                                                If Len(theEmailDialog.TextSignature.Text) > 0 Then CurrentMail.theMessage &= vbCrLf & vbCrLf & theEmailDialog.TextSignature.Text

                                                '   Add report info
                                                If LibraryGlobal.LicenceKeyManagement.currentLicence.IsNone Then
                                                    CurrentMail.theMessage &= vbCrLf & "send with " & Application.ProductName
                                                End If

                                                ' Messages are queued only; nothing leaves before
                                                ' SendMailling below.
                                                theEmailGroupObject.theMessageList.Add(CurrentMail)

                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        ' The group is sent once after all companies were merged.
                        DisplayEmailing = SendMailling(theEmailGroupObject, MyBase.logActivity)
                        If Not DisplayEmailing Then
                            AddError(MyBase.InfoLabel & "- send Company messages list operation list.", False, False, True, True, TypeOfLog.ERROR)
                        End If
                    End If

                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- displaying emailing dialog operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                If theEmailDialog IsNot Nothing Then theEmailDialog.Dispose()
                theEmailDialog = Nothing
                theCompany = Nothing
                ' The busy state is cleared in Finally, whatever the outcome.
                NotBusy(False, False)
            End Try

        End Function

        ''' <summary>
        ''' Reads the emailing consent of one card; False when it cannot be loaded.
        ''' </summary>
        Public Function isAcceptEmailing(ByVal idContact As Long) As Boolean
            isAcceptEmailing = False

            Dim theCompany As ClassCompanyView = Nothing

            Try

                theCompany = New ClassCompanyView(MyBase.logActivity)
                If theCompany Is Nothing Then
                    MyBase.logIt("Unable to allocate new Company object to get it: " & idContact, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If Not theCompany.SetFromXml(Me, idContact, XmlCompanies, theCompany.Id) Then
                    MyBase.logIt("Unable to access object from Xml Company values with this Id: " & idContact, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Return theCompany.acceptEmailing

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- checking emailing operation failed: " & idContact & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                theCompany = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Loads one card and shows its photo bytes in the picture box through SetImageFromByte.
        ''' </summary>
        Public Function PushToPictureBox(ByRef thePicture As PictureBox, ByVal idCompany As Long, Optional ByVal initItBefore As Boolean = True) As Boolean
            PushToPictureBox = False

            Dim theCompany As ClassCompanyView = Nothing

            Try

                If thePicture Is Nothing Then Exit Function

                theCompany = New ClassCompanyView(MyBase.logActivity)
                If theCompany Is Nothing Then
                    MyBase.logIt("Unable to allocate new Company object to get it: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, theCompany.Id) Then
                    MyBase.logIt("Unable to access object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                ' With initItBefore the box is emptied first, so a card without a logo does not
                ' keep the previous image.
                If initItBefore Then
                    thePicture.Image = Nothing
                    thePicture.Tag = Nothing
                End If

                Return SetImageFromByte(thePicture, theCompany.Photo)

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- pushing Company Logo to Picture Box operation failed: " & idCompany & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                theCompany = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Loads one card and delegates the listing of its values for the given address key to the
        ''' card's own PushToListView.
        ''' </summary>
        Public Function PushToListView(ByRef theList As ListView, ByVal idCompany As Long, ByVal theAddressKey As String, Optional ByVal concatenateValues As Boolean = False, Optional ByVal addCustomValues As Boolean = True) As Boolean
            PushToListView = False

            Dim theCompany As ClassCompanyView = Nothing

            Try

                If theList Is Nothing Then Exit Function

                theCompany = New ClassCompanyView(MyBase.logActivity)
                If theCompany Is Nothing Then
                    MyBase.logIt("Unable to allocate new Company object to get it: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, theCompany.Id) Then

                    MyBase.logIt("Unable to access object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                Return theCompany.PushToListView(theList, theAddressKey, concatenateValues, addCustomValues)

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- pushing Company Xml object to ListView operation failed: " & idCompany & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                theCompany = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Shows a check list of columns, built from the given defaults plus the stored columns
        ''' marked as checked, and stores the user's choice with SetXmlColumns.
        ''' </summary>
        Public Function DisplayColumns(Optional ByVal theDefaultCol As Dictionary(Of String, Boolean) = Nothing, Optional branchPath As String = "Columns", Optional ByVal theTitleInfo As String = Nothing) As Boolean
            DisplayColumns = False

            Try

                Dim theValueList As New Dictionary(Of String, Boolean)
                If theValueList Is Nothing Then
                    MyBase.logIt("Unable to allocate memory to display Company columns selection: " & branchPath, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                ' Defaults are copied so the caller's dictionary is not changed by the dialog.
                If theDefaultCol IsNot Nothing Then

                    For Each theKey As String In theDefaultCol.Keys
                        theValueList.Add(theKey, theDefaultCol(theKey))
                    Next

                End If

                Dim theValues As Dictionary(Of String, String) = GetXmlColumns(branchPath)
                If theValues IsNot Nothing Then

                    ' Stored columns are forced to checked, adding them when absent from the
                    ' defaults.
                    For Each itemKey As String In theValues.Keys
                        If Not theValueList.ContainsKey(CStr(theValues(itemKey))) Then
                            theValueList.Add(CStr(theValues(itemKey)), True)
                        Else
                            theValueList(CStr(theValues(itemKey))) = True
                        End If
                    Next

                End If

                ' A negative result from the dialog means nothing is stored.
                If DialogCheckList(theValueList, theTitleInfo, Nothing, False, True, False, Nothing, Nothing) >= 0 Then
                    Busy(Nothing, False, False)

                    Return SetXmlColumns(theValueList, branchPath)
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- unable to display Company columns list: " & branchPath & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Opens the company editor in one of five modes and applies the result. DUPLICATE,
        ''' DISPLAY, DELETE and CHANGE first load the card by id; NEW starts empty with the stored
        ''' columns preselected. With displayWindow False the action runs without showing the
        ''' dialog, as if OK was pressed. Returns the card id as text after a successful add or
        ''' change, otherwise Nothing.
        ''' </summary>
        Public Function Display(Optional ByVal idCompany As Long = 0, Optional ByVal displayType As displayDialogType = displayDialogType.NEW, Optional ByRef theMainDB As AddressBookManager = Nothing, Optional ByVal displayWindow As Boolean = True, Optional ByVal backgroundColor As String = Nothing, Optional acceptNewCategories As Boolean = True, Optional ByRef askBillExchange As String = Nothing) As String
            Display = Nothing

            Dim theCompany As ClassCompanyView = Nothing
            Dim companyDialog As CompanyDialog = Nothing

            Try

                MyBase.logIt("Displaying Company interface: " & displayType, False, False, EventLogEntryType.Information)

                companyDialog = New CompanyDialog(idCompany, theMainDB, MyBase.logActivity, False, backgroundColor)
                If companyDialog Is Nothing Then
                    AddError(MyBase.InfoLabel & "- unable to allocate new form to display Company Editor." & "|" & displayType.ToString, True, False, True, True, TypeOfLog.ERROR)
                    Exit Function
                End If

                companyDialog.acceptNewCategories = acceptNewCategories

                ' Countries from the zip data are offered in the country list, upper-cased and
                ' trimmed, each once.
                If (companyDialog.theZipData IsNot Nothing) AndAlso (companyDialog.theZipData.ZipList IsNot Nothing) Then

                    '   update zip code
                    MyBase.logIt("Updating zip code list from existing database: " & companyDialog.theZipData.ZipList.Count, False, False, EventLogEntryType.Information)

                    Dim currentZipCode As ClassZipCode = Nothing
                    For Each secteurName As String In companyDialog.theZipData.ZipList.Keys
                        currentZipCode = companyDialog.theZipData.ZipList(secteurName)
                        ' The upper-cased country is written back into the zip code entry itself,
                        ' not only into the list.
                        If Len(currentZipCode.aCountry) > 0 Then
                            currentZipCode.aCountry = currentZipCode.aCountry.ToUpper
                            If Not companyDialog.ComboCountry.Items.Contains(Trim(currentZipCode.aCountry)) Then companyDialog.ComboCountry.Items.Add(Trim(currentZipCode.aCountry))
                        End If
                    Next

                End If

                Select Case displayType

                    Case displayDialogType.DUPLICATE
                        MyBase.logIt("Duplicating company card.", False, False, EventLogEntryType.Information)

                        theCompany = New ClassCompanyView(MyBase.logActivity)
                        If theCompany Is Nothing Then
                            AddError(MyBase.InfoLabel & "- unable to allocate new Company object to duplicate it." & "|" & displayType.ToString, True, False, True, True, TypeOfLog.ERROR)
                            Exit Function

                        ElseIf Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, theCompany.Id) Then
                            MyBase.logIt("Unable to access object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                            Exit Function

                        End If

                        ' The copy is marked by a trailing asterisk on the group name and a new
                        ' creation date, so it can be told apart from the card it was copied from.
                        theCompany.groupName &= "*"
                        theCompany.Created = Now
                        companyDialog.OK_Button.Text = GetMessage(userMessageID.duplicatedButton, Nothing)

                    Case displayDialogType.DISPLAY
                        theCompany = New ClassCompanyView(MyBase.logActivity)
                        If theCompany Is Nothing Then
                            AddError(MyBase.InfoLabel & "- unable to allocate new Company object to view it." & "|" & displayType.ToString, True, False, True, True, TypeOfLog.ERROR)
                            Exit Function

                        ElseIf Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, 0) Then
                            MyBase.logIt("Unable to view object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                            Exit Function

                        End If

                        ' View mode keeps only the cancel button, renamed to OK, so the dialog
                        ' cannot return OK and nothing is saved.
                        companyDialog.OK_Button.Visible = False
                        companyDialog.Cancel_Button.Text = GetMessage(userMessageID.okButton, Nothing)

                    Case displayDialogType.DELETE
                        theCompany = New ClassCompanyView(MyBase.logActivity)
                        If theCompany Is Nothing Then
                            AddError(MyBase.InfoLabel & "- unable to allocate new Company object to delete it." & "|" & displayType.ToString, True, False, True, True, TypeOfLog.ERROR)
                            Exit Function

                        ElseIf Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, 0) Then
                            MyBase.logIt("Unable to set object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                            Exit Function

                        End If

                        companyDialog.OK_Button.Text = GetMessage(userMessageID.deleteButton, Nothing)

                    Case displayDialogType.CHANGE
                        theCompany = New ClassCompanyView(MyBase.logActivity)
                        If theCompany Is Nothing Then
                            AddError(MyBase.InfoLabel & "- unable to allocate new Company object to change it." & "|" & displayType.ToString, True, False, True, True, TypeOfLog.ERROR)
                            Exit Function

                        ElseIf Not theCompany.SetFromXml(Me, idCompany, XmlCompanies, 0) Then
                            MyBase.logIt("Unable to set object from Xml Company values with this Id: " & idCompany, False, False, EventLogEntryType.Information)
                            Exit Function

                        End If

                        companyDialog.OK_Button.Text = GetMessage(userMessageID.changeButton, Nothing)

                    Case displayDialogType.NEW
                        theCompany = New ClassCompanyView(MyBase.logActivity)
                        If theCompany Is Nothing Then
                            AddError(MyBase.InfoLabel & "- unable to allocate new Company object." & "|" & displayType.ToString, True, False, True, True, TypeOfLog.ERROR)
                            Exit Function
                        Else
                            ' A new card starts with every stored custom column preselected.
                            companyDialog.OK_Button.Text = GetMessage(userMessageID.newButton, Nothing)

                            ' columns custom values
                            companyDialog.customValueList = New Dictionary(Of String, Boolean)

                            ' column Title in XML file
                            Dim customCategory As Dictionary(Of String, String) = GetXmlColumns()

                            If customCategory IsNot Nothing AndAlso companyDialog.customValueList IsNot Nothing Then
                                MyBase.logIt("Updating columns selection list with custom values.", False, False, EventLogEntryType.Information)
                                ' add values in Table
                                For Each customItem As String In customCategory.Values
                                    ' check unique values
                                    If Not companyDialog.customValueList.ContainsKey(customItem) Then
                                        companyDialog.customValueList.Add(customItem, True)
                                    Else
                                        companyDialog.customValueList(customItem) = True
                                    End If
                                Next
                            End If

                        End If
                End Select

                ' The dialog fields are filled from the loaded or empty card before it is shown.
                If theCompany IsNot Nothing Then
                    If Not theCompany.PushToWindow(companyDialog, False) Then
                        AddError("Push To Window Dialog." & "|" & "Unable to update Window dialog from Company values.", True, False, True, True, TypeOfLog.ERROR)
                        Exit Function
                    End If
                End If

                If displayWindow Then
                    companyDialog.ShowDialog()
                End If

                ' askBillExchange is ByRef and receives the dialog's value for the caller; it is
                ' cleared when no window was shown.
                askBillExchange = companyDialog.askBillExchange

                If companyDialog.DialogResult = DialogResult.OK Or Not displayWindow Then
                    Busy(companyDialog.Text & ": " & companyDialog.OK_Button.Text & "...", False, False)

                    If Not displayWindow Then
                        askBillExchange = Nothing
                    End If


                    Select Case displayType

                        Case displayDialogType.CHANGE
                            If theCompany IsNot Nothing Then
                                MyBase.logIt("Changing company card.", False, False, EventLogEntryType.Information)
                                ' Statistics of the old values are removed first, because Import
                                ' adds them again for the changed card.
                                SubstractStatistics(theCompany)

                                If theCompany.SetFromWindow(companyDialog) Then

                                    If companyDialog.customValueList IsNot Nothing Then
                                        '   if exist custom values: use it to update columns view
                                        MyBase.logIt("Exist custom values: use it to update columns view.", False, False, EventLogEntryType.Information)

                                        ' The custom column choice of the dialog replaces the
                                        ' stored column list.
                                        SetXmlColumns(companyDialog.customValueList)
                                    End If

                                    ' Import overwrites the card, then the database is saved and
                                    ' the id returned.
                                    If Import(theCompany) Then
                                        MyBase.logIt("Successful of Company card setting from Winow interface.", False, False, EventLogEntryType.Information)
                                        Save()
                                        Display = theCompany.Id.ToString
                                    Else
                                        ' When the push fails, the statistics of the card still
                                        ' stored are added back by reloading it by id.
                                        AddStatistics(GetCompany(idCompany))
                                    End If
                                Else
                                    AddError("Set From Window Dialog." & "|" & "Unable to update Company values from Window dialog", True, False, True, True, TypeOfLog.ERROR)
                                    AddStatistics(GetCompany(idCompany))
                                    Exit Function
                                End If
                            End If

                        Case displayDialogType.DELETE
                            If theCompany IsNot Nothing Then
                                MyBase.logIt("Deleting company card.", False, False, EventLogEntryType.Information)

                                ' Statistics are taken from the loaded card once its node is
                                ' removed.
                                If Not theCompany.DeleteXmlNode(Me, XmlCompanies, False, True) Then
                                    Exit Function
                                End If
                                SubstractStatistics(theCompany)

                                Save()
                            End If

                        Case displayDialogType.DUPLICATE, displayDialogType.NEW

                            If theCompany IsNot Nothing Then
                                MyBase.logIt("Adding company card.", False, False, EventLogEntryType.Information)

                                If theCompany.SetFromWindow(companyDialog) Then

                                    '   if exist custom values: use it to update columns view
                                    If companyDialog.customValueList IsNot Nothing Then
                                        MyBase.logIt("Exist custom values: use it to update columns view.", False, False, EventLogEntryType.Information)
                                        SetXmlColumns(companyDialog.customValueList)
                                    End If

                                    ' True means the id is already taken, so the new or duplicated
                                    ' card gets a fresh one before it is pushed.
                                    If CheckUniqueId(theCompany.Id) Then
                                        MyBase.logIt("Company Id is not unique: " & theCompany.Id, False, False, EventLogEntryType.Information)
                                        'NOTE: generate an new unique ID is done in the new company windows
                                        theCompany.GenerateId()
                                    End If

                                    If Import(theCompany) Then
                                        MyBase.logIt("Successful of Company card setting from Winow interface.", False, False, EventLogEntryType.Information)
                                        Save()
                                        Display = theCompany.Id.ToString
                                    End If
                                End If
                            End If

                    End Select

                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- displaying company window operation failed: " & displayType.ToString & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                If companyDialog IsNot Nothing Then companyDialog.Dispose()
                companyDialog = Nothing
                theCompany = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Imports every row of a grid as a new card, showing progress, then saves once at the end.
        ''' Rows that fail are logged and skipped, and True is returned whenever the loop completes.
        ''' </summary>
        Public Function Import(ByVal theTable As DataGridView) As Boolean
            Import = False

            Dim theCompany As ClassCompanyView = Nothing

            Try

                If theTable Is Nothing Then Exit Function

                Dim progressCounter As Integer = 0
                Dim progressValue As Double = 0

                Dim AddressCounter As Integer = theTable.Rows.Count

                '   import data
                For Each theRow As DataGridViewRow In theTable.Rows
                    ' Progress per row follows the same rounding as in GetTable: row 1 of 8 shows
                    ' 12%.
                    If AddressCounter > 0 Then
                        progressCounter += 1
                        progressValue = Math.Round((progressCounter / AddressCounter * 100), 0)
                        Busy(progressValue & "% import...", False, False)
                    End If

                    theCompany = New ClassCompanyView(MyBase.logActivity)
                    If theCompany Is Nothing Then
                        AddError(MyBase.InfoLabel & "- importing data operation failed. Unable to allocate new Company object: " & theRow.Index, True, False, True, True, TypeOfLog.ERROR)
                    Else

                        ' The row is first mapped into a view object; only rows it accepts are
                        ' pushed into the XML.
                        If theCompany.Import(theRow) Then

                            If Not Import(theCompany) Then
                                MyBase.logIt("Unsuccessful of imported Company data to XML file: " & theRow.Index, False, False, EventLogEntryType.Information)
                            End If
                        End If
                    End If
                    theCompany = Nothing

                Next

                ' A single save follows the whole loop rather than one per row.
                Busy(GetMessage(58, Nothing), False, False)
                Save()
                Return True

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- importing company data from Grid operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                theCompany = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Pushes one card into the XML (replacing an existing node of the same id unless
        ''' dontDeletePrevious is set) and adds its statistics on success. Callers replacing a card
        ''' must subtract its old statistics first, as Display does for CHANGE.
        ''' </summary>
        Public Function Import(ByVal theCompany As ClassCompanyView, Optional ByVal dontDeletePrevious As Boolean = False) As Boolean
            Import = False

            Try

                If theCompany Is Nothing Then Exit Function

                Import = theCompany.PushToXml(Me, dontDeletePrevious, XmlCompanies)

                If Import Then
                    ' A statistics failure is only logged; the card stays imported.
                    If Not AddStatistics(theCompany) Then
                        MyBase.logIt("Error on updating Company statistic of imported data.", False, False, EventLogEntryType.Information)
                    End If
                End If


            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- importing values from Company object operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function


        ' *********************************************************************
        '   Export into other format
        ' *********************************************************************

        Public Function ExportSQLite(ByVal theDBfile As String, Optional ByVal theCategories As List(Of String) = Nothing, Optional ByVal displayProgress As Boolean = True) As Integer
            ' Rewrites a SQLite file from the XML. The schema comes from a resource script, then
            ' each company that passes the category filter becomes a common row, a company row,
            ' and rows for streets, phones, relations, custom values, links and history. Returns
            ' the number of companies fully started, also when an error stops the run.
            ExportSQLite = 0

            Dim theDbConnect As SQLiteConnection = Nothing
            Dim theCmd As SQLiteCommand = Nothing
            Dim theRow As Integer = 0

            Try

                If Len(theDBfile) <= 0 Then Exit Function

                ' Any existing file is deleted, so each export starts from an empty database.
                If File.Exists(theDBfile) Then
                    File.Delete(theDBfile)
                End If

                ' The connection string holds only the file path; opening it creates the new
                ' database file.
                theDbConnect = New SQLiteConnection("Data Source=" & theDBfile)

                If theDbConnect Is Nothing Then
                    AddError(MyBase.InfoLabel & "- allocating new SQLite access operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.ERROR)
                Else

                    theDbConnect.Open()
                    theCmd = New SQLiteCommand(theDbConnect)

                    If theCmd Is Nothing Then
                        AddError(MyBase.InfoLabel & "- creating new SQLite database operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.ERROR)

                    Else
                        '   create sqlite database
                        theCmd.CommandText = My.Resources.CompanySQLite.ToString

                        ' An empty schema script ends the export before any table exists; Finally
                        ' still closes the connection and returns 0.
                        If Len(theCmd.CommandText) <= 0 Then
                            AddError(MyBase.InfoLabel & "- building SQLite tables operation failed. DB scheme is empty!" & "|" & theDBfile, False, False, True, True, TypeOfLog.ERROR)
                            Exit Function
                        End If

                        ' The whole schema script runs as one command.
                        theCmd.ExecuteNonQuery()

                        Dim rootNodes As XmlNode = MyBase.GetNode(XmlCompanyPath)

                        If rootNodes Is Nothing Then
                            AddError(MyBase.InfoLabel & "- opening Xml root node operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.ERROR)
                        Else

                            Dim imageValue As String = Nothing

                            Dim CommonCount As Integer = 0
                            Dim relationCount As Integer = 0
                            Dim streetCount As Integer = 0
                            Dim phoneCount As Integer = 0
                            Dim customCount As Integer = 0
                            Dim linkCount As Integer = 0
                            Dim historyCount As Integer = 0

                            Dim indexID As String = Nothing
                            ' One category object is reloaded for each node by SetFromXmlNode, as
                            ' in GetTable.
                            Dim theCategory As New ClassCategory(MyBase.logActivity, "Service")

                            Dim theAttribute As XmlAttribute = Nothing

                            ' for each categorie record get content
                            Dim progressCounter As Integer = 0
                            Dim progressValue As Double = 0

                            Dim AddressCounter As Integer = rootNodes.ChildNodes.Count

                            '   progress bar: initialization
                            Dim AddressBusy As String = Nothing
                            If displayProgress Then
                                AddressBusy = GetClassTitle(XmlCompany, False) & " = #" & AddressCounter & ". " & GetClassLabel("AddressBook", 8, Nothing, False) & " "
                            End If

                            For Each theNode As XmlNode In rootNodes.ChildNodes

                                If displayProgress Then
                                    If AddressCounter > 0 Then
                                        progressCounter += 1
                                        progressValue = Math.Round(CDbl(progressCounter / AddressCounter * 100), 0)
                                        Busy(AddressBusy & progressValue & "%", True, False)
                                    End If
                                End If

                                '   get object categories list
                                If theCategory IsNot Nothing Then
                                    If Not theCategory.SetFromXmlNode(Me, theNode) Then logIt("Unable to get contact categories list from Xml.", False, False, EventLogEntryType.Information)
                                End If

                                '   suppose categories are selected
                                If theCategories IsNot Nothing AndAlso theCategories.Count > 0 Then
                                    ' With a filter list, a record whose categories are not
                                    ' accepted by ListContainsList is skipped.
                                    If theCategory Is Nothing Then
                                        logIt("Unable to compare record categories on empty content: " & theNode.InnerText, False, False, EventLogEntryType.Information)
                                        Continue For

                                    ElseIf Not ListContainsList(theCategories, theCategory.CategorySelected) Then
                                        logIt("SQLite export of the record is stopped. Categories are not authorized: " & ListToString(theCategories, " "), False, False, EventLogEntryType.Information)
                                        Continue For
                                    End If
                                End If

                                ' Records without an id are reported and skipped.
                                theAttribute = CType(theNode.Attributes.GetNamedItem("id"), XmlAttribute)

                                If theAttribute Is Nothing Then
                                    AddError(MyBase.InfoLabel & "- current Company record has an empty id!" & "|" & "Unable to export it to SQLite DB.", False, False, True, True, TypeOfLog.ERROR)
                                    Continue For
                                End If

                                indexID = theAttribute.InnerText

                                ' The full card is loaded by id so every sub-list is available for
                                ' the inserts below.
                                Dim theCompany As ClassCompanyView = GetCompany(CLng(indexID))
                                If theCompany Is Nothing Then
                                    AddError(MyBase.InfoLabel & "- Unable to get Company content from Xml database." & "|" & indexID, False, False, True, True, TypeOfLog.ERROR)
                                Else

                                    Dim savedComNr As Integer = 0

                                    Try
                                        ' Common rows are numbered by this running counter across
                                        ' the whole export, and the company row refers to it; the
                                        ' first company gets common id 1, the second 2.
                                        CommonCount += 1
                                        ' The first two inserts run inside explicit transactions;
                                        ' on failure the catch calls RollbackOpenTransaction so an
                                        ' open transaction does not stay on the connection.
                                        theCmd.CommandText = "BEGIN TRANSACTION;INSERT INTO VueCommon VALUES (@commonid,@personal,@reminder,@rank,@tags,@photo,@notes,@hash,@created,@changed,@website,@emailing,@emaildefault,@phonedefault,@categories,@outlookentry,@outlookstore,@outlooksync);COMMIT;"
                                        theCmd.Parameters.Clear()
                                        theCmd.Parameters.AddWithValue("@commonid", CommonCount)

                                        '   comon personal fields
                                        theCmd.Parameters.AddWithValue("@personal", If(theCompany.Personal, 1, 0))
                                        theCmd.Parameters.AddWithValue("@reminder", If(theCompany.Reminder, 1, 0))
                                        theCmd.Parameters.AddWithValue("@rank", theCompany.Rank)
                                        theCmd.Parameters.AddWithValue("@tags", theCompany.Tags)
                                        imageValue = Nothing
                                        If theCompany.Photo IsNot Nothing Then
                                            ' The photo bytes are stored as Base64 text; a card
                                            ' without a photo stores a null value.
                                            imageValue = Convert.ToBase64String(theCompany.Photo, 0, theCompany.Photo.Length)
                                        End If
                                        theCmd.Parameters.AddWithValue("@photo", imageValue)
                                        theCmd.Parameters.AddWithValue("@notes", theCompany.Notes)
                                        theCmd.Parameters.AddWithValue("@hash", theCompany.HashValue)
                                        ' Dates are written as short date strings in the current
                                        ' culture format.
                                        theCmd.Parameters.AddWithValue("@created", theCompany.Created.ToShortDateString)
                                        theCmd.Parameters.AddWithValue("@changed", theCompany.Changed.ToShortDateString)

                                        '   web
                                        theCmd.Parameters.AddWithValue("@website", theCompany.Web)
                                        theCmd.Parameters.AddWithValue("@emailing", If(theCompany.acceptEmailing, 1, 0))
                                        theCmd.Parameters.AddWithValue("@emaildefault", theCompany.Email)
                                        theCmd.Parameters.AddWithValue("@phonedefault", theCompany.GetDefaultPhone(Nothing))

                                        '   categories
                                        theCmd.Parameters.AddWithValue("@categories", ListToString(theCompany.theCategory.CategorySelected, ";"))

                                        '   for synchro
                                        theCmd.Parameters.AddWithValue("@outlookentry", theCompany.OutlookEntryID)
                                        theCmd.Parameters.AddWithValue("@outlookstore", theCompany.OutlookStoreID)
                                        theCmd.Parameters.AddWithValue("@outlooksync", theCompany.OutlookDateSync)

                                        theCmd.ExecuteNonQuery()

                                        ' savedComNr takes the common id only after a successful
                                        ' insert.
                                        savedComNr = CommonCount
                                    Catch ex As Exception
                                        AddError(MyBase.InfoLabel & "- inserting Common data to SQLite operation failed: " & CommonCount & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
                                        ClassContactDB.RollbackOpenTransaction(theCmd.Connection)
                                    End Try

                                    Try
                                        theCmd.CommandText = "BEGIN TRANSACTION;INSERT INTO TableCompany VALUES (@companyid,@groupid,@groupname,@companyname,@commonid);COMMIT;"
                                        theCmd.Parameters.Clear()

                                        theCmd.Parameters.AddWithValue("@companyid", theCompany.Id)
                                        theCmd.Parameters.AddWithValue("@groupid", theCompany.groupId)
                                        theCmd.Parameters.AddWithValue("@groupname", theCompany.groupName)
                                        theCmd.Parameters.AddWithValue("@companyname", theCompany.companyName)
                                        theCmd.Parameters.AddWithValue("@commonid", savedComNr)
                                        theCmd.ExecuteNonQuery()
                                    Catch ex As Exception
                                        AddError(MyBase.InfoLabel & "- inserting Company data to SQLite operation failed: " & theCompany.Id & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
                                        ClassContactDB.RollbackOpenTransaction(theCmd.Connection)
                                        ' When the company row fails, the child rows of that
                                        ' company are skipped and it is not counted.
                                        Continue For
                                    End Try

                                    '   std: street, address fields
                                    If theCompany.Streets IsNot Nothing AndAlso theCompany.Streets.Count > 0 Then
                                        ' Each child table numbers its rows with its own running
                                        ' counter over the whole export, so a first company with
                                        ' two streets uses street ids 1 and 2 and the next company
                                        ' starts at 3.
                                        Try
                                            theCmd.CommandText = "INSERT INTO VueStreet VALUES (@id,@companyid,@title,@isdefault,@street,@zip,@city,@stateregion,@country,@other)"
                                            ' One row per street key, the key becoming the title
                                            ' and the default flag becoming 1 or 0.
                                            For Each streetName As String In theCompany.Streets.Keys
                                                streetCount += 1
                                                theCmd.Parameters.Clear()
                                                theCmd.Parameters.AddWithValue("@id", streetCount)
                                                theCmd.Parameters.AddWithValue("@companyid", theCompany.Id)
                                                theCmd.Parameters.AddWithValue("@title", streetName)
                                                '   Importation des champs d' adresse
                                                theCmd.Parameters.AddWithValue("@isdefault", If(theCompany.Streets(streetName).defaultStreet, 1, 0))
                                                theCmd.Parameters.AddWithValue("@street", theCompany.Streets(streetName).Street)
                                                theCmd.Parameters.AddWithValue("@zip", theCompany.Streets(streetName).Zipcode)
                                                theCmd.Parameters.AddWithValue("@city", theCompany.Streets(streetName).City)
                                                theCmd.Parameters.AddWithValue("@stateregion", theCompany.Streets(streetName).State)
                                                theCmd.Parameters.AddWithValue("@country", theCompany.Streets(streetName).Country)
                                                theCmd.Parameters.AddWithValue("@other", theCompany.Streets(streetName).otherDetails)
                                                theCmd.ExecuteNonQuery()

                                            Next
                                        Catch ex As Exception
                                            AddError(MyBase.InfoLabel & "- inserting Street data to SQLite operation failed: " & streetCount & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
                                        End Try
                                    End If

                                    '   std: phone
                                    If theCompany.Phones IsNot Nothing AndAlso theCompany.Phones.Count > 0 Then
                                        Try
                                            theCmd.CommandText = "INSERT INTO VuePhone VALUES (@id,@companyid,@phone,@type)"
                                            For Each thePhone As ClassPhoneView In theCompany.Phones.Values
                                                ' Phone entries with an empty number are left out
                                                ' and do not take an id.
                                                If Len(thePhone.aPhone) > 0 Then
                                                    phoneCount += 1
                                                    theCmd.Parameters.Clear()
                                                    theCmd.Parameters.AddWithValue("@id", phoneCount)
                                                    theCmd.Parameters.AddWithValue("@companyid", theCompany.Id)
                                                    theCmd.Parameters.AddWithValue("@phone", thePhone.aPhone)
                                                    theCmd.Parameters.AddWithValue("@type", thePhone.aType)
                                                    theCmd.ExecuteNonQuery()
                                                End If

                                            Next
                                        Catch ex As Exception
                                            AddError(MyBase.InfoLabel & "- inserting Phone data to SQLite operation failed: " & phoneCount & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
                                        End Try
                                    End If

                                    '   std: relationship
                                    If theCompany.RelationShip IsNot Nothing AndAlso theCompany.RelationShip.Count > 0 Then
                                        Try
                                            theCmd.CommandText = "INSERT INTO VueRelationship VALUES (@id,@companyid,@company,@label)"
                                            ' The relation key (a related contact id) and its
                                            ' label form one row each.
                                            For Each contactID As Long In theCompany.RelationShip.Keys
                                                relationCount += 1
                                                theCmd.Parameters.Clear()
                                                theCmd.Parameters.AddWithValue("@id", relationCount)
                                                theCmd.Parameters.AddWithValue("@companyid", theCompany.Id)
                                                theCmd.Parameters.AddWithValue("@company", contactID)
                                                theCmd.Parameters.AddWithValue("@label", theCompany.RelationShip(contactID))
                                                theCmd.ExecuteNonQuery()
                                            Next
                                        Catch ex As Exception
                                            AddError(MyBase.InfoLabel & "- inserting Relationship data to SQLite operation failed: " & relationCount & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
                                        End Try
                                    End If

                                    '   custom fields
                                    If theCompany.customDetail IsNot Nothing AndAlso theCompany.customDetail.Count > 0 Then
                                        Try
                                            theCmd.CommandText = "INSERT INTO VueCustom VALUES (@id,@companyid,@title,@content)"
                                            ' Each custom label and its content become one row.
                                            For Each itemLabel As String In theCompany.customDetail.Keys
                                                'write the label
                                                customCount += 1
                                                theCmd.Parameters.Clear()
                                                theCmd.Parameters.AddWithValue("@id", customCount)
                                                theCmd.Parameters.AddWithValue("@companyid", theCompany.Id)
                                                theCmd.Parameters.AddWithValue("@title", itemLabel)
                                                theCmd.Parameters.AddWithValue("@content", theCompany.customDetail(itemLabel))
                                                theCmd.ExecuteNonQuery()

                                            Next
                                        Catch ex As Exception
                                            AddError(MyBase.InfoLabel & "- inserting Custom data to SQLite operation failed: " & customCount & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
                                        End Try
                                    End If

                                    '   integrate external links in common file
                                    If theCompany.externalLinks IsNot Nothing AndAlso theCompany.externalLinks.LinkList IsNot Nothing AndAlso theCompany.externalLinks.LinkList.Count > 0 Then
                                        Try
                                            theCmd.CommandText = "INSERT INTO VueLink VALUES (@id,@companyid,@created,@type,@category,@link,@parameterlink,@notes,@label)"
                                            For Each itemLinks As ClassExternalLink In theCompany.externalLinks.LinkList.Values
                                                linkCount += 1
                                                theCmd.Parameters.Clear()
                                                theCmd.Parameters.AddWithValue("@id", linkCount)
                                                theCmd.Parameters.AddWithValue("@companyid", theCompany.Id)
                                                theCmd.Parameters.AddWithValue("@created", itemLinks.aDate.ToShortDateString)
                                                theCmd.Parameters.AddWithValue("@type", itemLinks.Type)
                                                theCmd.Parameters.AddWithValue("@category", itemLinks.Category)
                                                theCmd.Parameters.AddWithValue("@link", itemLinks.Data)
                                                theCmd.Parameters.AddWithValue("@parameterlink", itemLinks.Parameters)
                                                theCmd.Parameters.AddWithValue("@notes", itemLinks.Notes)
                                                theCmd.Parameters.AddWithValue("@label", itemLinks.Label)
                                                theCmd.ExecuteNonQuery()
                                            Next
                                        Catch ex As Exception
                                            AddError(MyBase.InfoLabel & "- inserting Link data to SQLite operation failed: " & linkCount & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
                                        End Try
                                    End If

                                    '   integrate history in common file
                                    If theCompany.Histories IsNot Nothing AndAlso theCompany.Histories.HistoryList IsNot Nothing AndAlso theCompany.Histories.HistoryList.Count > 0 Then
                                        Try
                                            theCmd.CommandText = "INSERT INTO VueHistory VALUES (@id,@companyid,@eventdate,@info,@status,@statuslabel)"
                                            For Each itemHistory As ClassHistoryView In theCompany.Histories.HistoryList.Values
                                                historyCount += 1
                                                theCmd.Parameters.Clear()
                                                theCmd.Parameters.AddWithValue("@id", historyCount)
                                                theCmd.Parameters.AddWithValue("@companyid", theCompany.Id)
                                                theCmd.Parameters.AddWithValue("@eventdate", itemHistory.aDate.ToShortDateString)
                                                theCmd.Parameters.AddWithValue("@info", itemHistory.Information)
                                                theCmd.Parameters.AddWithValue("@status", itemHistory.Status)
                                                theCmd.Parameters.AddWithValue("@statuslabel", itemHistory.StatusLabel)
                                                theCmd.ExecuteNonQuery()
                                            Next
                                        Catch ex As Exception
                                            AddError(MyBase.InfoLabel & "- inserting History data to SQLite operation failed: " & historyCount & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
                                        End Try
                                    End If

                                    ' Counted only after the company row was inserted; failures in
                                    ' the child tables do not reduce this count.
                                    theRow += 1

                                End If

                            Next

                        End If

                    End If

                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- exporting data to SQLite operation failed: #" & theRow & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                ' Set in Finally so the count reached so far is returned even after an error.
                ExportSQLite = theRow

                ' The connection is closed and the command disposed in Finally on every path.
                If theDbConnect IsNot Nothing Then theDbConnect.Close()
                theDbConnect = Nothing

                If theCmd IsNot Nothing Then theCmd.Dispose()
                theCmd = Nothing

            End Try

        End Function

        ''' <summary>
        ''' Writes the companies to a CSV file with the given separator. The table comes from
        ''' GetTable with custom values kept as they are, captions only when a header is wanted, the
        ''' category filter applied, dates shortened and the full column set.
        ''' </summary>
        Public Function ExportCSV(ByVal theFile As String, ByVal theSeparator As String, Optional ByVal addHeader As Boolean = True, Optional ByVal addQuote As Boolean = False, Optional ByVal categoriesList As List(Of String) = Nothing) As Boolean
            ExportCSV = False

            Try

                Dim formatedDataSet As New DataSet
                If formatedDataSet Is Nothing Then Exit Function

                ' Skipped positional arguments keep their defaults: private records included, full
                ' tables, all ids and progress shown.
                If GetTable(formatedDataSet, False, addHeader, categoriesList, , , , , True, True) Then
                    ExportCSV = DataTableToCSV(theFile, formatedDataSet.Tables(XmlCompanies), addHeader, addQuote, theSeparator, {"id", "hash"})
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- exporting CSV operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            End Try

        End Function

        ''' <summary>
        ''' Writes one vCard per listed id into a single file, overwriting any existing file. Ids
        ''' that cannot be found are skipped silently, so True is returned once the file was
        ''' written.
        ''' </summary>
        Public Function SaveVCardNodes(ByVal idList As Collection, ByVal fileName As String, Optional includeImage As Boolean = False) As Boolean
            SaveVCardNodes = False

            Dim listWriter As StreamWriter = Nothing

            Try

                If idList Is Nothing Or Len(fileName) <= 0 Then Exit Function
                If idList.Count <= 0 Then Exit Function

                ' False as second argument means the file is overwritten rather than appended.
                listWriter = New StreamWriter(fileName, False)
                If listWriter Is Nothing Then
                    AddError(MyBase.InfoLabel & "- creating VCF file operation failed." & "|" & fileName, False, False, True, True, TypeOfLog.ERROR)
                Else
                    For Each nodeId As String In idList
                        ' Each card is built directly from its node and written with
                        ' GetBasicVCard, including the image only when includeImage is set.
                        Dim companyNode As XmlNode = FindElement(XmlCompanyPath, XmlCompany, "id", nodeId)
                        If companyNode IsNot Nothing Then
                            Dim company As ClassCompanyView = New ClassCompanyView(Me, companyNode, MyBase.logActivity)
                            If company IsNot Nothing Then
                                listWriter.WriteLine(company.GetBasicVCard(includeImage))
                            End If
                            company = Nothing
                            companyNode = Nothing
                        End If
                    Next
                    ' The writer is closed in Finally, which also flushes what was written before
                    ' any error.
                    SaveVCardNodes = True
                End If

            Catch ex As Exception
                AddError(MyBase.InfoLabel & "- exporting node list to VCF operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.ERROR)
            Finally
                If listWriter IsNot Nothing Then listWriter.Close()
                listWriter = Nothing
            End Try

        End Function

    End Class

End Module
