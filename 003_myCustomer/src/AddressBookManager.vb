Imports System.IO
Imports System.Xml
Imports LibraryGlobal
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.XsltDataMgnt
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.CryptMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ListMgnt
Imports LibraryGlobal.LicenceKeyManagement
Imports myCustomer.ClassContactMgnt
Imports myCustomer.ZipCodeMgnt
''' <summary>
''' The properties document is the inherited XmlMgnt content. The store fields below are public and
''' may be Nothing at any time: each is replaced wholesale by its New...DB helper, Display sets it
''' to Nothing when its file box is empty, and some are never opened under a licence that excludes
''' them.
''' </summary>
Public Class AddressBookManager
    Inherits XmlDataMgnt.XmlMgnt
    ''' <summary>
    ''' Captured when the object is built. It is written as the accessed attribute only when a new
    ''' properties file is created, and it is shown in the properties dialog, but it is never read
    ''' back from an existing file.
    ''' </summary>
    Private _accessedDate As DateTime = Now
    ''' <summary>
    ''' Data folder chosen by SetDatabaseDirectory, Nothing until then. Store and XSL paths are
    ''' built by appending bare file names to it, such as Contact.xml or Zipcode.xml, so it is kept
    ''' in the form returned by FileSystemLib.CheckPath.
    ''' </summary>
    Private _dataDir As String = Nothing
    ''' <summary>
    ''' Mirrors the Categories element of the properties: SetDatabaseDirectory reads it with True as
    ''' the default, and Display reloads it before the dialog opens and writes it back after OK.
    ''' </summary>
    Public AcceptToAddDirectory As Boolean = True
    ''' <summary>
    ''' Zip code store. It is also handed to the contact and company stores when they are built, so
    ''' NewPostalCodeDB has to run before NewContactDB and NewCompanyDB for them to receive it.
    ''' </summary>
    Public thePostalCode As ClassZipCodeDB = Nothing
    Public theContacts As ClassContactDB = Nothing
    Public theCompanies As CompanyMgnt.ClassCompanyDB = Nothing
    ''' <summary>
    ''' Invoice, prospect and product stores are opened by SetDatabaseDirectory only when the
    ''' licence check there yields a professional result; otherwise they keep their previous value.
    ''' </summary>
    Public theBills As InvoiceMgnt.ClassInvoiceDB = Nothing
    Public theProspects As ClassProspectingMgnt.ClassProspectDB = Nothing
    Public theProducts As ClassProductMgnt.ClassProductDB = Nothing

    ''' <summary>
    ''' Time this object was constructed, as held in _accessedDate; it is not loaded from the
    ''' properties file.
    ''' </summary>
    Public ReadOnly Property Accessed() As DateTime
        Get
            Return Me._accessedDate
        End Get
    End Property

    ''' <summary>
    ''' Read-only view of _dataDir; the stores receive it as their data folder when they are built,
    ''' and the XSL and HTML methods build file paths from it.
    ''' </summary>
    Public ReadOnly Property theDataDir() As String
        Get
            Return Me._dataDir
        End Get
    End Property

    ''' <summary>
    ''' Registers French and English text for this class's label ids under InfoLabel, so
    ''' GetClassLabel with InfoLabel and an id can return them. Label 1 is the language suffix used
    ''' in XSL file names, label 2 is the busy text while saving properties, and labels 3 and 4 head
    ''' the ImportV2 result dialog. Ids missing from both lists are not registered by this class.
    ''' updateMsg is passed through unchanged to every call.
    ''' </summary>
    Private Sub SetDefaultLabels(Optional ByVal updateMsg As Boolean = False)
        Dim tmpCultureStr As String = Nothing
        Try
            ' Without a current language object there is nowhere to register the labels, so the
            ' method logs and returns without registering any of them.
            If currentLanguage Is Nothing Then
                logIt("Unable to set default labels to Address Book Class.")
                Exit Sub
            End If
            ' The French block runs first and the English block second. Each call names its own
            ' culture string, so the order of the two blocks does not change which text each
            ' culture gets.
            tmpCultureStr = "France"
            currentLanguage.SetClassMessage(InfoLabel, 1, "-FR", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 2, "Enregistrement des Propriétés...", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 3, "Importation terminée avec succès : ", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 4, "Durée du traitement : ", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 5, "Confirmez-vous l'importation des enregistrements ?", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 6, "Nombre d'enregistements détectés : #", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 8, "Chargement des données...", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 9, "Mise à jour du Tableau...", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 10, "Non classifié", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 11, "Femme", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 12, "Homme", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 13, "Alien", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 14, "Animal", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 19, "Contact", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 20, "Nom", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 21, "Prénom", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 22, "Fonction", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 23, "Email", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 24, "Téléphone", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 25, "Ville", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 26, "Groupe", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 27, "Société", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 28, "Site Web", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 29, "Pays", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 40, "AVERTISSEMENT : vous avez ajouté des données (rue, code postal, ville,...) sans associer une étiquette à l'Adresse.", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 41, "Souhaitez-vous continuer et perdre ces saisies ?[BR]Répondez Non (conseillé) et éditez l'étiquette (clic sur icone crayon) depuis la liste Adresses.", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 64, "Num.", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 65, "Titre", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 66, "Référence", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 67, "Montant", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 68, "Quantité", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 69, "Remise", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 70, "Taxe", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 71, "Total", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 72, "Type", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 73, "Statut", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 74, "Coût", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 75, "Label", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 76, "Code", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 77, "Prix", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 78, "Description", tmpCultureStr, True, updateMsg)

            tmpCultureStr = "English"
            currentLanguage.SetClassMessage(InfoLabel, 1, "-EN", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 2, "Properties saving...", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 3, "Data importing process finished with successfully: ", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 4, "Processing time: ", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 5, "Please confirm the import of found records?", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 6, "Detected records count: #", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 8, "Data loading...", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 9, "Updating main table...", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 10, "Unclassified", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 11, "Woman", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 12, "Man", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 13, "Alien", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 14, "Animal", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 19, "Contact", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 20, "Lastname", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 21, "Firstname", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 22, "Job", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 23, "Email", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 24, "Main phone", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 25, "City", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 26, "Group", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 27, "Company", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 28, "Web Site", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 29, "Country", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 40, "Warning: you added data (street, zip code, city, ...) without associate a Name to the Address.", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 41, "Do you want to continue and lose these data?[BR]Clic on No (recommanded) and edit the address's Name (clic on pen icon) from Addresses list.", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 64, "Num.", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 65, "Title", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 66, "Reference", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 67, "Amount", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 68, "Quantity", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 69, "Discount", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 70, "Tax", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 71, "Total", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 72, "Type", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 73, "Status", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 74, "Cost", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 75, "Label", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 76, "Code", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 77, "Price", tmpCultureStr, True, updateMsg)
            currentLanguage.SetClassMessage(InfoLabel, 78, "Description", tmpCultureStr, True, updateMsg)
        Catch ex As Exception
            ' A failure partway leaves the labels registered before it in place; the error is
            ' recorded and construction goes on.
            AddError(Me.InfoLabel & "- initializing class labels operation failed." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only records settings; no file is opened until SetDatabaseDirectory runs. The base is built
    ''' with its first two flags off, and automatic loading and saving are set off again here, so
    ''' the properties file is written by explicit calls such as SaveDB.
    ''' </summary>
    Public Sub New(Optional ByVal backupFolder As String = Nothing, Optional ByVal backupRotationCount As Integer = 6, Optional ByVal backupByMonth As Boolean = True, Optional ByVal traceActivity As Boolean = False, Optional ByVal readOnlyMode As Boolean = False)
        MyBase.New(False, False, Nothing)
        Try
            Me.AutoFileLoading = False
            Me.AutoFileSaving = False
            Me.logActivity = traceActivity
            Me.isReadOnlyAccess = readOnlyMode
            Me.InfoLabel = "AddressBook"
            ' backupFolder may be Nothing. SetDatabaseDirectory later replaces it with the
            ' BackupFolder preference through PushBackupValue, and then with the Backup element of
            ' the file when that names an existing folder.
            Me.backupFolderTarget = backupFolder
            Me.backupRotation = backupRotationCount
            Me.backupMonth = backupByMonth
            ' Backup before saving is on only when the rotation count is positive: the default of
            ' 6 gives True, a count of 0 gives False. PushBackupValue applies the same rule again
            ' to the values it reads from preferences.
            Me.backupBeforeSaving = (Me.backupRotation > 0)
            Me.SetDefaultLabels()
        Catch ex As Exception
            AddError(Me.InfoLabel & "- building new Address Book object." & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current record count of each open store as a count attribute on its element under
    ''' /Root/AddressBook, and saves the properties file only when recordIt is True and at least one
    ''' count was marked as changed. Prospect counts are not touched here; GetXmlProperties
    ''' refreshes those.
    ''' </summary>
    Public Sub CheckRecordCount(Optional ByVal recordIt As Boolean = False)
        Dim tmpCriteria As Boolean = False
        Dim tmpXmlParentPath As String
        Try
            tmpXmlParentPath = CheckXmlPath("/Root/AddressBook")
            ' Manage Zipcodes
            Me.SetAttribute(tmpXmlParentPath & "Zipcode", "count", "0")
            ' Zip codes are handled apart: whenever the list exists its count is written and the
            ' change flag is raised, even for an empty list.
            If Not Me.thePostalCode Is Nothing AndAlso Not Me.thePostalCode.ZipList Is Nothing Then
                tmpCriteria = True
                Me.SetAttribute(tmpXmlParentPath & "Zipcode", "count", Me.thePostalCode.ZipList.Count.ToString)
            End If
            ' Manage Contacts
            Me.SetAttribute(tmpXmlParentPath & "Contact", "count", "0")
            ' Each remaining section first resets its attribute to 0 and then compares it as text
            ' with the live counter, so the flag is raised only when the store's counter is not 0.
            ' Example: a contact counter of 12 makes the compare of 0 with 12 true and writes 12;
            ' a counter of 0 matches the reset value and leaves the flag as it was.
            If Not Me.theContacts Is Nothing AndAlso Not Me.theContacts.theCounters Is Nothing Then
                ' The comparison is on text: GetAttributePath returns the attribute as a string
                ' and the counter is turned into text with ToString before the two are compared.
                If Me.GetAttributePath(tmpXmlParentPath & "Contact", "count") <> Me.theContacts.theCounters("Contacts").ToString Then
                    tmpCriteria = True
                    Me.SetAttribute(tmpXmlParentPath & "Contact", "count", Me.theContacts.theCounters("Contacts").ToString)
                End If
            End If
            ' Manage Companies
            Me.SetAttribute(tmpXmlParentPath & "Company", "count", "0")
            If Not Me.theCompanies Is Nothing AndAlso Not Me.theCompanies.theCounters Is Nothing Then
                If Me.GetAttributePath(tmpXmlParentPath & "Company", "count") <> Me.theCompanies.theCounters("Companies").ToString Then
                    tmpCriteria = True
                    Me.SetAttribute(tmpXmlParentPath & "Company", "count", Me.theCompanies.theCounters("Companies").ToString)
                End If
            End If
            ' Manage Invoices
            Me.SetAttribute(tmpXmlParentPath & "Invoice", "count", "0")
            If Not Me.theBills Is Nothing AndAlso Not Me.theBills.theCounters Is Nothing Then
                If Me.GetAttributePath(tmpXmlParentPath & "Invoice", "count") <> Me.theBills.theCounters("Invoices").ToString Then
                    tmpCriteria = True
                    Me.SetAttribute(tmpXmlParentPath & "Invoice", "count", Me.theBills.theCounters("Invoices").ToString)
                End If
            End If
            ' Manage Products
            Me.SetAttribute(tmpXmlParentPath & "Product", "count", "0")
            If Not Me.theProducts Is Nothing AndAlso Not Me.theProducts.theCounters Is Nothing Then
                If Me.GetAttributePath(tmpXmlParentPath & "Product", "count") <> Me.theProducts.theCounters("Products").ToString Then
                    tmpCriteria = True
                    Me.SetAttribute(tmpXmlParentPath & "Product", "count", Me.theProducts.theCounters("Products").ToString)
                End If
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- setting records counters operation failed." & "|" & ex.Message)
        Finally
            ' Save if it is necessary
            If tmpCriteria Then
                ' The save sits in Finally, so it also runs when an exception stopped the counting
                ' partway, provided some count had already been marked changed. It reuses the
                ' password already held, so the file keeps its current encryption.
                If recordIt Then
                    If Not Me.SaveDB(Me.PasswordValue) Then
                        AddError(Me.InfoLabel & "- recording address book properties operation failed on setting counters.")
                    End If
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the properties file unless the book is in read-only mode, where it writes nothing and
    ''' still returns True. A non-empty uncryptValue first replaces the held password, so this save
    ''' and later saves use it; an empty or Nothing value keeps the current password.
    ''' </summary>
    Public Overloads Function SaveDB(Optional ByVal uncryptValue As String = Nothing) As Boolean
        Dim retBool As Boolean = False
        Try
            If Len(uncryptValue) > 0 Then Me.PasswordValue = uncryptValue
            If Not Me.isReadOnlyAccess Then
                ' A failed SaveIt is logged rather than raised, and Exit Try skips the success
                ' flag, so the caller gets False. The log text mentions encryption when a password
                ' is held.
                If Not MyBase.SaveIt(True, Me.PasswordValue,,, False, Me.Id.ToString & "_") Then
                    logIt("Unable to save Address Book content to" & If(Len(Me.PasswordValue) > 0, " encrypted ", " ") & "file.")
                    Exit Try
                End If
            End If
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- saving Address Book operation failed." & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Points the object at theFile and either builds a new document or loads the existing one. A
    ''' new file gets the AddressBook root with id, created, accessed and changed attributes at
    ''' theXmlPath, held in memory only. An existing file may need a password, is loaded, and its id
    ''' and dates are read back into the object, with the object's own values written in place of
    ''' any missing or malformed ones. Returns False only when the password step fails or an
    ''' exception occurs.
    ''' </summary>
    Public Overloads Function SetDatabaseFile(ByVal theFile As String, ByVal theXmlPath As String, Optional ByVal clearBefore As Boolean = False, Optional ByVal displayPasswordDialog As Boolean = True, Optional ByVal displayAlertPassword As Boolean = True) As Boolean
        Dim retBool As Boolean = False
        Dim tmpValue As String = Nothing
        Try
            Me.theXmlFile = theFile
            If Not System.IO.File.Exists(Me.theXmlFile) Then
                logIt("Building new address book file: " & Me.theXmlFile)
                ' The attributes are set only if the root was created; if CreateDefaultRoot fails,
                ' the method still goes on and returns True.
                If Me.CreateDefaultRoot("AddressBook") Then
                    Me.SetAttribute(theXmlPath, "id", Me.Id.ToString)
                    Me.SetAttribute(theXmlPath, "created", Me.Created.ToString)
                    Me.SetAttribute(theXmlPath, "accessed", Me._accessedDate.ToString)
                    Me.SetAttribute(theXmlPath, "changed", Me.Changed.ToString)
                End If
                ' clearBefore deletes the five store files from the data folder, backing each one
                ' up first when the backup folder exists. It runs only on the new-file branch;
                ' SetDatabaseDirectory deletes the properties file just before calling here, so a
                ' clearing request from there reaches this branch. _dataDir must already be set,
                ' since each name is _dataDir followed by Contact.xml, Company.xml and so on.
                If clearBefore Then
                    Dim tmpArrayStr() As String = {"Contact", "Company", "Invoice", "Prospect", "Product"}
                    For Each tmpElement As String In tmpArrayStr
                        If System.IO.File.Exists(Me._dataDir & tmpElement & ".xml") Then
                            If System.IO.Directory.Exists(Me.backupFolderTarget) Then
                                BackupFile(Me._dataDir & tmpElement & ".xml",, True,, Me.backupFolderTarget)
                            End If
                            System.IO.File.Delete(Me._dataDir & tmpElement & ".xml")
                        End If
                    Next
                End If
            Else
                ' A file that is not readable as plain XML while no password is held is treated as
                ' encrypted. When a password was already supplied, for example through the
                ' uncryptValue of SetDatabaseDirectory, no prompt appears and that password is
                ' used to load.
                If Len(Me.PasswordValue) <= 0 AndAlso Not IsXmlFile(Me.theXmlFile) Then
                    ' it is an encrypted file
                    If displayPasswordDialog Then
                        logIt("Asking password to read crypted Address Book...")
                        ' The prompt joins message 73 and the data folder with CR LF, and the
                        ' dialog title is the application product name.
                        Dim msgValue As String = GetMessage(73) & Chr(13) & Chr(10) & Me._dataDir
                        Dim titleValue As String = Application.ProductName
                        Dim inputValue As String = DialogText(msgValue, titleValue, Nothing, True, Nothing, True, False)
                        ' An empty answer stops the load: with displayAlertPassword it is recorded
                        ' as an error, otherwise only logged, and the method returns False either
                        ' way.
                        If Len(inputValue) <= 0 Then
                            If displayAlertPassword Then
                                AddError("Password is empty. Unable to open Address Book." & "|" & Me.theDataDir)
                            Else
                                logIt("Password is empty. Unable to open Address Book: " & Me.theDataDir)
                            End If
                            Exit Try
                        Else
                            ' The typed password becomes PasswordValue, which SetDatabaseDirectory
                            ' then passes to the zip code and contact stores and which the other
                            ' New...DB helpers fall back to when given no password.
                            Me.PasswordValue = inputValue ' Keep password for future use with contact DB
                            Busy(Me._dataDir)
                        End If
                    Else
                        ' Without permission to prompt, an encrypted file cannot be read, so the
                        ' method returns False without loading anything.
                        logIt("Unable to open database without password: " & Me.theDataDir)
                        Exit Try
                    End If
                End If
                logIt("Loading address book file: " & Me.theXmlFile)
                ' Set password value because there is an encrypted Xml file content
                Me.LoadTheFile(Me.theXmlFile, Me.PasswordValue)
                ' ====
                ' READ file data
                ' ====
                ' Get Address Book ID
                tmpValue = Me.GetAttributePath(theXmlPath, "id")
                ' Stored values win over the object's defaults only when they parse: a numeric id
                ' such as 1042 becomes the Id, while a missing or non-numeric id is replaced in
                ' the document by the current Id. The created and changed dates below follow the
                ' same rule with IsDate.
                If IsNumeric(tmpValue) Then
                    Me.Id = CLng(tmpValue)
                Else
                    Me.SetAttribute(theXmlPath, "id", Me.Id.ToString)
                End If
                ' Get created value
                tmpValue = Me.GetAttributePath(theXmlPath, "created")
                If IsDate(tmpValue) Then
                    Me.Created = CDate(tmpValue)
                Else
                    Me.SetAttribute(theXmlPath, "created", Me.Created.ToString)
                End If
                ' Get changed value
                tmpValue = Me.GetAttributePath(theXmlPath, "changed")
                If IsDate(tmpValue) Then
                    Me.Changed = CDate(tmpValue)
                Else
                    Me.SetAttribute(theXmlPath, "changed", Me.Changed.ToString)
                End If
                ' Backup Folder Target
                tmpValue = Me.GetElementValuePath(theXmlPath & "Backup")
                ' An empty Backup element leaves the backup folder as PushBackupValue set it. A
                ' folder that is named but missing on disk sets backupFolderTarget to Nothing, so
                ' later Directory.Exists checks on it return False and backups into that folder
                ' are skipped.
                If Len(tmpValue) > 0 Then
                    Me.backupFolderTarget = tmpValue
                    If Not System.IO.Directory.Exists(Me.backupFolderTarget) Then
                        Me.backupFolderTarget = Nothing
                        logIt("Dedicated Backup folder does not exist. Please, check it in database properties: " & tmpValue)
                    End If
                End If
            End If
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- setting database file operation failed: " & theFile & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Main entry for opening a book. It settles the data folder and properties file name, loads
    ''' the properties through SetDatabaseFile, then opens the stores in order: zip code first when
    ''' openZipDB is set, then contacts and companies, which receive the zip code store, then
    ''' invoices, prospects and products for a qualifying licence. Each store's actual path is
    ''' written back into its element. Returns False only when SetDatabaseFile fails or an exception
    ''' occurs; a helper that fails to open a store does not stop the others.
    ''' </summary>
    Public Overloads Function SetDatabaseDirectory(Optional ByVal theDataDir As String = Nothing, Optional ByVal theDatabaseFile As String = Nothing, Optional ByVal theZipCodeFile As String = Nothing, Optional ByVal uncryptValue As String = Nothing, Optional ByVal clearBefore As Boolean = False, Optional ByVal displayPasswordDialog As Boolean = True, Optional ByVal displayAlertPassword As Boolean = True, Optional ByVal openZipDB As Boolean = True) As Boolean
        Dim retBool As Boolean = False
        Dim tmpFile As String = Nothing
        Dim tmpXmlParentPath As String
        Try
            Me._dataDir = theDataDir
            Me.theXmlFile = theDatabaseFile
            ' The password is replaced even when uncryptValue is Nothing, so a password held from
            ' an earlier book is not carried over unless it is passed again.
            Me.PasswordValue = uncryptValue

            tmpFile = Nothing
            tmpXmlParentPath = CheckXmlPath("/Root/AddressBook")
            ' Read-only mode only adds a log line here; the flag itself is passed to each store
            ' built below and makes SaveDB skip writing.
            If Me.isReadOnlyAccess Then
                logIt("Database is opening with Read Only mode...")
            End If
            ' Set default backup values
            PushBackupValue()
            ' Set backup Directory
            If Len(Me._dataDir) <= 0 Then Me._dataDir = Path.GetDirectoryName(Me.theXmlFile)
            ' Folder fallback: the given folder, else the folder of the given properties file,
            ' else the documents path. Example: no folder with a file D:\Books\AddressBook.xml
            ' gives D:\Books; neither folder nor file gives the documents path.
            If Len(Me._dataDir) <= 0 Then Me._dataDir = AppMgnt.GetDocumentsPath()
            ' The backup values set just before by PushBackupValue came from preferences alone,
            ' since no document is loaded yet; SetDatabaseFile may then replace the folder with
            ' the file's Backup element, and each store receives whatever value is current when it
            ' is built.
            Me._dataDir = FileSystemLib.CheckPath(Me._dataDir, True)
            ' Set Database File
            If Len(Me.theXmlFile) <= 0 Then Me.theXmlFile = Me._dataDir & "AddressBook.xml"
            ' With clearBefore the properties file is backed up when the backup folder exists and
            ' then deleted, so SetDatabaseFile takes its new-file branch and also clears the store
            ' files. File.Delete on a file that does not exist does not throw, so clearing a book
            ' that was never saved still proceeds.
            If clearBefore Then
                If System.IO.Directory.Exists(Me.backupFolderTarget) Then
                    BackupFile(Me.theXmlFile,, True,, Me.backupFolderTarget)
                End If
                System.IO.File.Delete(Me.theXmlFile)
            End If
            ' Set the file and load contents
            If Not Me.SetDatabaseFile(Me.theXmlFile, tmpXmlParentPath, clearBefore, displayPasswordDialog, displayAlertPassword) Then
                logIt(Me.InfoLabel & "- Unable to set Database from file: " & Me.theXmlFile)
                Exit Try
            End If
            ' Read after loading so a stored Categories value wins; an absent element leaves the
            ' default True.
            Me.AcceptToAddDirectory = Me.GetElementBooleanPath(tmpXmlParentPath & "Categories", True)
            ' -----------------
            ' Postal Code DB
            ' -----------------
            If openZipDB Then
                ' Zip code file chosen in this order: the given file, the path stored in the
                ' Zipcode element, Zipcode.xml in the documents path, then Zipcode.xml in the data
                ' folder. The last choice is passed on even if it does not exist.
                tmpFile = theZipCodeFile
                If Not System.IO.File.Exists(tmpFile) Then
                    tmpFile = Me.GetElementValuePath(tmpXmlParentPath & "Zipcode")
                    If Not System.IO.File.Exists(tmpFile) Then
                        Dim tmpPath As String = AppMgnt.GetDocumentsPath
                        If System.IO.File.Exists(tmpPath & "Zipcode.xml") Then
                            tmpFile = tmpPath & "Zipcode.xml"
                        Else
                            tmpFile = Me._dataDir & "Zipcode.xml"
                        End If
                    End If
                End If
                logIt("Loading zipcode file: " & tmpFile)
                If Me.NewPostalCodeDB(tmpFile, Me.PasswordValue) Then
                    ' The store's own path is written back rather than tmpFile, so the element
                    ' records whatever path the store ended up with.
                    Me.SetElementValue(tmpXmlParentPath & "Zipcode", Me.thePostalCode.theXmlFile, True)
                End If
            End If
            ' -----------------
            ' Contacts DB
            ' -----------------
            tmpFile = Me.GetElementValuePath(tmpXmlParentPath & "Contact")
            ' Contacts, companies, invoices, prospects and products share one rule: the path in
            ' the element if that file exists, otherwise the store name plus .xml in the data
            ' folder, which is handed to the store whether or not it exists yet.
            If Not System.IO.File.Exists(tmpFile) Then
                tmpFile = Me._dataDir & "Contact.xml"
            End If
            logIt("Loading contact file: " & tmpFile)
            If Me.NewContactDB(tmpFile, Me.PasswordValue) Then
                ' Backup settings are copied into the new store here because PushBackupValue only
                ' reaches stores that exist when it runs, and it ran before this store was built.
                Me.theContacts.backupMonth = Me.backupMonth
                Me.theContacts.backupRotation = Me.backupRotation
                Me.theContacts.backupBeforeSaving = Me.backupBeforeSaving
                Me.theContacts.backupFolderTarget = Me.backupFolderTarget
                Me.SetElementValue(tmpXmlParentPath & "Contact", Me.theContacts.theXmlFile, True)
            End If
            ' -----------------
            ' Companies DB
            ' -----------------
            tmpFile = Me.GetElementValuePath(tmpXmlParentPath & "Company")
            If Not System.IO.File.Exists(tmpFile) Then
                tmpFile = Me._dataDir & "Company.xml"
            End If
            logIt("Loading company file: " & tmpFile)
            If Me.NewCompanyDB(tmpFile) Then
                Me.theCompanies.backupMonth = Me.backupMonth
                Me.theCompanies.backupRotation = Me.backupRotation
                Me.theCompanies.backupBeforeSaving = Me.backupBeforeSaving
                Me.theCompanies.backupFolderTarget = Me.backupFolderTarget
                Me.SetElementValue(tmpXmlParentPath & "Company", Me.theCompanies.theXmlFile, True)
            End If
            ' Without a licence object none of the invoice, prospect or product stores are opened,
            ' and those fields keep whatever they held before.
            If Not currentLicence Is Nothing Then
                Dim tmpNone As Boolean = currentLicence.IsNone
                Dim tmpProfessional As Boolean = currentLicence.IsProfessional
                ' A licence marked as none whose edition index is Personal or Professional is
                ' treated as not professional even when IsProfessional said otherwise; only a
                ' professional result opens the three stores below. And and Or are not
                ' short-circuit here, so every property is evaluated.
                If tmpNone And (currentLicence.AppEditionIndex = EditionIndex.Personal Or currentLicence.AppEditionIndex = EditionIndex.Professional) Then
                    tmpProfessional = False
                End If
                ' -----------------
                ' Invoice & Prospect DB
                ' -----------------
                If tmpProfessional Then
                    tmpFile = Me.GetElementValuePath(tmpXmlParentPath & "Invoice")
                    If Not System.IO.File.Exists(tmpFile) Then
                        tmpFile = Me._dataDir & "Invoice.xml"
                    End If
                    logIt("Loading Invoice file: " & tmpFile)
                    If Me.NewInvoiceDB(tmpFile) Then
                        Me.theBills.backupMonth = Me.backupMonth
                        Me.theBills.backupRotation = Me.backupRotation
                        Me.theBills.backupBeforeSaving = Me.backupBeforeSaving
                        Me.theBills.backupFolderTarget = Me.backupFolderTarget
                        Me.SetElementValue(tmpXmlParentPath & "Invoice", Me.theBills.theXmlFile, True)
                    End If
                    tmpFile = Me.GetElementValuePath(tmpXmlParentPath & "Prospect")
                    If Not System.IO.File.Exists(tmpFile) Then
                        tmpFile = Me._dataDir & "Prospect.xml"
                    End If
                    logIt("Loading Prospect file: " & tmpFile)
                    ' Prospects are built directly rather than through a helper, with the held
                    ' password, the data folder and the read-only flag; a constructor exception
                    ' goes to the catch below and makes the whole method return False, unlike the
                    ' helpers, which catch their own.
                    Me.theProspects = New ClassProspectingMgnt.ClassProspectDB(tmpFile, Me.theDataDir, Me.PasswordValue, Me.logActivity, Me.isReadOnlyAccess)
                    If Not Me.theProspects Is Nothing Then
                        Me.theProspects.backupMonth = Me.backupMonth
                        Me.theProspects.backupRotation = Me.backupRotation
                        Me.theProspects.backupBeforeSaving = Me.backupBeforeSaving
                        Me.theProspects.backupFolderTarget = Me.backupFolderTarget
                        Me.SetElementValue(tmpXmlParentPath & "Prospect", Me.theProspects.theXmlFile, True)
                    End If
                    ' -----------------
                    ' Product DB
                    ' -----------------
                    tmpFile = Me.GetElementValuePath(tmpXmlParentPath & "Product")
                    If Not System.IO.File.Exists(tmpFile) Then
                        tmpFile = Me._dataDir & "Product.xml"
                    End If
                    logIt("Loading Product file: " & tmpFile)
                    If Me.NewProductDB(tmpFile) Then
                        Me.theProducts.backupMonth = Me.backupMonth
                        Me.theProducts.backupRotation = Me.backupRotation
                        Me.theProducts.backupBeforeSaving = Me.backupBeforeSaving
                        Me.theProducts.backupFolderTarget = Me.backupFolderTarget
                        Me.SetElementValue(tmpXmlParentPath & "Product", Me.theProducts.theXmlFile, True)
                    End If
                End If
            End If
            logIt("Address database is loaded from: " & Me.theXmlFile)
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- setting database directory operation failed: " & theDataDir & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Refreshes logging and backup settings from the user preferences when ReadPreferences is
    ''' True, then copies them into every store that is currently open. Display calls it after the
    ''' backup folder changes; SetDatabaseDirectory calls it before loading, so the properties
    ''' file's own Backup value can override the preference afterwards.
    ''' </summary>
    Public Function PushBackupValue(Optional ByVal ReadPreferences As Boolean = True) As Boolean
        Dim retBool As Boolean = False
        Try
            ' Push backup preferences values
            If ReadPreferences Then
                ' Each preference read passes the current value as its default, so a missing
                ' preference keeps what the constructor or an earlier call set.
                Me.logActivity = GetPreferences("Log", Me.logActivity, "Global")
                Me.backupBeforeSaving = GetPreferences("BackupAuto", Me.backupBeforeSaving, "Backup")
                Me.backupRotation = GetPreferences("BackupMonthRotation", Me.backupRotation, "Backup")
                ' A rotation of 0 or less cannot rotate backups, so automatic backup is switched
                ' off and the corrected value is written back to the preferences. Example:
                ' BackupAuto True with BackupMonthRotation 0 ends with backupBeforeSaving False
                ' stored in preferences.
                If Me.backupRotation <= 0 And Me.backupBeforeSaving Then
                    Me.backupBeforeSaving = False
                    SetPreferences("BackupAuto", Me.backupBeforeSaving, "Backup")
                End If
                Me.backupMonth = GetPreferences("BackupMonth", Me.backupMonth, "Backup")
                Dim tmpValueStr As String = Nothing
                ' The Backup element is read only when a document is loaded. A non-empty element
                ' means the book names its own folder, so the BackupFolder preference is not
                ' applied over it.
                If Not Me._theXmlDoc Is Nothing Then
                    tmpValueStr = Me.GetElementValuePath(CheckXmlPath("/Root/AddressBook") & "Backup")
                End If
                ' A missing preference keeps the folder set so far.
                If Len(tmpValueStr) <= 0 Then
                    Me.backupFolderTarget = GetPreferences("BackupFolder", Me.backupFolderTarget, "Backup")
                End If
            End If
            ' Update databases backup values
            If Not Me.thePostalCode Is Nothing Then
                Me.thePostalCode.logActivity = Me.logActivity
            End If
            If Not Me.theContacts Is Nothing Then
                ' The cast to ClassLogIt sets the logging flag through that type; a store that is
                ' not a ClassLogIt makes the cast throw, the catch records the error, and the
                ' stores after it are not updated.
                DirectCast(Me.theContacts, ClassLogIt).logActivity = Me.logActivity
                Me.theContacts.backupMonth = Me.backupMonth
                Me.theContacts.backupRotation = Me.backupRotation
                Me.theContacts.backupBeforeSaving = Me.backupBeforeSaving
                Me.theContacts.backupFolderTarget = Me.backupFolderTarget
            End If
            If Not Me.theCompanies Is Nothing Then
                DirectCast(Me.theCompanies, ClassLogIt).logActivity = Me.logActivity
                Me.theCompanies.backupMonth = Me.backupMonth
                Me.theCompanies.backupRotation = Me.backupRotation
                Me.theCompanies.backupBeforeSaving = Me.backupBeforeSaving
                Me.theCompanies.backupFolderTarget = Me.backupFolderTarget
            End If
            If Not Me.theBills Is Nothing Then
                DirectCast(Me.theBills, ClassLogIt).logActivity = Me.logActivity
                Me.theBills.backupMonth = Me.backupMonth
                Me.theBills.backupRotation = Me.backupRotation
                Me.theBills.backupBeforeSaving = Me.backupBeforeSaving
                Me.theBills.backupFolderTarget = Me.backupFolderTarget
            End If
            If Not Me.theProspects Is Nothing Then
                DirectCast(Me.theProspects, ClassLogIt).logActivity = Me.logActivity
                Me.theProspects.backupMonth = Me.backupMonth
                Me.theProspects.backupRotation = Me.backupRotation
                Me.theProspects.backupBeforeSaving = Me.backupBeforeSaving
                Me.theProspects.backupFolderTarget = Me.backupFolderTarget
            End If
            If Not Me.theProducts Is Nothing Then
                DirectCast(Me.theProducts, ClassLogIt).logActivity = Me.logActivity
                Me.theProducts.backupMonth = Me.backupMonth
                Me.theProducts.backupRotation = Me.backupRotation
                Me.theProducts.backupBeforeSaving = Me.backupBeforeSaving
                Me.theProducts.backupFolderTarget = Me.backupFolderTarget
            End If
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- setting databases backup values operation failed: " & Me.backupFolderTarget & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Replaces the zip code store with a new one built on theFile. An empty uncryptValue falls
    ''' back to PasswordValue as it is at call time. The field is cleared first, so if construction
    ''' throws the field stays Nothing and the method returns False.
    ''' </summary>
    Public Function NewPostalCodeDB(Optional ByVal theFile As String = Nothing, Optional ByVal uncryptValue As String = Nothing) As Boolean
        Dim retBool As Boolean = False
        Dim tmpPwd As String
        Try
            tmpPwd = uncryptValue
            If Len(tmpPwd) <= 0 Then tmpPwd = Me.PasswordValue
            Me.thePostalCode = Nothing
            Me.thePostalCode = New ClassZipCodeDB(theFile, tmpPwd, Me.logActivity)
            If Me.thePostalCode Is Nothing Then
                logIt("Unable to allocate new Postal Code object database.")
                Exit Try
            End If
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- allocating Contact database operation failed." & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Same pattern for contacts; the current zip code store and the data folder are passed in, so
    ''' calling this before NewPostalCodeDB gives the contacts a Nothing zip code store. The
    ''' read-only flag goes straight to the ClassContactDB constructor.
    ''' </summary>
    Public Function NewContactDB(Optional ByVal theFile As String = Nothing, Optional ByVal uncryptValue As String = Nothing) As Boolean
        Dim retBool As Boolean = False
        Dim tmpPwd As String
        Try
            tmpPwd = uncryptValue
            If Len(tmpPwd) <= 0 Then tmpPwd = Me.PasswordValue
            Me.theContacts = Nothing
            Me.theContacts = New ClassContactDB(theFile, Me.thePostalCode, Me.theDataDir, tmpPwd, Me.logActivity, False, Me.isReadOnlyAccess)
            If Me.theContacts Is Nothing Then
                logIt("Unable to allocate new Contact object database.")
                Exit Try
            End If
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- allocating Contact database operation failed." & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Company version of NewContactDB, also receiving the current zip code store.
    ''' SetDatabaseDirectory calls it without a password, so the held PasswordValue is used.
    ''' </summary>
    Public Function NewCompanyDB(Optional ByVal theFile As String = Nothing, Optional ByVal uncryptValue As String = Nothing) As Boolean
        Dim retBool As Boolean = False
        Dim tmpPwd As String
        Try
            tmpPwd = uncryptValue
            If Len(tmpPwd) <= 0 Then tmpPwd = Me.PasswordValue
            Me.theCompanies = Nothing
            Me.theCompanies = New CompanyMgnt.ClassCompanyDB(theFile, Me.thePostalCode, Me.theDataDir, tmpPwd, Me.logActivity, False, Me.isReadOnlyAccess)
            If Me.theCompanies Is Nothing Then
                logIt("Unable to allocate new Company object database.")
                Exit Try
            End If
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- allocating Company database operation failed." & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Invoice store; unlike contacts and companies it gets no zip code store. theBills is cleared
    ''' first and the method reports False if the constructor throws.
    ''' </summary>
    Public Function NewInvoiceDB(Optional ByVal theFile As String = Nothing, Optional ByVal uncryptValue As String = Nothing) As Boolean
        Dim retBool As Boolean = False
        Dim tmpPwd As String
        Try
            tmpPwd = uncryptValue
            If Len(tmpPwd) <= 0 Then tmpPwd = Me.PasswordValue
            Me.theBills = Nothing
            Me.theBills = New InvoiceMgnt.ClassInvoiceDB(theFile, Me.theDataDir, tmpPwd, Me.logActivity, False, Me.isReadOnlyAccess)
            If Me.theBills Is Nothing Then
                logIt("Unable to allocate new Invoice object database.")
                Exit Try
            End If
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- allocating Invoice database operation failed." & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Product store, built like the invoice store with the data folder, the password fallback and
    ''' the read-only flag.
    ''' </summary>
    Public Function NewProductDB(Optional ByVal theFile As String = Nothing, Optional ByVal uncryptValue As String = Nothing) As Boolean
        Dim retBool As Boolean = False
        Dim tmpPwd As String
        Try
            tmpPwd = uncryptValue
            If Len(tmpPwd) <= 0 Then tmpPwd = Me.PasswordValue
            Me.theProducts = Nothing
            Me.theProducts = New ClassProductMgnt.ClassProductDB(theFile, Me.theDataDir, tmpPwd, Me.logActivity, False, Me.isReadOnlyAccess)
            If Me.theProducts Is Nothing Then
                logIt("Unable to allocate new Product object database.")
                Exit Try
            End If
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- allocating Product database operation failed." & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Opens the properties dialog filled from the document and, after OK, writes each edited value
    ''' back, swaps or re-encrypts stores whose file or password changed, refreshes counts and saves
    ''' the properties file. Returns True only after OK; on Cancel the document is unchanged, though
    ''' AcceptToAddDirectory has already been reloaded from it before the dialog opened. The form is
    ''' disposed and the busy state cleared in Finally on every path.
    ''' </summary>
    Public Function Display(Optional ByVal addDefaultCategory As Boolean = False) As Boolean
        Dim retBool As Boolean = False
        Dim imp As AddressBookProperties = Nothing
        Try
            Busy()
            imp = New AddressBookProperties(Me.logActivity, False)
            If imp Is Nothing Then
                AddError(Me.InfoLabel & "- unable to allocate new form to display Address Book properties", True)
                Exit Try
            End If

            Dim tmpLink As String = Nothing
            Dim tmpLinkCat As String = Nothing
            ' The help buttons get a target and become visible only for French; otherwise both are
            ' left as the form defines them.
            If isFrenchLanguage() Then
                tmpLink = "https://" & GetMessage(eMsg.ProjectURL) & "/ContactManager/option.html#properties"
                tmpLinkCat = "https://" & GetMessage(eMsg.ProjectURL) & "/ContactManager/category.html"
            End If
            If Len(tmpLink) > 0 Then
                imp.ButtonHelp.Tag = tmpLink
                imp.ButtonHelp.Visible = True
            End If
            If Len(tmpLinkCat) > 0 Then
                imp.ButtonHelpCategory.Tag = tmpLinkCat
                imp.ButtonHelpCategory.Visible = True
            End If

            Dim tmpXmlParentPath As String = CheckXmlPath("/Root/AddressBook")
            imp.logActivity = Me.logActivity
            imp.PropertyTitle.Text = Me.GetElementValuePath(tmpXmlParentPath & "Title")
            imp.PropertyNotes.Text = Me.GetElementValuePath(tmpXmlParentPath & "Notes")
            ' The two licence lines written by SetLicenseToProperties are joined with CR LF into a
            ' single label.
            imp.LabelEdition.Text = Me.GetElementValuePath(tmpXmlParentPath & "LicenceLabel" & 1) & Chr(13) & Chr(10) & Me.GetElementValuePath(tmpXmlParentPath & "LicenceLabel" & 2)
            imp.LabelDateCreate.Text = Me.Created.ToString
            imp.LabelDateChange.Text = Me.Changed.ToString
            imp.LabelDateAccess.Text = Me._accessedDate.ToString
            imp.BackupFolderText.Text = Me.GetElementValuePath(tmpXmlParentPath & "Backup")
            ' An existing stored backup folder ticks the backup option; otherwise the box shows
            ' the data folder plus Backup without ticking it, so unless the option is ticked
            ' before OK no Backup element is stored.
            If System.IO.Directory.Exists(imp.BackupFolderText.Text) Then
                logIt("Backup folder is available: " & imp.BackupFolderText.Text)
                imp.PropertyBackupOn.Checked = True
            Else
                logIt("Backup folder is not available: " & imp.BackupFolderText.Text)
                imp.BackupFolderText.Text = Me.theDataDir & "Backup"
                logIt("Change to default Backup folder: " & imp.BackupFolderText.Text)
            End If
            ' The stored password is kept encrypted in the Password element and shown decrypted.
            ' Tag keeps that original text, which after OK is compared with the new PasswordValue
            ' to detect a password change; the verification box starts with the same text.
            imp.PropertyPasswordValue.Text = GenericUnCrypt(Me.GetElementValuePath(tmpXmlParentPath & "Password"), , , Me.logActivity)
            If Len(Trim(imp.PropertyPasswordValue.Text)) > 0 Then imp.PropertyPasswordOn.Checked = True
            imp.PropertyPasswordValue.Tag = imp.PropertyPasswordValue.Text
            imp.PropertyPasswordValueVerif.Text = imp.PropertyPasswordValue.Text
            imp.LabelDirectoryData.Text = FileSystemLib.CheckPath(Me.theDataDir)
            logIt("Checking data folder is available or not: " & imp.LabelDirectoryData.Text & " = " & Directory.Exists(imp.LabelDirectoryData.Text))
            ' Each store's file box keeps the full path in Tag and only the file name in Text.
            ' After OK the Tag is the path used, and an empty Text drops the store.
            If Not Me.thePostalCode Is Nothing Then
                imp.TextZipcodFile.Tag = Me.thePostalCode.theXmlFile
                imp.TextZipcodFile.Text = Path.GetFileName(Me.thePostalCode.theXmlFile)
            End If
            If Not Me.theContacts Is Nothing Then
                imp.TextContactFile.Tag = Me.theContacts.theXmlFile
                imp.TextContactFile.Text = Path.GetFileName(Me.theContacts.theXmlFile)
            End If
            If Not Me.theCompanies Is Nothing Then
                imp.TextCompanyFile.Tag = Me.theCompanies.theXmlFile
                imp.TextCompanyFile.Text = Path.GetFileName(Me.theCompanies.theXmlFile)
            End If
            If Not Me.theBills Is Nothing Then
                imp.TextInvoiceFile.Tag = Me.theBills.theXmlFile
                imp.TextInvoiceFile.Text = Path.GetFileName(Me.theBills.theXmlFile)
            End If
            If Not Me.theProducts Is Nothing Then
                imp.TextProductFile.Tag = Me.theProducts.theXmlFile
                imp.TextProductFile.Text = Path.GetFileName(Me.theProducts.theXmlFile)
            End If
            ' The xsl flag defaults to the form's current state when the element is missing. Each
            ' XSL file keeps its full path in Tag, and each XSL folder falls back to the data
            ' folder when the stored value is empty.
            imp.SelectXslFile.Checked = Me.GetElementBooleanPath(tmpXmlParentPath & "xsl", imp.SelectXslFile.Checked)
            imp.TextContactFileXsl.Tag = Me.GetElementValuePath(tmpXmlParentPath & "Contactxsl")
            ' Only a Nothing value skips the file name; Path.GetFileName of an empty string gives
            ' an empty box.
            If Not imp.TextContactFileXsl.Tag Is Nothing Then
                imp.TextContactFileXsl.Text = Path.GetFileName(imp.TextContactFileXsl.Tag.ToString)
            End If
            imp.TextContactDirXsl.Text = Me.GetElementValuePath(tmpXmlParentPath & "xslContact")
            If Len(imp.TextContactDirXsl.Text) <= 0 Then imp.TextContactDirXsl.Text = imp.LabelDirectoryData.Text
            imp.TextCompanyFileXsl.Tag = Me.GetElementValuePath(tmpXmlParentPath & "Companyxsl")
            If Not imp.TextCompanyFileXsl.Tag Is Nothing Then
                imp.TextCompanyFileXsl.Text = Path.GetFileName(imp.TextCompanyFileXsl.Tag.ToString)
            End If
            imp.TextCompanyDirXsl.Text = Me.GetElementValuePath(tmpXmlParentPath & "xslCompany")
            If Len(imp.TextCompanyDirXsl.Text) <= 0 Then imp.TextCompanyDirXsl.Text = imp.LabelDirectoryData.Text
            imp.TextInvoiceFileXsl.Tag = Me.GetElementValuePath(tmpXmlParentPath & "Invoicexsl")
            If Not imp.TextInvoiceFileXsl.Tag Is Nothing Then
                imp.TextInvoiceFileXsl.Text = Path.GetFileName(imp.TextInvoiceFileXsl.Tag.ToString)
            End If
            imp.TextInvoiceDirXsl.Text = Me.GetElementValuePath(tmpXmlParentPath & "xslInvoice")
            If Len(imp.TextInvoiceDirXsl.Text) <= 0 Then imp.TextInvoiceDirXsl.Text = imp.LabelDirectoryData.Text
            imp.TextProductFileXsl.Tag = Me.GetElementValuePath(tmpXmlParentPath & "Productxsl")
            If Not imp.TextProductFileXsl.Tag Is Nothing Then
                imp.TextProductFileXsl.Text = Path.GetFileName(imp.TextProductFileXsl.Tag.ToString)
            End If
            imp.TextProductDirXsl.Text = Me.GetElementValuePath(tmpXmlParentPath & "xslProduct")
            If Len(imp.TextProductDirXsl.Text) <= 0 Then imp.TextProductDirXsl.Text = imp.LabelDirectoryData.Text
            imp.CheckAddCategory.Checked = Me.GetElementBooleanPath(tmpXmlParentPath & "Categories", imp.CheckAddCategory.Checked)
            Me.AcceptToAddDirectory = imp.CheckAddCategory.Checked
            imp.TextContactCategory.Text = Me.GetCategories("Contact")
            ' Default category lists, joined with semicolons, are offered only when
            ' addDefaultCategory is set and nothing is stored yet for that root.
            If Len(imp.TextContactCategory.Text) <= 0 And addDefaultCategory Then
                imp.TextContactCategory.Text = ListToString(AddressBookMgnt.GetDefaultContactCategories, ";")
            End If
            imp.TextCompanyCategory.Text = Me.GetCategories("Company")
            If Len(imp.TextCompanyCategory.Text) <= 0 And addDefaultCategory Then
                imp.TextCompanyCategory.Text = ListToString(AddressBookMgnt.GetDefaultCompanyCategories, ";")
            End If
            imp.TextInvoiceCategory.Text = Me.GetCategories("Invoice")
            If Len(imp.TextInvoiceCategory.Text) <= 0 And addDefaultCategory Then
                imp.TextInvoiceCategory.Text = ListToString(AddressBookMgnt.GetDefaultInvoiceCategories, ";")
            End If
            imp.TextProductCategory.Text = Me.GetCategories("Product")
            If Len(imp.TextProductCategory.Text) <= 0 And addDefaultCategory Then
                imp.TextProductCategory.Text = ListToString(AddressBookMgnt.GetDefaultProductCategories, ";")
            End If

            ' display default & personal histroy status
            imp.ListViewHistoryStatus.Items.Clear()
            ' The list is rebuilt from the default statuses, each row holding the default both as
            ' its text and as sub-item 1. Stored custom names replace the texts only when their
            ' count equals the number of defaults, looked up by the keys _0, _1 and so on; with
            ' any other count the defaults stay.
            For Each tmpStatus As String In HistoryView.GetDefaultHistoryStatus
                imp.ListViewHistoryStatus.Items.Add(tmpStatus).SubItems.Add(tmpStatus)
            Next
            Dim histoStatus As Dictionary(Of String, String) = Me.GetStatusHistoryList(False)
            If histoStatus IsNot Nothing AndAlso histoStatus.Count = imp.ListViewHistoryStatus.Items.Count Then
                For i As Integer = 0 To imp.ListViewHistoryStatus.Items.Count - 1
                    imp.ListViewHistoryStatus.Items.Item(i).Text = histoStatus.Item("_" & i.ToString)
                Next
            End If

            imp.ShowDialog()
            ' Everything below runs only on OK; label 2 of this class is the busy text while the
            ' properties are written.
            If imp.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Me.AutoFileLoading = False
                Busy(GetClassLabel(Me.InfoLabel, 2))
                ' -------------------
                ' Properties
                ' -------------------
                Dim tmpXmlFile As String = Nothing
                Dim tmpFile As String = Nothing
                Dim tmpPwd As String = Nothing
                Me.SetElementValue(tmpXmlParentPath & "Title", imp.PropertyTitle.Text, True)
                Me.SetElementValue(tmpXmlParentPath & "Notes", imp.PropertyNotes.Text, True)
                ' With the backup option off, the working folder becomes the data folder plus
                ' Backup but the element is cleared. PushBackupValue then rereads preferences: an
                ' empty Backup element lets the BackupFolder preference replace that working
                ' folder, while a filled one keeps the chosen folder. The result reaches every
                ' open store.
                If imp.PropertyBackupOn.Checked Then
                    Me.backupFolderTarget = imp.BackupFolderText.Text
                    Me.SetElementValue(tmpXmlParentPath & "Backup", Me.backupFolderTarget, True)
                Else
                    Me.backupFolderTarget = Me.theDataDir & "Backup"
                    Me.SetElementValue(tmpXmlParentPath & "Backup", Nothing, True)
                End If
                logIt("Set Backup folder to: " & Me.backupFolderTarget)
                Me.PushBackupValue() ' Set default backup values to databases
                ' Set address book password
                If imp.PropertyPasswordOn.Checked Then
                    ' The new password is held as text in PasswordValue and stored encrypted with
                    ' GenericCrypt; unticking the option clears both. tmpPwd below is the password
                    ' as it stood when the dialog opened.
                    Me.PasswordValue = imp.PropertyPasswordValue.Text
                    Me.SetElementValue(tmpXmlParentPath & "Password", GenericCrypt(Me.PasswordValue, , , Me.logActivity), True)
                Else
                    Me.PasswordValue = Nothing
                    Me.SetElementValue(tmpXmlParentPath & "Password", Nothing, True)
                End If
                tmpPwd = imp.PropertyPasswordValue.Tag.ToString
                ' =====================
                ' Set Postal Code Data
                ' =====================
                If Not Me.thePostalCode Is Nothing Then
                    ' The zip code count is written from the store still open, before any change
                    ' of file below.
                    If Not Me.thePostalCode.ZipList Is Nothing Then
                        Me.SetAttribute(tmpXmlParentPath & "Zipcode", "count", Me.thePostalCode.ZipList.Count.ToString)
                    Else
                        Me.SetAttribute(tmpXmlParentPath & "Zipcode", "count", "0")
                    End If
                End If
                ' Pattern used for each store: a changed path opens a new store with the password
                ' from before the dialog; a file outside the data folder may be copied in after
                ' confirmation, keeping the original path if the copy fails; then a changed
                ' password makes the store drop its password and save itself under the new one.
                ' Paths and passwords are compared as VB strings, where Nothing equals an empty
                ' string.
                If Len(imp.TextZipcodFile.Text) > 0 Then
                    tmpXmlFile = Nothing
                    tmpFile = CStr(imp.TextZipcodFile.Tag)
                    If Not Me.thePostalCode Is Nothing Then tmpXmlFile = Me.thePostalCode.theXmlFile
                    ' For the zip code store the busy text shows the path of the store still open,
                    ' while the other stores show the newly selected file.
                    Busy(GetClassLabel(Me.InfoLabel, 2) & " " & imp.LabelZipcod.Text & " " & tmpXmlFile)
                    If tmpFile <> tmpXmlFile Then ' Change of contacts file
                        ' Search if file exist in AddressBook folder
                        If Me.theDataDir <> FileSystemLib.CheckPath(Path.GetDirectoryName(tmpFile)) Then
                            ' The data folder and the chosen file's folder are both passed through
                            ' CheckPath before comparing, so a file already in the data folder is
                            ' used in place without a question. Message 40, the file, message 41
                            ' and the data folder make up the question, with message 42 as its
                            ' title.
                            If DialogTrueFalse(GetMessage(40) & Chr(13) & Chr(10) & tmpFile & Chr(13) & Chr(10) & Chr(13) & Chr(10) & GetMessage(41) & Chr(13) & Chr(10) & Me.theDataDir, GetMessage(42)) Then
                                ' On Yes the target is the data folder plus the original file
                                ' name; the following lines fall back to the original path when
                                ' CopyTheFile fails.
                                tmpFile = Me.theDataDir & Path.GetFileName(tmpFile)
                                If Not CopyTheFile(CStr(imp.TextZipcodFile.Tag), tmpFile, True,, "sav") Then
                                    tmpFile = CStr(imp.TextZipcodFile.Tag)
                                    logIt("Unable to copy zipcode file to database folder.")
                                End If
                            End If
                        End If
                        Me.SetElementValue(tmpXmlParentPath & "Zipcode", tmpFile, True)
                        ' The new store is opened with tmpPwd, the password from before the
                        ' dialog, because a changed password is applied only in the next step.
                        If Not Me.NewPostalCodeDB(tmpFile, tmpPwd) Then
                            logIt("Unable to allocate new Zipcode object database.")
                        End If
                    End If
                    ' Password change: SetPassword(Nothing) comes first, then the store is written
                    ' with the new password, which is Nothing when protection was turned off. Zip
                    ' codes are written to tmpFile with Write, while the other stores use Save.
                    If Me.PasswordValue <> tmpPwd Then ' Change of password
                        If Not Me.thePostalCode Is Nothing Then
                            Me.thePostalCode.SetPassword(Nothing)
                            If Not Me.thePostalCode.Write(tmpFile, Me.PasswordValue) Then
                                AddError(Me.InfoLabel & "- saving Postal Code DB operation failed." & "|" & tmpFile)
                            End If
                        Else ' just change the password of the file saved on disk
                            logIt("Unable to change password of Postal Code object database.")
                        End If
                    End If
                Else
                    ' An empty file box drops the store for this session and removes its path from
                    ' the properties; the file on disk is not deleted here.
                    Me.thePostalCode = Nothing
                    Me.SetElementValue(tmpXmlParentPath & "Zipcode", Nothing, True)
                End If
                ' ==========================
                ' Set Contact Database Data
                ' ==========================
                If Len(imp.TextContactFile.Text) > 0 Then
                    ' Contacts follow the zip code steps, with message 43 as the title of the copy
                    ' question.
                    tmpXmlFile = Nothing
                    tmpFile = CStr(imp.TextContactFile.Tag)
                    If Not Me.theContacts Is Nothing Then tmpXmlFile = Me.theContacts.theXmlFile
                    Busy(GetClassLabel(Me.InfoLabel, 2) & " " & imp.LabelContact.Text & " " & tmpFile)
                    If tmpFile <> tmpXmlFile Then ' Change of contacts file
                        ' Search if file exist in AddressBook folder
                        If Me.theDataDir <> FileSystemLib.CheckPath(Path.GetDirectoryName(tmpFile)) Then
                            If DialogTrueFalse(GetMessage(40) & Chr(13) & Chr(10) & tmpFile & Chr(13) & Chr(10) & Chr(13) & Chr(10) & GetMessage(41) & Chr(13) & Chr(10) & Me.theDataDir, GetMessage(43)) Then
                                tmpFile = Me.theDataDir & Path.GetFileName(tmpFile)
                                If Not CopyTheFile(CStr(imp.TextContactFile.Tag), tmpFile, True,, "sav") Then
                                    tmpFile = CStr(imp.TextContactFile.Tag)
                                    logIt("Unable to copy contacts file to database folder.")
                                End If
                            End If
                        End If
                        Me.SetElementValue(tmpXmlParentPath & "Contact", tmpFile, True)
                        If Not Me.NewContactDB(tmpFile, tmpPwd) Then
                            logIt("Unable to allocate new Contact object database.")
                        End If
                    End If
                    If Me.PasswordValue <> tmpPwd Then ' Change of password
                        If Not Me.theContacts Is Nothing Then
                            Me.theContacts.SetPassword(Nothing)
                            If Not Me.theContacts.Save(Me.PasswordValue) Then
                                AddError(Me.InfoLabel & "- saving contact DB operation failed." & "|" & tmpFile)
                            End If
                        Else ' just change the password of the file saved on disk
                            logIt("Unable to change password of Contact object database.")
                        End If
                    End If
                Else
                    Me.theContacts = Nothing
                    Me.SetElementValue(tmpXmlParentPath & "Contact", Nothing, True)
                End If
                ' =============================
                ' Set Company Database Data
                ' =============================
                If Len(imp.TextCompanyFile.Text) > 0 Then
                    ' Companies follow the same steps, with message 44 as the title of the copy
                    ' question.
                    tmpXmlFile = Nothing
                    tmpFile = CStr(imp.TextCompanyFile.Tag)
                    If Not Me.theCompanies Is Nothing Then tmpXmlFile = Me.theCompanies.theXmlFile
                    Busy(GetClassLabel(Me.InfoLabel, 2) & " " & imp.LabelCompany.Text & " " & tmpFile)
                    If tmpFile <> tmpXmlFile Then ' Change of companies file
                        ' Search if file exist in AddressBook folder
                        If Me.theDataDir <> FileSystemLib.CheckPath(Path.GetDirectoryName(tmpFile)) Then
                            If DialogTrueFalse(GetMessage(40) & Chr(13) & Chr(10) & tmpFile & Chr(13) & Chr(10) & Chr(13) & Chr(10) & GetMessage(41) & Chr(13) & Chr(10) & Me.theDataDir, GetMessage(44)) Then
                                tmpFile = Me.theDataDir & Path.GetFileName(tmpFile)
                                If Not CopyTheFile(CStr(imp.TextCompanyFile.Tag), tmpFile, True,, "sav") Then
                                    tmpFile = CStr(imp.TextCompanyFile.Tag)
                                    logIt("Unable to copy companies file to database folder.")
                                End If
                            End If
                        End If
                        Me.SetElementValue(tmpXmlParentPath & "Company", tmpFile, True)
                        If Not Me.NewCompanyDB(tmpFile, tmpPwd) Then
                            logIt("Unable to allocate new Company object database.")
                        End If
                    End If
                    If Me.PasswordValue <> tmpPwd Then ' Change of password
                        If Not Me.theCompanies Is Nothing Then
                            Me.theCompanies.SetPassword(Nothing)
                            If Not Me.theCompanies.Save(Me.PasswordValue) Then
                                AddError(Me.InfoLabel & "- saving company DB operation failed." & "|" & tmpFile)
                            End If
                        Else ' just change the password of the file saved on disk
                            logIt("Unable to change password of Company object database.")
                        End If
                    End If
                Else
                    Me.theCompanies = Nothing
                    Me.SetElementValue(tmpXmlParentPath & "Company", Nothing, True)
                End If
                ' ===========================
                ' Set Invoice Database Data
                ' ===========================
                If Len(imp.TextInvoiceFile.Text) > 0 Then
                    ' Invoices follow the same steps; theBills is set to Nothing when the box is
                    ' empty.
                    tmpXmlFile = Nothing
                    tmpFile = CStr(imp.TextInvoiceFile.Tag)
                    If Not Me.theBills Is Nothing Then tmpXmlFile = Me.theBills.theXmlFile
                    Busy(GetClassLabel(Me.InfoLabel, 2) & " " & imp.LabelInvoice.Text & " " & tmpFile)
                    If tmpFile <> tmpXmlFile Then ' Change of Invoice file
                        ' Search if file exist in AddressBook folder
                        If Me.theDataDir <> FileSystemLib.CheckPath(Path.GetDirectoryName(tmpFile)) Then
                            If DialogTrueFalse(GetMessage(40) & Chr(13) & Chr(10) & tmpFile & Chr(13) & Chr(10) & Chr(13) & Chr(10) & GetMessage(41) & Chr(13) & Chr(10) & Me.theDataDir, GetMessage(44)) Then
                                tmpFile = Me.theDataDir & Path.GetFileName(tmpFile)
                                If Not CopyTheFile(CStr(imp.TextInvoiceFile.Tag), tmpFile, True,, "sav") Then
                                    tmpFile = CStr(imp.TextInvoiceFile.Tag)
                                    logIt("Unable to copy Invoice file to database folder.")
                                End If
                            End If
                        End If
                        Me.SetElementValue(tmpXmlParentPath & "Invoice", tmpFile, True)
                        If Not Me.NewInvoiceDB(tmpFile, tmpPwd) Then
                            logIt("Unable to allocate new Invoice object database.")
                        End If
                    End If
                    If Me.PasswordValue <> tmpPwd Then ' Change of password
                        If Not Me.theBills Is Nothing Then
                            Me.theBills.SetPassword(Nothing)
                            If Not Me.theBills.Save(Me.PasswordValue) Then
                                AddError(Me.InfoLabel & "- saving invoice DB operation failed." & "|" & tmpFile)
                            End If
                        Else ' just change the password of the file saved on disk
                            logIt("Unable to change password of Invoice object database.")
                        End If
                    End If
                Else
                    Me.theBills = Nothing
                    Me.SetElementValue(tmpXmlParentPath & "Invoice", Nothing, True)
                End If
                ' ==========================
                ' Set Product Database Data
                ' ==========================
                If Len(imp.TextProductFile.Text) > 0 Then
                    ' Products are the last store handled; the prospect store has no file box in
                    ' this dialog and is left as it is.
                    tmpXmlFile = Nothing
                    tmpFile = CStr(imp.TextProductFile.Tag)
                    If Not Me.theProducts Is Nothing Then tmpXmlFile = Me.theProducts.theXmlFile
                    Busy(GetClassLabel(Me.InfoLabel, 2) & " " & imp.LabelProduct.Text & " " & tmpFile)
                    If tmpFile <> tmpXmlFile Then ' Change of Product file
                        ' Search if file exist in AddressBook folder
                        If Me.theDataDir <> FileSystemLib.CheckPath(Path.GetDirectoryName(tmpFile)) Then
                            If DialogTrueFalse(GetMessage(40) & Chr(13) & Chr(10) & tmpFile & Chr(13) & Chr(10) & Chr(13) & Chr(10) & GetMessage(41) & Chr(13) & Chr(10) & Me.theDataDir, GetMessage(44)) Then
                                tmpFile = Me.theDataDir & Path.GetFileName(tmpFile)
                                If Not CopyTheFile(CStr(imp.TextProductFile.Tag), tmpFile, True,, "sav") Then
                                    tmpFile = CStr(imp.TextProductFile.Tag)
                                    logIt("Unable to copy product file to database folder.")
                                End If
                            End If
                        End If
                        Me.SetElementValue(tmpXmlParentPath & "Product", tmpFile, True)
                        If Not Me.NewProductDB(tmpFile, tmpPwd) Then
                            logIt("Unable to allocate new Product object database.")
                        End If
                    End If
                    If Me.PasswordValue <> tmpPwd Then ' Change of password
                        If Not Me.theProducts Is Nothing Then
                            Me.theProducts.SetPassword(Nothing)
                            If Not Me.theProducts.Save(Me.PasswordValue) Then
                                AddError(Me.InfoLabel & "- saving Product DB operation failed." & "|" & tmpFile)
                            End If
                        Else ' just change the password of the file saved on disk
                            logIt("Unable to change password of Product object database.")
                        End If
                    End If
                Else
                    Me.theProducts = Nothing
                    Me.SetElementValue(tmpXmlParentPath & "Product", Nothing, True)
                End If
                ' -------------------
                ' Other operation
                ' -------------------
                Busy(GetClassLabel(Me.InfoLabel, 2))
                ' Counts are refreshed without recordIt, so CheckRecordCount does not save; the
                ' single SaveDB at the end writes the counts together with the other properties.
                CheckRecordCount()
                ' The xsl flag is stored as the text True or False, which the GetXsl methods turn
                ' back into a Boolean with CBool. XSL file paths are written only when the form's
                ' Tag holds one, so a Nothing Tag leaves any stored path in place.
                Me.SetElementValue(tmpXmlParentPath & "xsl", imp.SelectXslFile.Checked.ToString, True)
                If Not imp.TextContactFileXsl.Tag Is Nothing Then
                    Me.SetElementValue(tmpXmlParentPath & "Contactxsl", imp.TextContactFileXsl.Tag.ToString, True)
                End If
                Me.SetElementValue(tmpXmlParentPath & "xslContact", imp.TextContactDirXsl.Text, True)
                If Not imp.TextCompanyFileXsl.Tag Is Nothing Then
                    Me.SetElementValue(tmpXmlParentPath & "Companyxsl", imp.TextCompanyFileXsl.Tag.ToString, True)
                End If
                Me.SetElementValue(tmpXmlParentPath & "xslCompany", imp.TextCompanyDirXsl.Text, True)
                If Not imp.TextInvoiceFileXsl.Tag Is Nothing Then
                    Me.SetElementValue(tmpXmlParentPath & "Invoicexsl", imp.TextInvoiceFileXsl.Tag.ToString, True)
                End If
                Me.SetElementValue(tmpXmlParentPath & "xslInvoice", imp.TextInvoiceDirXsl.Text, True)
                If Not imp.TextProductFileXsl.Tag Is Nothing Then
                    Me.SetElementValue(tmpXmlParentPath & "Productxsl", imp.TextProductFileXsl.Tag.ToString, True)
                End If
                Me.SetElementValue(tmpXmlParentPath & "xslProduct", imp.TextProductDirXsl.Text, True)
                ' Categories
                Me.AcceptToAddDirectory = imp.CheckAddCategory.Checked
                ' The category flag is stored as True or False text, read back by
                ' GetElementBooleanPath in SetDatabaseDirectory and Display; each category list is
                ' stored as the text in its box.
                Me.SetElementValue(tmpXmlParentPath & "Categories", Me.AcceptToAddDirectory.ToString, True)
                Me.SetElementValue(tmpXmlParentPath & "ContactCategory", imp.TextContactCategory.Text, True)
                Me.SetElementValue(tmpXmlParentPath & "CompanyCategory", imp.TextCompanyCategory.Text, True)
                Me.SetElementValue(tmpXmlParentPath & "InvoiceCategory", imp.TextInvoiceCategory.Text, True)
                Me.SetElementValue(tmpXmlParentPath & "ProductCategory", imp.TextProductCategory.Text, True)

                ' Save personal history status
                If histoStatus IsNot Nothing Then
                    ' The dictionary read before the dialog is reused, or a new one is made. Keys
                    ' are the row indexes as text, and any blank row falls back to the default
                    ' status held in sub-item 1, so a row cleared in the dialog is saved as its
                    ' default text.
                    histoStatus.Clear()
                Else
                    histoStatus = New Dictionary(Of String, String)
                End If
                For i As Integer = 0 To imp.ListViewHistoryStatus.Items.Count - 1
                    If Len(imp.ListViewHistoryStatus.Items.Item(i).Text) <= 0 Then
                        imp.ListViewHistoryStatus.Items.Item(i).Text = imp.ListViewHistoryStatus.Items.Item(i).SubItems.Item(1).Text
                    End If
                    histoStatus.Add(i.ToString, imp.ListViewHistoryStatus.Items.Item(i).Text)
                Next
                ' A failed list write is recorded but does not stop the SaveDB below.
                If Not Me.SetValueList(tmpXmlParentPath & "HistoryStatus", histoStatus) Then
                    AddError(Me.InfoLabel & "- saving history status list operation failed." & "|" & tmpXmlParentPath & "HistoryStatus")
                End If
                ' Save info into address book xml file
                If Not Me.SaveDB(Me.PasswordValue) Then
                    AddError(Me.InfoLabel & "- recording address book properties operation failed.")
                End If
                ' True is returned after OK even when the save or a store change recorded an
                ' error, since those failures are logged or recorded rather than thrown.
                retBool = True
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- displaying address book properties operation failed." & "|" & ex.Message)
        Finally
            ' Dispose runs on every path, including after an exception, and NotBusy clears the
            ' busy state set at the start and updated during the saves.
            If Not imp Is Nothing Then imp.Dispose()
            imp = Nothing
            NotBusy()
        End Try
        Return retBool
    End Function

    Public Function SetLicenseToProperties(ByVal value1 As String, ByVal value2 As String) As Boolean
        Dim retBool As Boolean = False
        Dim tmpXmlParentPath As String
        Try
            tmpXmlParentPath = CheckXmlPath("/Root/AddressBook")
            Me.SetElementValue(tmpXmlParentPath & "LicenceLabel" & 1, If(Len(value1) <= 0 And Len(value2) <= 0, "Shareware", value1), True)
            Me.SetElementValue(tmpXmlParentPath & "LicenceLabel" & 2, value2, True)
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- saving license values to properties operation failed." & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Refreshes the count attribute of contacts, companies, invoices, prospects and products from
    ''' their live counters and returns the /Root/AddressBook node as an XML string, without saving.
    ''' A store whose counter collection is empty gets 0; a store that is not open keeps its old
    ''' attribute; zip codes are not refreshed here. Returns Nothing if the node is absent or an
    ''' error occurs.
    ''' </summary>
    Public Function GetXmlProperties() As String
        Dim retStr As String = Nothing
        Dim tmpXmlParentPath As String
        Dim tmpXmlNode As XmlNode
        Try
            tmpXmlParentPath = CheckXmlPath("/Root/AddressBook")
            If Not Me.theContacts Is Nothing AndAlso Not Me.theContacts.theCounters Is Nothing Then
                If Me.theContacts.theCounters.Count > 0 Then
                    Me.SetAttribute(tmpXmlParentPath & "Contact", "count", Me.theContacts.theCounters("Contacts").ToString)
                Else
                    Me.SetAttribute(tmpXmlParentPath & "Contact", "count", "0")
                End If
            End If
            If Not Me.theCompanies Is Nothing AndAlso Not Me.theCompanies.theCounters Is Nothing Then
                If Me.theCompanies.theCounters.Count > 0 Then
                    Me.SetAttribute(tmpXmlParentPath & "Company", "count", Me.theCompanies.theCounters("Companies").ToString)
                Else
                    Me.SetAttribute(tmpXmlParentPath & "Company", "count", "0")
                End If
            End If
            If Not Me.theBills Is Nothing AndAlso Not Me.theBills.theCounters Is Nothing Then
                If Me.theBills.theCounters.Count > 0 Then
                    Me.SetAttribute(tmpXmlParentPath & "Invoice", "count", Me.theBills.theCounters("Invoices").ToString)
                Else
                    Me.SetAttribute(tmpXmlParentPath & "Invoice", "count", "0")
                End If
            End If
            If Not Me.theProspects Is Nothing AndAlso Not Me.theProspects.theCounters Is Nothing Then
                If Me.theProspects.theCounters.Count > 0 Then
                    Me.SetAttribute(tmpXmlParentPath & "Prospect", "count", Me.theProspects.theCounters("Prospects").ToString)
                Else
                    Me.SetAttribute(tmpXmlParentPath & "Prospect", "count", "0")
                End If
            End If
            If Not Me.theProducts Is Nothing AndAlso Not Me.theProducts.theCounters Is Nothing Then
                If Me.theProducts.theCounters.Count > 0 Then
                    Me.SetAttribute(tmpXmlParentPath & "Product", "count", Me.theProducts.theCounters("Products").ToString)
                Else
                    Me.SetAttribute(tmpXmlParentPath & "Product", "count", "0")
                End If
            End If
            tmpXmlNode = Me.theXmlDoc.SelectSingleNode("/Root/AddressBook")
            If tmpXmlNode IsNot Nothing Then
                retStr = tmpXmlNode.OuterXml
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting property values operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Reads the custom history status names from the HistoryStatus list. When none can be read,
    ''' getDefaultList True returns the default statuses keyed _0, _1 and so on, while False returns
    ''' Nothing, which is how Display tells a stored list from none. On an exception the error is
    ''' recorded and the dictionary is returned as filled so far.
    ''' </summary>
    Public Function GetStatusHistoryList(Optional ByVal getDefaultList As Boolean = True) As Dictionary(Of String, String)
        Dim retList As Dictionary(Of String, String) = Nothing
        Try
            retList = New Dictionary(Of String, String)
            If Not Me.GetValueList(CheckXmlPath("/Root/AddressBook") & "HistoryStatus", retList) Then
                logIt("Unable to get history status list from the properties.")
                If getDefaultList Then
                    ' The defaults are read from index 1 up to Count and each is stored under the
                    ' zero-based key, so default item 1 becomes _0; five defaults give the keys _0
                    ' to _4.
                    For i As Integer = 1 To HistoryView.GetDefaultHistoryStatus.Count
                        retList.Add("_" & CStr(i - 1), HistoryView.GetDefaultHistoryStatus.Item(i).ToString)
                    Next
                Else
                    retList = Nothing
                End If
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting history status list from properties operation failed." & "|" & ex.Message)
        End Try
        Return retList
    End Function

    ''' <summary>
    ''' Chooses the XSL file for contacts, starting from the Contactxsl element. If the xsl flag is
    ''' False or absent, the xslContact folder is searched first for the language-suffixed name and
    ''' then for Contact.xsl, and a hit returns at once. Otherwise, or when neither is found, the
    ''' stored file is kept if it exists, else the suffixed name in the data folder is used if it
    ''' exists. The result may name a file that does not exist; CheckXslContact handles that case.
    ''' </summary>
    Public Function GetXslContact() As String
        Dim retStr As String = "Contact.xsl"
        Dim aBoolean As Boolean = False
        Dim tmpStr As String
        Dim tmpXmlParentPath As String
        Dim tmpFileTranslate As String
        Try
            ' Get Xsl file
            tmpXmlParentPath = CheckXmlPath("/Root/AddressBook")
            ' Label 1 of this class is the suffix registered in SetDefaultLabels, so with English
            ' active the name is Contact-EN.xsl and with French Contact-FR.xsl.
            tmpFileTranslate = "Contact" & GetClassLabel("AddressBook", 1) & ".xsl"
            retStr = Me.GetElementValuePath(tmpXmlParentPath & "Contactxsl")
            tmpStr = Me.GetElementValuePath(tmpXmlParentPath & "xsl")
            ' CBool accepts the True and False text written by Display; any other non-empty text
            ' throws, and the catch returns retStr as it stands, here the Contactxsl element
            ' value.
            If Len(tmpStr) > 0 Then aBoolean = CBool(tmpStr)
            If Not aBoolean Then
                ' Example: xslContact set to D:\Views with English active tries the suffixed
                ' Contact-EN.xsl in that folder, then Contact.xsl in it.
                tmpStr = CheckPath(Me.GetElementValuePath(tmpXmlParentPath & "xslContact"))
                If File.Exists(tmpStr & tmpFileTranslate) Then
                    retStr = tmpStr & tmpFileTranslate
                    Exit Try
                ElseIf File.Exists(tmpStr & "Contact.xsl") Then
                    retStr = tmpStr & "Contact.xsl"
                    Exit Try
                End If
            End If
            ' Check if the file Xsl file exist on disk
            If Not File.Exists(retStr) Then
                ' Reached when the flag is set or the folder held neither file: a missing
                ' configured file is replaced by the suffixed name in the data folder when that
                ' exists, otherwise the missing path is returned unchanged.
                tmpFileTranslate = CheckPath(Me.theDataDir) & tmpFileTranslate
                If File.Exists(tmpFileTranslate) Then
                    retStr = tmpFileTranslate
                End If
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting Xsl Contact file operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Returns an XSL path for contacts that exists on disk, or Nothing when every fallback fails.
    ''' Order: the GetXslContact result, Contact.xsl in the data folder, Contact.xsl in its xsl
    ''' subfolder, the language-suffixed name in the application startup folder, then that name in
    ''' the startup folder's xsl subfolder. Each miss is logged, and reaching the startup folder
    ''' also records an error even when a later step succeeds.
    ''' </summary>
    Public Function CheckXslContact() As String
        Dim retStr As String = Nothing
        Dim tmpPath As String
        Dim tmpFile As String
        Dim tmpFileTranslate As String
        Try
            ' Check if the file Xsl file exist on disk
            tmpFile = Me.GetXslContact()
            If Not File.Exists(tmpFile) Then
                logIt(Me.InfoLabel & "- default XSL Contact file does not exist. Please ckeck value from Contact Tray: " & tmpFile)
                ' Try to find Xsl file into application folder & sub folders
                tmpFile = Me.theDataDir & Path.GetFileName("Contact.xsl")
                ' Path.GetFileName on a bare name returns it unchanged, so the candidate just
                ' formed is the data folder plus Contact.xsl.
                If Not File.Exists(tmpFile) Then
                    logIt(Me.InfoLabel & "- XSL Contact file does not exist. Trying to find it in: " & Me.theDataDir & "xsl")
                    tmpFile = FileSystemLib.CheckPath(Me.theDataDir & "xsl") & Path.GetFileName("Contact.xsl")
                End If
                If Not File.Exists(tmpFile) Then
                    AddError(Me.InfoLabel & "- XSL Contact file does not exist on main data folder and sub XSL folder." & "|" & Me.theDataDir)
                    tmpPath = FileSystemLib.CheckPath(Application.StartupPath)
                    tmpFileTranslate = "Contact" & GetClassLabel("AddressBook", 1) & ".xsl"
                    tmpFile = tmpPath & tmpFileTranslate
                    If Not File.Exists(tmpFile) Then
                        logIt(Me.InfoLabel & "- XSL Contact file does not exist. Trying to find it in: " & tmpPath)
                        tmpFile = FileSystemLib.CheckPath(tmpPath & "xsl") & tmpFileTranslate
                        If Not File.Exists(tmpFile) Then
                            AddError(Me.InfoLabel & "- unable to build Contact view, XSL file does not exist. Please check your preferences." & "|" & Me.theDataDir)
                            Exit Try
                        Else
                            logIt(Me.InfoLabel & "- Using XSL Contact file from other folder: " & tmpFile)
                        End If
                    Else
                        logIt(Me.InfoLabel & "- Using XSL Contact file from application folder: " & tmpFile)
                    End If
                Else
                    logIt(Me.InfoLabel & "- Using XSL Contact file from main data folder: " & tmpFile)
                End If
            End If
            retStr = tmpFile
        Catch ex As Exception
            AddError(Me.InfoLabel & "- checking Xsl Contact file operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Renders one contact as HTML. theId must be numeric and the contact store open. If XslFile
    ''' does not exist, for example the bare default name relative to the working folder, the path
    ''' from CheckXslContact is used instead. The store writes the record to ContactNode.xml in the
    ''' data folder, with Image.png as the image name, and that file is transformed with the XSL.
    ''' Returns Nothing on any failure.
    ''' </summary>
    Public Function GetHtmlFromXmlContact(ByVal theId As String, Optional ByVal XslFile As String = "Contact.xsl", Optional ByVal displayPrivate As Boolean = True) As String
        Dim retStr As String = Nothing
        Dim theXmlDataFile As String
        Dim tmpXslFile As String
        Dim tmpImagesChart As String
        Try
            ' CLng below is reached only after IsNumeric passed, so an id of 12 is rendered while
            ' a non-numeric id is only logged.
            If IsNumeric(theId) And Not Me.theContacts Is Nothing Then
                theXmlDataFile = "ContactNode.xml"
                tmpXslFile = XslFile
                tmpImagesChart = "Image.png"
                If Not File.Exists(tmpXslFile) Then
                    tmpXslFile = Me.CheckXslContact()
                    ' In VB, comparing a string with = Nothing is also true for an empty string,
                    ' so an empty path from CheckXslContact counts as no file.
                    If tmpXslFile = Nothing Then
                        AddError(Me.InfoLabel & "- unable to build contact view without XSL file.")
                        Exit Try
                    End If
                End If
                If Me.theContacts.DisplayXml(CLng(theId), Me.theDataDir, theXmlDataFile, tmpImagesChart, displayPrivate) Then
                    ' GetFromXSLTfile reads the node file from the data folder, the same folder
                    ' and name DisplayXml was given to write it.
                    retStr = GetFromXSLTfile(Me.theDataDir & theXmlDataFile, tmpXslFile)
                Else
                    logIt("Unable to display contact data, may be Id is wrong: " & theId)
                End If
            Else
                logIt("Unable to get Xml contact data, Id access operation failed: " & theId)
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting Html content from Xml contact object operation failed: " & theId & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Company version of GetXslContact, using the Companyxsl file, the xsl flag and the xslCompany
    ''' folder, and trying the suffixed name before Company.xsl in the same order.
    ''' </summary>
    Public Function GetXslCompany() As String
        Dim retStr As String = "Company.xsl"
        Dim aBoolean As Boolean = False
        Dim tmpStr As String
        Dim tmpXmlParentPath As String
        Dim tmpFileTranslate As String
        Try
            ' Get Xsl file
            tmpXmlParentPath = CheckXmlPath("/Root/AddressBook")
            ' With French active the suffixed name is Company-FR.xsl, with English Company-EN.xsl.
            tmpFileTranslate = "Company" & GetClassLabel("AddressBook", 1) & ".xsl"
            retStr = Me.GetElementValuePath(tmpXmlParentPath & "Companyxsl")
            tmpStr = Me.GetElementValuePath(tmpXmlParentPath & "xsl")
            If Len(tmpStr) > 0 Then aBoolean = CBool(tmpStr)
            If Not aBoolean Then
                tmpStr = CheckPath(Me.GetElementValuePath(tmpXmlParentPath & "xslCompany"))
                If File.Exists(tmpStr & tmpFileTranslate) Then
                    retStr = tmpStr & tmpFileTranslate
                    Exit Try
                ElseIf File.Exists(tmpStr & "Company.xsl") Then
                    retStr = tmpStr & "Company.xsl"
                    Exit Try
                End If
            End If
            ' Check if the file Xsl file exist on disk
            If Not File.Exists(retStr) Then
                tmpFileTranslate = CheckPath(Me.theDataDir) & tmpFileTranslate
                If File.Exists(tmpFileTranslate) Then
                    retStr = tmpFileTranslate
                End If
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting Xsl Company file operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Same five-step fallback as CheckXslContact with Company names; returns Nothing when no
    ''' candidate exists.
    ''' </summary>
    Public Function CheckXslCompany() As String
        Dim retStr As String = Nothing
        Dim tmpPath As String
        Dim tmpFile As String
        Dim tmpFileTranslate As String
        Try
            ' Check if the file Xsl file exist on disk
            tmpFile = Me.GetXslCompany()
            If Not File.Exists(tmpFile) Then
                logIt(Me.InfoLabel & "- default XSL Company file does not exist. Please ckeck value from Contact Tray: " & tmpFile)
                ' Try to find Xsl file into application folder & sub folders
                tmpFile = Me.theDataDir & Path.GetFileName("Company.xsl")
                If Not File.Exists(tmpFile) Then
                    logIt(Me.InfoLabel & "- XSL Company file does not exist. Trying to find it in: " & Me.theDataDir & "xsl")
                    tmpFile = FileSystemLib.CheckPath(Me.theDataDir & "xsl") & Path.GetFileName("Company.xsl")
                End If
                If Not File.Exists(tmpFile) Then
                    AddError(Me.InfoLabel & "- XSL Company file does not exist on main data folder and sub XSL folder." & "|" & tmpFile)
                    tmpPath = FileSystemLib.CheckPath(Application.StartupPath)
                    tmpFileTranslate = "Company" & GetClassLabel("AddressBook", 1) & ".xsl"
                    tmpFile = tmpPath & tmpFileTranslate
                    If Not File.Exists(tmpFile) Then
                        logIt(Me.InfoLabel & "- XSL Company file does not exist. Trying to find it in: " & tmpPath)
                        tmpFile = FileSystemLib.CheckPath(tmpPath & "xsl") & tmpFileTranslate
                        If Not File.Exists(tmpFile) Then
                            AddError(Me.InfoLabel & "- unable to build Company view, XSL file does not exist. Please check your preferences." & "|" & Me.theDataDir)
                            Exit Try
                        Else
                            logIt(Me.InfoLabel & "- Using XSL Company file from other folder: " & tmpFile)
                        End If
                    Else
                        logIt(Me.InfoLabel & "- Using XSL Company file from application folder: " & tmpFile)
                    End If
                Else
                    logIt(Me.InfoLabel & "- Using XSL Company file from main data folder: " & tmpFile)
                End If
            End If
            retStr = tmpFile
        Catch ex As Exception
            AddError(Me.InfoLabel & "- checking Xsl Company file operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Renders a company through CompanyNode.xml in the data folder and the chosen XSL, with the
    ''' same guards as the contact version: a numeric id and an open company store.
    ''' </summary>
    Public Function GetHtmlFromXmlCompany(ByVal theId As String, Optional ByVal XslFile As String = "Company.xsl", Optional ByVal displayPrivate As Boolean = True) As String
        Dim retStr As String = Nothing
        Dim theXmlDataFile As String
        Dim tmpXslFile As String
        Dim tmpImagesChart As String
        Try
            If IsNumeric(theId) And Not Me.theCompanies Is Nothing Then
                theXmlDataFile = "CompanyNode.xml"
                tmpXslFile = XslFile
                tmpImagesChart = "Image.png"
                If Not File.Exists(tmpXslFile) Then
                    tmpXslFile = Me.CheckXslCompany()
                    If tmpXslFile = Nothing Then
                        AddError(Me.InfoLabel & "- unable to build company view without XSL file.")
                        Exit Try
                    End If
                End If
                If Me.theCompanies.DisplayXml(CLng(theId), Me.theDataDir, theXmlDataFile, tmpImagesChart, displayPrivate) Then
                    retStr = GetFromXSLTfile(Me.theDataDir & theXmlDataFile, tmpXslFile)
                Else
                    logIt("Unable to display company data, may be Id is wrong: " & theId)
                End If
            Else
                logIt("Unable to get Xml company data, Id access operation failed: " & theId)
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting Html content from Xml company object operation failed: " & theId & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Invoice version of GetXslContact, reading Invoicexsl, the xsl flag and the xslInvoice
    ''' folder.
    ''' </summary>
    Public Function GetXslInvoice() As String
        Dim retStr As String = "Invoice.xsl"
        Dim aBoolean As Boolean = False
        Dim tmpStr As String
        Dim tmpXmlParentPath As String
        Dim tmpFileTranslate As String
        Try
            ' Get Xsl file
            tmpXmlParentPath = CheckXmlPath("/Root/AddressBook")
            tmpFileTranslate = "Invoice" & GetClassLabel("AddressBook", 1) & ".xsl"
            retStr = Me.GetElementValuePath(tmpXmlParentPath & "Invoicexsl")
            tmpStr = Me.GetElementValuePath(tmpXmlParentPath & "xsl")
            If Len(tmpStr) > 0 Then aBoolean = CBool(tmpStr)
            If Not aBoolean Then
                tmpStr = CheckPath(Me.GetElementValuePath(tmpXmlParentPath & "xslInvoice"))
                If File.Exists(tmpStr & tmpFileTranslate) Then
                    retStr = tmpStr & tmpFileTranslate
                    Exit Try
                ElseIf File.Exists(tmpStr & "Invoice.xsl") Then
                    retStr = tmpStr & "Invoice.xsl"
                    Exit Try
                End If
            End If
            ' Check if the file Xsl file exist on disk
            If Not File.Exists(retStr) Then
                tmpFileTranslate = CheckPath(Me.theDataDir) & tmpFileTranslate
                If File.Exists(tmpFileTranslate) Then
                    retStr = tmpFileTranslate
                End If
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting Xsl Invoice file operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Same fallback chain for invoices: Invoice.xsl in the data folder and its xsl subfolder, then
    ''' the suffixed name in the startup folder and its xsl subfolder.
    ''' </summary>
    Public Function CheckXslInvoice() As String
        Dim retStr As String = Nothing
        Dim tmpPath As String
        Dim tmpFile As String
        Dim tmpFileTranslate As String
        Try
            ' Check if the file Xsl file exist on disk
            tmpFile = Me.GetXslInvoice()
            If Not File.Exists(tmpFile) Then
                logIt(Me.InfoLabel & "- default XSL Invoice file does not exist. Please ckeck value from Contact Tray: " & tmpFile)
                ' Try to find Xsl file into application folder & sub folders
                tmpFile = Me.theDataDir & Path.GetFileName("Invoice.xsl")
                If Not File.Exists(tmpFile) Then
                    logIt(Me.InfoLabel & "- XSL Invoice file does not exist. Trying to find it in: " & Me.theDataDir & "xsl")
                    tmpFile = FileSystemLib.CheckPath(Me.theDataDir & "xsl") & Path.GetFileName("Invoice.xsl")
                End If
                If Not File.Exists(tmpFile) Then
                    AddError(Me.InfoLabel & "- XSL Invoice file does not exist in main data folder and sub XSL folder." & "|" & tmpFile)
                    tmpPath = FileSystemLib.CheckPath(Application.StartupPath)
                    tmpFileTranslate = "Invoice" & GetClassLabel("AddressBook", 1) & ".xsl"
                    tmpFile = tmpPath & tmpFileTranslate
                    If Not File.Exists(tmpFile) Then
                        logIt(Me.InfoLabel & "- XSL Invoice file does not exist. Trying to find it in: " & tmpPath)
                        tmpFile = FileSystemLib.CheckPath(tmpPath & "xsl") & tmpFileTranslate
                        If Not File.Exists(tmpFile) Then
                            AddError(Me.InfoLabel & "- unable to build Invoice view, XSL file does not exist. Please check your preferences." & "|" & Me.theDataDir)
                            Exit Try
                        Else
                            logIt(Me.InfoLabel & "- Using XSL Invoice file from sub folder: " & tmpFile)
                        End If
                    Else
                        logIt(Me.InfoLabel & "- Using XSL Invoice file from application folder: " & tmpFile)
                    End If
                Else
                    logIt(Me.InfoLabel & "- Using XSL Invoice file from main data folder: " & tmpFile)
                End If
            End If
            retStr = tmpFile
        Catch ex As Exception
            AddError(Me.InfoLabel & "- checking Xsl Invoice file operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Invoice rendering passes an extra True to DisplayXml before displayPrivate, unlike the
    ''' contact, company and product versions; the record goes through InvoiceNode.xml in the data
    ''' folder.
    ''' </summary>
    Public Function GetHtmlFromXmlInvoice(ByVal theId As String, Optional ByVal XslFile As String = "Invoice.xsl", Optional ByVal displayPrivate As Boolean = True) As String
        Dim retStr As String = Nothing
        Dim theXmlDataFile As String
        Dim tmpXslFile As String
        Dim tmpImagesChart As String
        Try
            If IsNumeric(theId) And Not Me.theBills Is Nothing Then
                theXmlDataFile = "InvoiceNode.xml"
                tmpXslFile = XslFile
                tmpImagesChart = "Image.png"
                If Not File.Exists(tmpXslFile) Then
                    tmpXslFile = Me.CheckXslInvoice()
                    If tmpXslFile = Nothing Then
                        AddError(Me.InfoLabel & "- unable to build invoice view without XSL file.")
                        Exit Try
                    End If
                End If
                If Me.theBills.DisplayXml(CLng(theId), Me.theDataDir, theXmlDataFile, tmpImagesChart, True, displayPrivate) Then
                    retStr = GetFromXSLTfile(Me.theDataDir & theXmlDataFile, tmpXslFile)
                Else
                    logIt("Unable to display invoice data, may be Id is wrong: " & theId)
                End If
            Else
                logIt("Unable to get Xml invoice data, Id access operation failed: " & theId)
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting Html content from Xml invoice object operation failed: " & theId & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Product version of GetXslContact, with Productxsl, the xsl flag and the xslProduct folder.
    ''' </summary>
    Public Function GetXslProduct() As String
        Dim retStr As String = "Product.xsl"
        Dim aBoolean As Boolean = False
        Dim tmpStr As String
        Dim tmpXmlParentPath As String
        Dim tmpFileTranslate As String
        Try
            ' Get Xsl file
            tmpXmlParentPath = CheckXmlPath("/Root/AddressBook")
            tmpFileTranslate = "Product" & GetClassLabel("AddressBook", 1) & ".xsl"
            retStr = Me.GetElementValuePath(tmpXmlParentPath & "Productxsl")
            tmpStr = Me.GetElementValuePath(tmpXmlParentPath & "xsl")
            If Len(tmpStr) > 0 Then aBoolean = CBool(tmpStr)
            If Not aBoolean Then
                tmpStr = CheckPath(Me.GetElementValuePath(tmpXmlParentPath & "xslProduct"))
                If File.Exists(tmpStr & tmpFileTranslate) Then
                    retStr = tmpStr & tmpFileTranslate
                    Exit Try
                ElseIf File.Exists(tmpStr & "Product.xsl") Then
                    retStr = tmpStr & "Product.xsl"
                    Exit Try
                End If
            End If
            ' Check if the file Xsl file exist on disk
            If Not File.Exists(retStr) Then
                tmpFileTranslate = CheckPath(Me.theDataDir) & tmpFileTranslate
                If File.Exists(tmpFileTranslate) Then
                    retStr = tmpFileTranslate
                End If
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting Xsl Product file operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Same fallback chain for products, ending at the suffixed Product name in the startup
    ''' folder's xsl subfolder.
    ''' </summary>
    Public Function CheckXslProduct() As String
        Dim retStr As String = Nothing
        Dim tmpPath As String
        Dim tmpFile As String
        Dim tmpFileTranslate As String
        Try
            ' Check if the file Xsl file exist on disk
            tmpFile = Me.GetXslProduct()
            If Not File.Exists(tmpFile) Then
                logIt(Me.InfoLabel & "- default XSL Product file does not exist. Please, ckeck value from Contact Tray: " & tmpFile)
                ' Try to find Xsl file into application folder & sub folders
                tmpFile = Me.theDataDir & Path.GetFileName("Product.xsl")
                If Not File.Exists(tmpFile) Then
                    logIt(Me.InfoLabel & "- XSL Product file does not exist. Please, ckeck Contact Tray preferences: " & tmpFile)
                    tmpFile = FileSystemLib.CheckPath(Me.theDataDir & "xsl") & Path.GetFileName("Product.xsl")
                End If
                If Not File.Exists(tmpFile) Then
                    AddError(Me.InfoLabel & "- XSL Product file does not exist in main data folder and sub XSL folder." & "|" & tmpFile)
                    tmpPath = FileSystemLib.CheckPath(Application.StartupPath)
                    tmpFileTranslate = "Product" & GetClassLabel("AddressBook", 1) & ".xsl"
                    tmpFile = tmpPath & tmpFileTranslate
                    If Not File.Exists(tmpFile) Then
                        logIt(Me.InfoLabel & "- unable to find XSL Product file in other folder: " & tmpFile)
                        tmpFile = FileSystemLib.CheckPath(tmpPath & "xsl") & tmpFileTranslate
                        If Not File.Exists(tmpFile) Then
                            AddError(Me.InfoLabel & "- unable to build Product view. XSL file does not exist. Please check your preferences." & "|" & Me.theDataDir)
                            Exit Try
                        Else
                            logIt(Me.InfoLabel & "- Using XSL Product file from sub folder: " & tmpFile)
                        End If
                    Else
                        logIt(Me.InfoLabel & "- Using XSL Product file from application folder: " & tmpFile)
                    End If
                Else
                    logIt(Me.InfoLabel & "- Using XSL Product file from main data folder: " & tmpFile)
                End If
            End If
            retStr = tmpFile
        Catch ex As Exception
            AddError(Me.InfoLabel & "- checking Xsl Product file operation failed." & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Renders a product through ProductNode.xml in the data folder; needs a numeric id and an open
    ''' product store.
    ''' </summary>
    Public Function GetHtmlFromXmlProduct(ByVal theId As String, Optional ByVal XslFile As String = "Product.xsl", Optional ByVal displayPrivate As Boolean = True) As String
        Dim retStr As String = Nothing
        Dim theXmlDataFile As String
        Dim tmpXslFile As String
        Dim tmpImagesChart As String
        Try
            If IsNumeric(theId) And Not Me.theProducts Is Nothing Then
                theXmlDataFile = "ProductNode.xml"
                tmpXslFile = XslFile
                tmpImagesChart = "Image.png"
                If Not File.Exists(tmpXslFile) Then
                    tmpXslFile = Me.CheckXslProduct()
                    If tmpXslFile = Nothing Then
                        AddError(Me.InfoLabel & "- unable to build Product view without XSL file.")
                        Exit Try
                    End If
                End If
                If Me.theProducts.DisplayXml(CLng(theId), Me.theDataDir, theXmlDataFile, tmpImagesChart, displayPrivate) Then
                    retStr = GetFromXSLTfile(Me.theDataDir & theXmlDataFile, tmpXslFile)
                Else
                    logIt("Unable to display Product data, may be Id is wrong: " & theId)
                End If
            Else
                logIt("Unable to get Xml Product data, Id access operation failed: " & theId)
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting Html content from Xml Product object operation failed: " & theId & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Returns the semicolon-separated category text stored in the element named after the root
    ''' plus Category, for example ContactCategory; an empty root returns Nothing without reading.
    ''' </summary>
    Public Function GetCategories(ByVal theRootCategory As String) As String
        Dim retStr As String = Nothing
        Try
            If Len(theRootCategory) <= 0 Then Exit Try
            retStr = Me.GetElementValuePath(CheckXmlPath("/Root/AddressBook") & theRootCategory & "Category")
        Catch ex As Exception
            AddError(Me.InfoLabel & "- getting categories list operation failed: " & theRootCategory & "|" & ex.Message)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Adds one category to a root's list and saves, only when it is not already listed. Example:
    ''' stored A;B plus C becomes A;B;C; an empty list plus C becomes C; adding B changes nothing
    ''' and returns False. An empty root or category also returns False.
    ''' </summary>
    Public Function SetCategories(ByVal theRootCategory As String, ByVal newCategory As String) As Boolean
        Dim retBool As Boolean = False
        Dim tmpStr As String
        Try
            If Len(theRootCategory) <= 0 Or Len(newCategory) <= 0 Then
                Exit Try
            End If
            tmpStr = Me.GetCategories(theRootCategory)
            ' Split on an empty or Nothing string gives one empty entry, so a first category never
            ' matches it and is appended without a leading separator.
            If Not ListContainsString(Split(tmpStr, ";"), newCategory) Then
                tmpStr = tmpStr & If(Len(tmpStr) > 0, ";", Nothing) & newCategory
                retBool = Me.SaveCategories(theRootCategory, tmpStr)
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- setting categories list operation failed: " & theRootCategory & "\" & newCategory & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' List version: appends every non-empty entry not yet present and saves once, only if
    ''' something was added. Entries are checked against the growing text, so a duplicate inside
    ''' newCategories is added once. A Nothing list throws on Count, which is recorded and returns
    ''' False.
    ''' </summary>
    Public Function SetCategories(ByVal theRootCategory As String, ByVal newCategories As List(Of String)) As Boolean
        Dim retBool As Boolean = False
        Dim tmpStr As String
        Try
            If Len(theRootCategory) <= 0 Or newCategories.Count <= 0 Then
                Exit Try
            End If
            tmpStr = Me.GetCategories(theRootCategory)
            Dim tmpMakeChange As Boolean = False
            For Each theCat As String In newCategories
                If Len(theCat) > 0 AndAlso Not ListContainsString(Split(tmpStr, ";"), theCat) Then
                    tmpStr = tmpStr & If(Len(tmpStr) > 0, ";", Nothing) & theCat
                    tmpMakeChange = True
                End If
            Next
            If tmpMakeChange Then
                retBool = Me.SaveCategories(theRootCategory, tmpStr)
            End If
        Catch ex As Exception
            AddError(Me.InfoLabel & "- setting new categories list operation failed: " & theRootCategory & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' The element name is the given root plus "Category"; for example, "Invoice" writes
    ''' InvoiceCategory, and saves the properties file.
    ''' </summary>
    Public Function SaveCategories(ByVal theSubRootCategory As String, ByVal theCategories As String) As Boolean
        ' SaveDB runs only when the element write succeeds, because of AndAlso. It is called
        ' without a password, so the held one is kept; in read-only mode it writes nothing yet
        ' still returns True.
        Dim retBool As Boolean = False
        Try
            retBool = Me.SetElementValue(CheckXmlPath("/Root/AddressBook") & theSubRootCategory & "Category", theCategories, True) AndAlso Me.SaveDB()
        Catch ex As Exception
            AddError(Me.InfoLabel & "- saving categories list operation failed: " & theSubRootCategory & "|" & ex.Message)
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Imports an older address book document: checks its release, then walks its address_record
    ''' children, adding each as a contact or, when the contact import refuses it, as a company. The
    ''' two category lists go by reference to the record importers, and their final sizes are shown
    ''' in the result dialog. getId asks the importers to keep source ids, generating a new one
    ''' whenever the store's CheckUniqueId returns True. The contact store must be open, and the
    ''' company store too when getId is set or a record reaches the company importer.
    ''' </summary>
    Public Function ImportV2(ByVal v2XmlData As XmlDataMgnt.XmlMgnt, ByRef v2ContactCategories As List(Of String), ByRef v2CompanyCategories As List(Of String), Optional ByVal getId As Boolean = False) As Boolean
        Dim retBool As Boolean = False
        Dim tmpVersion As String()
        Dim tmpNodeV2 As XmlNode
        Dim tmpXmlNode As XmlNode
        Dim tmpContact As ClassContactView = Nothing
        Dim tmpCompany As ClassCompanyView = Nothing
        Dim tmpCounter As Integer = 0
        Dim tmpTitle As String
        Dim tmpXmlAttribute As XmlAttribute
        Dim theTimeTemps As String
        Dim tmpCountRecords As Integer
        Dim tmpContactCollect As Dictionary(Of String, String)
        Dim tmpCompanyCollect As Dictionary(Of String, String)
        Dim cptContact As Integer
        Dim cptCompany As Integer
        Dim tmpContactCategoryCount As Integer
        Dim tmpCompanyCategoryCount As Integer
        Try
            If v2XmlData Is Nothing Then Exit Try
            If v2XmlData.theXmlDoc Is Nothing Then Exit Try
            ' SelectSingleNode with address_book is a relative path from the document, so it finds
            ' only a top-level element of that name.
            tmpNodeV2 = v2XmlData.theXmlDoc.SelectSingleNode("address_book")
            If tmpNodeV2 Is Nothing Then
                logIt("Unable to import old release database, main Xml Node does not exist: address_book")
                Exit Try
            End If
            ' Check if it is the right release
            Dim tmpNodeReleaseParent As XmlNode
            tmpNodeReleaseParent = tmpNodeV2.SelectSingleNode("address_book_properties")
            ' A document without a release node is imported without a version check. The release
            ' text splits on dots: 2.0.80 gives major 2, minor 0, patch 80 and passes; any minor
            ' other than 0 fails; major 1 needs patch 28 or more, major 2 needs 74 or more, other
            ' majors fail. A release lacking a part that these checks read, or with non-numeric
            ' parts, throws and is recorded as an import failure.
            If tmpNodeReleaseParent IsNot Nothing AndAlso tmpNodeReleaseParent.SelectSingleNode("release") IsNot Nothing Then
                tmpVersion = Split(tmpNodeReleaseParent.SelectSingleNode("release").InnerText, ".")
                If CInt(tmpVersion(1)) <> 0 Then
                    logIt("Unable to import database, it isn't the right release. Please, check the software manual for more information.")
                    Exit Try
                Else
                    Select Case CInt(tmpVersion(0))
                        Case 1
                            If CInt(tmpVersion(2)) < 28 Then
                                logIt("Unable to import v1 database under release 1.0.28")
                                Exit Try
                            End If
                        Case 2
                            If CInt(tmpVersion(2)) < 74 Then
                                logIt("Unable to import v2 database under release 2.0.74")
                                Exit Try
                            End If
                        Case Else
                            logIt("Unable to import database. Please, check the software guide for more information.")
                            Exit Try
                    End Select
                End If
            End If
            ' Initialize counter
            tmpTitle = Nothing
            tmpXmlAttribute = Nothing
            theTimeTemps = Now.ToLongTimeString
            tmpCountRecords = 0
            ' Existing ids are collected once, before the loop, and only when getId is set; they
            ' are what CheckUniqueId tests each imported id against.
            tmpContactCollect = If(getId, Me.theContacts.GetXmlIds, Nothing)
            tmpCompanyCollect = If(getId, Me.theCompanies.GetXmlIds, Nothing)
            cptContact = 0
            cptCompany = 0
            If Not tmpNodeV2.ChildNodes Is Nothing Then
                ' The percentage divides by all child nodes while tmpCounter counts only records,
                ' so 4 children of which 3 are records show 25, 50 and 75 percent.
                tmpCountRecords = tmpNodeV2.ChildNodes.Count
            End If
            ' ---------------------
            ' Manage Contact
            ' ---------------------
            For Each tmpXmlNode In tmpNodeV2.ChildNodes
                If tmpXmlNode.Name <> "address_record" Then Continue For
                ' Extract Contact
                If tmpContact Is Nothing Then
                    ' One contact object is reused for every record and emptied before each one,
                    ' while a fresh company object is built for each record passed to the company
                    ' importer.
                    tmpContact = New ClassContactView(Me.logActivity)
                End If
                If tmpContact Is Nothing Then
                    AddError(Me.InfoLabel & "- importing old release data operation failed. Unable to allocate new Contact object.", True)
                    Exit Try
                End If
                tmpContact.EmptyContent()
                ' Display counter
                If tmpCountRecords > 0 Then
                    tmpTitle = Nothing
                    ' The category attribute, when present, is appended to the busy text and to
                    ' the company log line; a record without it shows just the percentage and
                    ' number.
                    tmpXmlAttribute = CType(tmpXmlNode.Attributes.GetNamedItem("category"), XmlAttribute)
                    If tmpXmlAttribute IsNot Nothing Then
                        tmpTitle = " ..." & Trim(tmpXmlAttribute.InnerText)
                    End If
                    tmpCounter = tmpCounter + 1
                    Busy(CStr(Math.Round((tmpCounter / tmpCountRecords) * 100, 0)) & "% -> Import #" & CStr(tmpCounter) & tmpTitle)
                End If
                ' Import Contact
                If tmpContact.ImportV2(tmpXmlNode, v2ContactCategories, getId) Then
                    If getId Then
                        If Me.theContacts.CheckUniqueId(tmpContact.Id, tmpContactCollect) Then
                            tmpContact.GenerateId()
                        End If
                    End If
                    ' A failed contact import is logged with the contact's last name and not
                    ' counted; only successful imports raise cptContact.
                    If Not Me.theContacts.Import(tmpContact, False) Then ' Don't display before checking password value
                        logIt("Unsuccessful of imported old release Contact data to XML file: " & tmpContact.Contact.lastName)
                    Else
                        cptContact = cptContact + 1
                    End If
                Else
                    ' ---------------------
                    ' Manage Company
                    ' ---------------------
                    logIt("Previous release Import #" & CStr(tmpCounter) & tmpTitle & " Company")
                    ' Extract Company
                    tmpCompany = New ClassCompanyView(Me.logActivity)
                    If tmpCompany Is Nothing Then
                        AddError(Me.InfoLabel & "- importing old release data operation failed. Unable to allocate new company object.", True)
                        Exit Try
                    End If
                    If tmpCompany.ImportV2(tmpXmlNode, v2CompanyCategories, getId) Then
                        If getId Then
                            If Me.theCompanies.CheckUniqueId(tmpCompany.Id, tmpCompanyCollect) Then
                                tmpCompany.GenerateId()
                            End If
                        End If
                        If Not Me.theCompanies.Import(tmpCompany, False) Then ' Don't display before checking password value
                            logIt("Unsuccessful of imported old release Company data to XML file.")
                        Else
                            cptCompany = cptCompany + 1
                        End If
                    End If
                End If
            Next
            Busy(LanguageMgnt.GetMessage(58))
            ' call save contact & company to apply change of Id
            Me.theContacts.Save()
            ' Contacts are always saved, even when none was imported; companies are saved only if
            ' at least one record reached the company importer, because tmpCompany is otherwise
            ' still Nothing. DoEvents then lets pending window messages run before the result
            ' dialog.
            If tmpCompany IsNot Nothing Then Me.theCompanies.Save()
            Application.DoEvents()
            ' Display results
            tmpContactCategoryCount = 0
            If v2ContactCategories IsNot Nothing Then tmpContactCategoryCount = v2ContactCategories.Count
            tmpCompanyCategoryCount = 0
            If v2CompanyCategories IsNot Nothing Then tmpCompanyCategoryCount = v2CompanyCategories.Count
            ' The result dialog lists imported contacts and companies, the sizes of both category
            ' lists, and the start and end times after label 4; the start is the long time string
            ' taken before the loop.
            LibraryGlobal.DialogMgnt.DialogMessage(LanguageMgnt.GetClassLabel("AddressBook", 3) & vbCrLf & vbTab _
                    & LanguageMgnt.GetMessage(43) & " = " & cptContact & vbTab _
                    & LanguageMgnt.GetClassLabel("Contact", 30) & " = " & tmpContactCategoryCount & vbCrLf & vbTab _
                    & LanguageMgnt.GetMessage(44) & " = " & cptCompany & vbTab _
                    & LanguageMgnt.GetClassLabel("Contact", 30) & " = " & tmpCompanyCategoryCount & vbCrLf & vbCrLf _
                    & LanguageMgnt.GetClassLabel("AddressBook", 4) & theTimeTemps & " --> " & Now.ToLongTimeString)
            retBool = True
        Catch ex As Exception
            AddError(Me.InfoLabel & "- importing old release Data operation failed: " & CStr(tmpCounter) & "|" & ex.Message)
        Finally
            ' Setting the locals to Nothing only drops these references; the imported records
            ' already live in the stores.
            If tmpContact IsNot Nothing Then tmpContact = Nothing
            If tmpCompany IsNot Nothing Then tmpCompany = Nothing
        End Try
        Return retBool
    End Function
End Class
