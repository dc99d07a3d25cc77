' Manages a contact database kept in an XML file, built on XmlMgnt. The constructor registers the
' default labels, picks the file path, creates a default root when the file is missing, loads the
' file with an optional password, runs the root ID and date checks (saving when either reports a
' change), and then builds the counters through UpdateStats. Save refreshes the count attribute on
' the contacts node and writes the file, unless the instance was opened read-only.
' SetDefaultLabels is a shared routine that fills the global language object with French and
' English titles and numbered field labels. isEmpty reads the counters and builds them on demand.
Imports System.IO
Imports System.Xml
Imports LibraryGlobal
Imports LibraryGlobal.XmlDataMgnt
Imports ZipCodeMgnt

Partial Public Module ClassContactMgnt

#Region "Declarations"
    ''' <summary>
    ''' Key under which UpdateStats stores the contact total in theCounters; isEmpty reads the
    ''' counter with this key.
    ''' </summary>
    Public Const XmlCustomers As String = "Contacts"
    ''' <summary>
    ''' Element name for one contact, also used as the default class label passed to
    ''' SetDefaultLabels and as the class title key in both cultures.
    ''' </summary>
    Public Const XmlCustomer As String = "Contact"
    ''' <summary>
    ''' XPath of the parent node whose child count Save writes into the "count" attribute before
    ''' each save.
    ''' </summary>
    Private Const XmlCustomerPath As String = "/Root/Contacts"
    Private Const XmlPrefsCustomerPath As String = "/Root/Preferences/Contact"

    ''' <summary>
    ''' Label assigned to InfoLabel, so every error and log line from this class starts with it.
    ''' </summary>
    Public Const XmlContactDB As String = "ContactDB"

    ''' <summary>
    ''' These group names are also used as message text in SetDefaultLabels: all four for messages
    ''' 16 to 19 in English, and the Communication and Information names for 17 and 19 in French.
    ''' </summary>
    Public Const lvGroupIdentity As String = "Identity"
    Public Const lvGroupCommunication As String = "Communication"
    Public Const lvGroupAddress As String = "Address"
    Public Const lvGroupInformation As String = "Information"
#End Region


#Region "Classes"

    Partial Public Class ClassContactDB
        Inherits XmlMgnt
        ''' <summary>
        ''' Zip code database handed in by the constructor and only stored there; it may stay
        ''' Nothing.
        ''' </summary>
        Private Property zipCodeData As ClassZipCodeDB = Nothing
        ''' <summary>
        ''' Counter table filled by UpdateStats; isEmpty builds it lazily when it is still Nothing.
        ''' </summary>
        Property theCounters As Dictionary(Of String, Integer) = Nothing
        Property theMetrics As DataSet = Nothing
        Property DisplayTableProcess As DataSet = Nothing
        Property isChanged As Boolean = False


#Region "Constructor & Destructor"

        ''' <summary>
        ''' Every argument is optional: an empty or missing theFile falls back to a Contact.xml
        ''' path, and uncryptValue serves both as the stored password and as the key for the first
        ''' load. Failures are caught and logged through AddError, never rethrown, so callers get a
        ''' constructed object even when loading failed.
        ''' </summary>
        Public Sub New(Optional theFile As String = Nothing, Optional theZipData As ClassZipCodeDB = Nothing, Optional theFolder As String = Nothing, Optional uncryptValue As String = Nothing, Optional traceActivity As Boolean = False, Optional updateMsg As Boolean = False, Optional readOnlyMode As Boolean = False)
            MyBase.New(False, False, Nothing)

            Try
                ' Loading is turned off in the base class because this constructor calls
                ' LoadTheFile itself, after the path and password are set.
                Me.AutoFileLoading = False
                Me.AutoFileSaving = True
                Me.logActivity = traceActivity
                Me.InfoLabel = XmlContactDB

                ' Read-only mode is kept here and checked by Save, which then skips writing.
                Me.isReadOnlyAccess = readOnlyMode

                Me.theXmlFile = theFile
                Me.zipCodeData = theZipData
                ' The password must be set before the load and any save below, because both rely
                ' on it.
                Me.SetPassword(uncryptValue)

                ' Runs before any file access, so the language labels exist even when loading
                ' later fails; the Boolean result is ignored.
                Me.SetDefaultLabels(XmlCustomer, updateMsg)

                ' Len returns 0 for Nothing as well as for an empty string, so both cases reach
                ' the default path.
                If Len(Me.theXmlFile) <= 0 Then
                    ' The folder, passed through CheckPath, is used when given, otherwise the
                    ' documents path; "Contact.xml" is appended directly. For example, with
                    ' theFile and theFolder both Nothing, the file becomes GetDocumentsPath &
                    ' "Contact.xml".
                    Me.theXmlFile = If(Len(theFolder) > 0, CheckPath(theFolder), GetDocumentsPath) & "Contact.xml"
                End If

                ' A missing file gets a default root built with this object's Id, so the load
                ' below has something to read.
                If Not File.Exists(Me.theXmlFile) Then Me.CreateDefaultRoot(Nothing, Me.Id.ToString)

                ' The logging and the attribute checks run only when the load succeeds;
                ' UpdateStats below runs either way.
                If Me.LoadTheFile(Me.theXmlFile, uncryptValue) Then
                    Me.logIt("Contact Database file: " & Me.theXmlFile, LogSeverity:=EventLogEntryType.Information)

                    ' VB's Or evaluates both operands, so the ID check and the date check both
                    ' always run. Replacing it with OrElse would skip the date check whenever the
                    ' ID check returns True. One save covers changes made by either check.
                    If (Me.CheckAttributeID("/Root/") Or Me.CheckAttributesDate("/Root/")) Then Me.SaveIt(True, uncryptValue)
                End If

                ' Builds theCounters and related statistics from whatever was loaded, which may be
                ' just the default root.
                Me.UpdateStats()
            Catch ex As Exception
                ' theFile is logged as passed in, so it is empty here when the default path was
                ' chosen.
                AddError(Me.InfoLabel & "- building Contact object manager operation failed: " & theFile & "|" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Returns True after a successful write, and also in read-only mode, where nothing is
        ''' written. It returns False when the write fails or an exception is caught.
        ''' </summary>
        Public Function Save(Optional uncryptValue As String = Nothing) As Boolean
            Save = False

            Try
                ' An empty argument keeps the current password, so a plain Save() reuses the one
                ' set by the constructor.
                If Len(uncryptValue) > 0 Then Me.SetPassword(uncryptValue)

                If Not Me.isReadOnlyAccess Then
                    ' When the contacts node is missing, the count attribute is not touched and
                    ' the save still goes ahead.
                    Dim theParent As XmlNode = Me.GetNode(XmlCustomerPath)
                    ' The count is the number of direct child nodes of the contacts node, so three
                    ' Contact elements give count="3". Any other child node kind would be counted
                    ' too.
                    If Not theParent Is Nothing Then Me.SetAttribute(CheckXmlPath(XmlCustomerPath), "count", theParent.ChildNodes.Count.ToString)

                    ' The password stored by SetPassword is used here rather than the argument,
                    ' and the prefix is built from this object's Id followed by an underscore.
                    If Not Me.SaveIt(True, Me.PasswordValue, prefix:=Me.Id.ToString & "_") Then
                        Me.logIt("Unable to save Contact database content to" & If(Len(Me.PasswordValue) > 0, " encrypted ", " ") & "file.", LogSeverity:=EventLogEntryType.Information)
                        ' Save was set to False at the start, so leaving here reports the failure.
                        Exit Function
                    End If
                End If

                Return True
            Catch ex As Exception
                ' A caught exception leaves the result False.
                AddError(Me.InfoLabel & "- saving Contact database operation failed." & String.Concat("|", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Shared, so it can be called without an instance. It returns True only when
        ''' currentLanguage exists and no exception occurs. A failed SetClassTitle is logged, but
        ''' the messages are still registered.
        ''' </summary>
        Friend Shared Function SetDefaultLabels(Optional theInfoLabel As String = XmlCustomer, Optional updateMsg As Boolean = False) As Boolean
            SetDefaultLabels = False

            Try
                If (currentLanguage IsNot Nothing) Then
                    ' The labels are first registered for the culture key "France", then for
                    ' "English", using the same numbers, so a label number means the same field in
                    ' both cultures.
                    Dim theCultureInfo As String = "France"

                    ' The title is keyed by theInfoLabel and uses XmlCustomer as its text.
                    If Not currentLanguage.SetClassTitle(theInfoLabel, XmlCustomer, theCultureInfo, True, updateMsg) Then
                        AddError(theInfoLabel & "- unable to set default class title: " & updateMsg & "|" & theCultureInfo)
                    End If

                    ' Message numbers are positional keys. When adding a label, use the same
                    ' number in the English block below, or the two cultures will disagree.
                    currentLanguage.SetClassMessage(theInfoLabel, 1, "Titre", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 2, "Prénom", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 3, "Second prénom", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 4, "Nom", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 5, "Surnom", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 6, "Suffixe", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 7, "Nationalité", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 8, "Anniversaire", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 9, "Mariage", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 10, "Décès", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 11, "Notes", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 12, "Site Web", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 13, "Classement", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 14, "Fonction", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 15, "Modifié", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 16, "Identité", theCultureInfo, True, updateMsg)
                    ' The Communication and Information group constants are used as the French
                    ' text for 17 and 19, while 16 and 18 get French words.
                    currentLanguage.SetClassMessage(theInfoLabel, 17, lvGroupCommunication, theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 18, "Adresse", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 19, lvGroupInformation, theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 20, "Montant", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 21, "Assistant(e)", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 22, "Image", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 23, "Son", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 24, "Vidéo", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 25, "Personalisé", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 26, "Lien Externe", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 27, "Créé le", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 28, "Privé", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 29, "Rappel", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 30, "Catégorie", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 31, "Ami", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 32, "Professionnel", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 33, "Client", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 34, "Prospect", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 35, "Relation", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 36, "Locataire", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 37, "Service", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 38, "Restaurant", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 39, "Famille", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 40, "Principale", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 41, "Conjoint(e)", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 42, "Enfant(s)", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 43, "Passe-temps", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 44, "Visé par", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 45, "Service", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 46, "Département", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 47, "Mots Clefs", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 48, "Genre", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 49, "Société", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 50, "Française", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 51, "Belge", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 52, "Luxembourgeois", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 53, "Suisse", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 54, "Italienne", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 55, "Espagnole", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 56, "Allemande", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 57, "Anglaise", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 58, "Canadienne", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 59, "Américaine", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 60, "Brésilienne", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 61, "Portugaise", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 62, "Autrichienne", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 63, "Japonaise", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 64, "Australienne", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 65, "Chinoise", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 66, "Mexicaine", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 67, "Polonaise", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 68, "Irlandaise", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 69, "Sénégalaise", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 70, "Marocaine", theCultureInfo, True, updateMsg)
                    ' Numbering jumps from 70 to 80, so numbers 71 to 79 get no label in either
                    ' culture.
                    currentLanguage.SetClassMessage(theInfoLabel, 80, "Célébration", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 81, "Raison Célébration", theCultureInfo, True, updateMsg)

                    ' The variable is reused for the second culture, so every call below registers
                    ' into "English".
                    theCultureInfo = "English"

                    If Not currentLanguage.SetClassTitle(theInfoLabel, XmlCustomer, theCultureInfo, True, updateMsg) Then
                        AddError(theInfoLabel & "- unable to set default class title: " & updateMsg & "|" & theCultureInfo)
                    End If

                    currentLanguage.SetClassMessage(theInfoLabel, 1, "Title", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 2, "Firstname", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 3, "Second Firstname", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 4, "Lastname", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 5, "Surname", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 6, "Suffix", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 7, "Nationality", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 8, "Birthday", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 9, "Mariage", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 10, "Death", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 11, "Note", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 12, "Web Site", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 13, "Rank", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 14, "Job title", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 15, "Changed", theCultureInfo, True, updateMsg)
                    ' Here all four group constants (messages 16 to 19) are the displayed English
                    ' text, so renaming those constants changes these labels too.
                    currentLanguage.SetClassMessage(theInfoLabel, 16, lvGroupIdentity, theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 17, lvGroupCommunication, theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 18, lvGroupAddress, theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 19, lvGroupInformation, theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 20, "Amount", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 21, "Secretary", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 22, "Image", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 23, "Sound", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 24, "Video", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 25, "Customize", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 26, "External Link", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 27, "Created", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 28, "Private", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 29, "Reminder", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 30, "Category", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 31, "Friend", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 32, "Professional", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 33, "Customer", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 34, "Prospect", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 35, "Relation", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 36, "Tenant", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 37, "Service", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 38, "Restaurant", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 39, "Family", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 40, "Principal", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 41, "Spouse/Partner", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 42, "Children", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 43, "Hobby", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 44, "Referred by", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 45, "Service", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 46, "Department", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 47, "Tags", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 48, "Gender", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 49, "Company", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 50, "French", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 51, "Belgium", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 52, "Luxembourger", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 53, "Swiss", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 54, "Italian", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 55, "Spanish", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 56, "German", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 57, "English", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 58, "Canadian", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 59, "American", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 60, "Brazilian", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 61, "Portuguese", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 62, "Austrian", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 63, "Japanese", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 64, "Australian", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 65, "Chinese", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 66, "Mexican", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 67, "Polish", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 68, "Irish", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 69, "Senegalese", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 70, "Maroccan", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 80, "Celebration", theCultureInfo, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 81, "Celebration Reason", theCultureInfo, True, updateMsg)

                    ' Reached only when currentLanguage is not Nothing; otherwise the function
                    ' falls through with its initial False.
                    Return True
                End If
            Catch ex As Exception
                ' The updateMsg flag is logged with the error message, and the function returns
                ' False.
                AddError(theInfoLabel & "- setting default contact class labels operation failed: " & updateMsg & "|" & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The result starts False and becomes True only after both checks below pass. Any
        ''' exception, such as a missing counter key, is logged and leaves it False.
        ''' </summary>
        Public Function isEmpty() As Boolean
            isEmpty = False
            Try
                ' Builds the counters on first use when the constructor's UpdateStats left them
                ' unset.
                If Me.theCounters Is Nothing Then Me.UpdateStats()

                ' Counters still missing after rebuilding end the check with the initial False.
                If Me.theCounters Is Nothing Then Exit Function

                ' Dictionary.Item throws KeyNotFoundException when UpdateStats did not add the
                ' XmlCustomers key. The Catch below logs it and the result stays False. A count of
                ' zero or less also exits with False.
                If Me.theCounters.Item(XmlCustomers) <= 0 Then Exit Function

                ' Reached only when a positive contact count is recorded under XmlCustomers.
                isEmpty = True
            Catch ex As Exception
                AddError(Me.InfoLabel & "- checking is empty database opertaion failed." & "|" & ex.Message)
            End Try
        End Function

#End Region
    End Class
#End Region
End Module
