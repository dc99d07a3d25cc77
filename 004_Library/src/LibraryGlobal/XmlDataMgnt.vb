Namespace LibraryGlobal

    ''' <summary>
    ''' XML helpers and XmlMgnt, the base class of every XML store of the program. A store is one
    ''' XML file, plain or encrypted with a password (then the file holds EncryptedMark followed by
    ''' Base64 text, see CryptMgnt).
    ''' </summary>
    Public Module XmlDataMgnt

        ''' <summary>
        ''' First characters of an encrypted XML file.
        ''' </summary>
        Friend Const EncryptedMark As String = "XMLCRYPT1:"

        ''' <summary>
        ''' Result of XmlMgnt.isPathExist: the number of nodes that match a path, or -1 when none
        ''' does. It compares with numbers (count) and tests as a Boolean (True when the path
        ''' exists), the two ways the callers read it.
        ''' </summary>
        Public Structure XmlPathCount
            Private ReadOnly _count As Integer

            Public Sub New(ByVal theCount As Integer)
                _count = theCount
            End Sub

            Public Shared Operator Not(ByVal v As XmlPathCount) As Boolean
                Return v._count < 0
            End Operator
            Public Shared Operator =(ByVal v As XmlPathCount, ByVal b As Boolean) As Boolean
                Return (v._count >= 0) = b
            End Operator
            Public Shared Operator <>(ByVal v As XmlPathCount, ByVal b As Boolean) As Boolean
                Return (v._count >= 0) <> b
            End Operator
            Public Shared Operator >(ByVal v As XmlPathCount, ByVal n As Integer) As Boolean
                Return v._count > n
            End Operator
            Public Shared Operator <(ByVal v As XmlPathCount, ByVal n As Integer) As Boolean
                Return v._count < n
            End Operator
            Public Shared Operator >=(ByVal v As XmlPathCount, ByVal n As Integer) As Boolean
                Return v._count >= n
            End Operator
            Public Shared Operator <=(ByVal v As XmlPathCount, ByVal n As Integer) As Boolean
                Return v._count <= n
            End Operator

            Public Overrides Function ToString() As String
                Return _count.ToString
            End Function
        End Structure

        ''' <summary>
        ''' Adds the trailing "/" of an XML path: "/Root/AddressBook" gives "/Root/AddressBook/".
        ''' </summary>
        Public Function CheckXmlPath(ByVal thePath As String) As String
            If Len(thePath) <= 0 Then Return "/"
            Return If(thePath.EndsWith("/"), thePath, thePath & "/")
        End Function

        ''' <summary>
        ''' True when theFile is plain XML. With theMark, the file must start with that text
        ''' (for example "&lt;?xml"); without it, the file must parse as XML.
        ''' </summary>
        Public Function IsXmlFile(ByVal theFile As String, Optional ByVal theMark As String = Nothing) As Boolean
            Try
                If Not File.Exists(theFile) Then Return False
                If Len(theMark) > 0 Then
                    Using reader As New StreamReader(theFile, True)
                        Dim buffer(Math.Max(theMark.Length, 64) - 1) As Char
                        Dim count As Integer = reader.Read(buffer, 0, buffer.Length)
                        Return New String(buffer, 0, count).TrimStart().StartsWith(theMark, StringComparison.OrdinalIgnoreCase)
                    End Using
                End If
                Using reader As XmlReader = XmlReader.Create(theFile, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing})
                    Return reader.MoveToContent() = XmlNodeType.Element
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Value of an attribute of theNode, Nothing when the node or the attribute is missing.
        ''' </summary>
        Public Function GetAttribute(ByVal theNode As XmlNode, ByVal theName As String) As String
            If theNode Is Nothing OrElse theNode.Attributes Is Nothing Then Return Nothing
            Dim theAttribute As XmlNode = theNode.Attributes.GetNamedItem(theName)
            Return If(theAttribute Is Nothing, Nothing, theAttribute.Value)
        End Function

        ''' <summary>
        ''' Text of theNode, Nothing when the node is missing.
        ''' </summary>
        Public Function GetElementValue(ByVal theNode As XmlNode) As String
            Return If(theNode Is Nothing, Nothing, theNode.InnerText)
        End Function

        ''' <summary>
        ''' Writes theNode as the root of a new XML file (a record's card data).
        ''' </summary>
        Public Function WriteNodeToFile(ByVal theNode As XmlNode, ByVal theFile As String) As Boolean
            Try
                If theNode Is Nothing OrElse Len(theFile) <= 0 Then Return False
                Dim theDoc As New XmlDocument()
                theDoc.AppendChild(theDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
                theDoc.AppendChild(theDoc.ImportNode(theNode, True))
                WriteXmlDocument(theDoc, theFile, Nothing)
                Return True
            Catch ex As Exception
                AddError("XmlDataMgnt- writing node to file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Reads a plain or encrypted XML file. An encrypted file needs thePassword; a missing
        ''' or wrong one throws.
        ''' </summary>
        Friend Function ReadXmlDocument(ByVal theFile As String, ByVal thePassword As String) As XmlDocument
            Dim theDoc As New XmlDocument() With {.XmlResolver = Nothing}
            Dim content As Byte() = File.ReadAllBytes(theFile)
            Dim head As String = Encoding.ASCII.GetString(content, 0, Math.Min(content.Length, EncryptedMark.Length))
            If head = EncryptedMark Then
                If Len(thePassword) <= 0 Then Throw New Security.Cryptography.CryptographicException("The file is encrypted: a password is needed.")
                Dim cipher As Byte() = Convert.FromBase64String(Encoding.ASCII.GetString(content, EncryptedMark.Length, content.Length - EncryptedMark.Length))
                Try
                    content = DecryptBytes(cipher, thePassword)
                Catch ex As Security.Cryptography.CryptographicException
                    Throw New Security.Cryptography.CryptographicException("Wrong password: the file cannot be decrypted.", ex)
                End Try
            End If
            Using theStream As New MemoryStream(content)
                Try
                    theDoc.Load(theStream)
                Catch ex As XmlException When head = EncryptedMark
                    Throw New Security.Cryptography.CryptographicException("Wrong password: the file cannot be decrypted.", ex)
                End Try
            End Using
            Return theDoc
        End Function

        ''' <summary>
        ''' Writes theDoc to theFile, encrypted when thePassword is set. The file is replaced only
        ''' once the new content is fully written.
        ''' </summary>
        Friend Sub WriteXmlDocument(ByVal theDoc As XmlDocument, ByVal theFile As String, ByVal thePassword As String)
            Dim content As Byte()
            Using theStream As New MemoryStream()
                theDoc.Save(theStream)
                content = theStream.ToArray
            End Using
            If Len(thePassword) > 0 Then
                content = Encoding.ASCII.GetBytes(EncryptedMark & Convert.ToBase64String(EncryptBytes(content, thePassword)))
            End If
            Dim theDir As String = Path.GetDirectoryName(Path.GetFullPath(theFile))
            If Not Directory.Exists(theDir) Then Directory.CreateDirectory(theDir)
            Dim tmpFile As String = theFile & ".tmp"
            File.WriteAllBytes(tmpFile, content)
            If File.Exists(theFile) Then File.Delete(theFile)
            File.Move(tmpFile, theFile)
        End Sub

        ''' <summary>
        ''' An XML path without its trailing "/" ("/Root/" gives "/Root").
        ''' </summary>
        Friend Function TrimXmlPath(ByVal thePath As String) As String
            Dim p As String = Trim(thePath)
            Do While p.Length > 1 AndAlso p.EndsWith("/")
                p = p.Substring(0, p.Length - 1)
            Loop
            Return If(p.Length = 0, "/", p)
        End Function

        ''' <summary>
        ''' The base class of every XML store: one XML file (theXmlFile), loaded in _theXmlDoc,
        ''' encrypted with PasswordValue when it is set, backed up before saving when
        ''' backupBeforeSaving is set. AutoFileLoading reloads the file when it changed on disk;
        ''' AutoFileSaving saves after each change made through its members.
        ''' </summary>
        Public Class XmlMgnt
            Inherits LogEventManagement.ClassLogIt

            ''' <summary>
            ''' The loaded document; a caller may also set it directly.
            ''' </summary>
            Public _theXmlDoc As XmlDocument = Nothing

            Private _hookedDoc As XmlDocument = Nothing
            Private _isDirty As Boolean = False
            Private _loadedTime As Date = Date.MinValue
            Private _backupDone As Boolean = False
            ' Set when an existing file could not be read (wrong password, broken file): the
            ' store then refuses reads and saves so that it never overwrites that file.
            Private _loadFailed As Boolean = False

            Public Property AutoFileLoading As Boolean = False
            Public Property AutoFileSaving As Boolean = False
            Public Property theXmlFile As String = Nothing
            ''' <summary>
            ''' Password of the file; empty for a plain XML file.
            ''' </summary>
            Public Property PasswordValue As String = Nothing
            ''' <summary>
            ''' When set, SaveIt writes nothing.
            ''' </summary>
            Public Property isReadOnlyAccess As Boolean = False
            ''' <summary>
            ''' Name of the root element of a new document.
            ''' </summary>
            Public Property rootName As String = "Root"
            Public Property backupBeforeSaving As Boolean = False
            ''' <summary>
            ''' Backup folder; when empty the backups go beside the file.
            ''' </summary>
            Public Property backupFolderTarget As String = Nothing
            ''' <summary>
            ''' Number of rotation backups kept ("1_Name_sav.xml" is the newest).
            ''' </summary>
            Public Property backupRotation As Integer = 0
            ''' <summary>
            ''' Keeps one backup per month ("Name_bak_MM.xml").
            ''' </summary>
            Public Property backupMonth As Boolean = False

            ''' <summary>
            ''' A store without a file or document yet.
            ''' </summary>
            Public Sub New()
                Me.InfoLabel = "XmlMgnt"
            End Sub

            ''' <summary>
            ''' A store without a file yet: the document comes from theDocument, CreateRoot,
            ''' CreateDefaultRoot or LoadTheFile.
            ''' </summary>
            Public Sub New(ByVal traceActivity As Boolean, ByVal autoSaving As Boolean, ByVal theDocument As XmlDocument)
                Me.logActivity = traceActivity
                Me.AutoFileSaving = autoSaving
                Me.InfoLabel = "XmlMgnt"
                If theDocument IsNot Nothing Then SetDocument(theDocument)
            End Sub

            ''' <summary>
            ''' A store of theFile, loaded at once when the file exists.
            ''' </summary>
            Public Sub New(ByVal theFile As String, Optional ByVal autoLoading As Boolean = False, Optional ByVal theDocument As XmlDocument = Nothing,
                           Optional ByVal theRootName As String = "Root", Optional ByVal traceActivity As Boolean = False, Optional ByVal uncryptValue As String = Nothing,
                           Optional ByVal saveBackup As Boolean = False, Optional ByVal backupFolder As String = Nothing, Optional ByVal autoSaving As Boolean = False)
                Me.logActivity = traceActivity
                Me.InfoLabel = "XmlMgnt"
                Me.theXmlFile = theFile
                Me.PasswordValue = uncryptValue
                Me.rootName = If(Len(theRootName) > 0, theRootName, "Root")
                Me.backupBeforeSaving = saveBackup
                Me.backupFolderTarget = backupFolder
                If theDocument IsNot Nothing Then
                    SetDocument(theDocument)
                ElseIf File.Exists(theFile) Then
                    LoadTheFile(theFile, uncryptValue)
                End If
                Me.AutoFileLoading = autoLoading
                Me.AutoFileSaving = autoSaving
            End Sub

            ''' <summary>
            ''' The loaded document (Nothing until a file is loaded or a root is created).
            ''' </summary>
            Public ReadOnly Property theXmlDoc As XmlDocument
                Get
                    BeforeRead()
                    Return _theXmlDoc
                End Get
            End Property

#Region "File"

            Private Sub SetDocument(ByVal theDoc As XmlDocument)
                If _hookedDoc IsNot Nothing Then
                    RemoveHandler _hookedDoc.NodeInserted, AddressOf DocumentChanged
                    RemoveHandler _hookedDoc.NodeRemoved, AddressOf DocumentChanged
                    RemoveHandler _hookedDoc.NodeChanged, AddressOf DocumentChanged
                End If
                _theXmlDoc = theDoc
                _hookedDoc = theDoc
                If theDoc IsNot Nothing Then
                    AddHandler theDoc.NodeInserted, AddressOf DocumentChanged
                    AddHandler theDoc.NodeRemoved, AddressOf DocumentChanged
                    AddHandler theDoc.NodeChanged, AddressOf DocumentChanged
                End If
                _isDirty = False
                _loadFailed = False
            End Sub

            Private Sub DocumentChanged(ByVal sender As Object, ByVal e As XmlNodeChangedEventArgs)
                _isDirty = True
            End Sub

            Private ReadOnly Property HasUnsavedChanges As Boolean
                Get
                    Return _isDirty OrElse _hookedDoc IsNot _theXmlDoc
                End Get
            End Property

            ' Reloads the file when AutoFileLoading is set and the file changed on disk since it
            ' was loaded or saved; refuses access to a file that could not be read.
            Private Sub BeforeRead()
                If _loadFailed Then Throw New InvalidOperationException("The file could not be read: " & theXmlFile)
                If AutoFileLoading AndAlso Not HasUnsavedChanges AndAlso File.Exists(theXmlFile) Then
                    If File.GetLastWriteTime(theXmlFile) > _loadedTime Then LoadTheFile(theXmlFile)
                End If
            End Sub

            ' Saves after a change made through a member when AutoFileSaving is set.
            Private Sub AfterChange()
                If AutoFileSaving AndAlso Not isReadOnlyAccess AndAlso Len(theXmlFile) > 0 Then SaveIt(True)
            End Sub

            ''' <summary>
            ''' Loads theFile (and keeps it as theXmlFile). A non-empty uncryptValue becomes
            ''' PasswordValue. Returns False, with an error, when the file is missing or cannot
            ''' be read (for an encrypted file: no password or a wrong one).
            ''' </summary>
            Public Function LoadTheFile(ByVal theFile As String, Optional ByVal uncryptValue As String = Nothing) As Boolean
                Try
                    If Len(theFile) > 0 Then theXmlFile = theFile
                    If Len(uncryptValue) > 0 Then PasswordValue = uncryptValue
                    If Not File.Exists(theXmlFile) Then
                        logIt("Unable to load missing Xml file: " & theXmlFile)
                        Return False
                    End If
                    SetDocument(ReadXmlDocument(theXmlFile, PasswordValue))
                    _loadedTime = File.GetLastWriteTime(theXmlFile)
                    _backupDone = False
                    logIt("Xml file loaded: " & theXmlFile)
                    Return True
                Catch ex As Exception
                    _loadFailed = True
                    AddError(InfoLabel & "- loading Xml file operation failed: " & theXmlFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Sets the password used by the next saves (Nothing writes plain XML).
            ''' </summary>
            Public Sub SetPassword(ByVal newCryptValue As String)
                If PasswordValue <> newCryptValue Then _isDirty = True
                PasswordValue = newCryptValue
            End Sub

            ''' <summary>
            ''' Writes the document to theXmlFile, encrypted with uncryptValue or else with
            ''' PasswordValue. An unchanged document is written only with forceSaving. Before the
            ''' first save after loading, the file is backed up when backupBeforeSaving is set;
            ''' prefix (the store's id) goes into the backup names. Unless keepChangedDate is set,
            ''' the root's "changed" attribute is stamped. Nothing is written in read-only access
            ''' or when the file could not be read.
            ''' </summary>
            Public Function SaveIt(Optional ByVal forceSaving As Boolean = False, Optional ByVal uncryptValue As String = Nothing, Optional ByVal noBackup As Boolean = False,
                                   Optional ByVal keepChangedDate As Boolean = False, Optional ByVal displayError As Boolean = False, Optional ByVal prefix As String = Nothing) As Boolean
                Try
                    If isReadOnlyAccess Then
                        logIt("Read only access: Xml file is not saved: " & theXmlFile)
                        Return False
                    End If
                    If _loadFailed Then
                        AddError(InfoLabel & "- saving Xml file refused, its content could not be read.|" & theXmlFile, displayError, False, True, True, TypeOfLog.File)
                        Return False
                    End If
                    If _theXmlDoc Is Nothing OrElse Len(theXmlFile) <= 0 Then
                        logIt("No Xml document or file to save: " & theXmlFile)
                        Return False
                    End If
                    If Not forceSaving AndAlso Not HasUnsavedChanges AndAlso File.Exists(theXmlFile) Then Return True
                    If backupBeforeSaving AndAlso Not noBackup AndAlso Not _backupDone AndAlso File.Exists(theXmlFile) Then
                        BackupBeforeWriting(prefix)
                        _backupDone = True
                    End If
                    If Not keepChangedDate AndAlso _theXmlDoc.DocumentElement IsNot Nothing AndAlso _theXmlDoc.DocumentElement.HasAttribute("changed") Then
                        Changed = Now
                        _theXmlDoc.DocumentElement.SetAttribute("changed", Changed.ToString)
                    End If
                    WriteXmlDocument(_theXmlDoc, theXmlFile, If(Len(uncryptValue) > 0, uncryptValue, PasswordValue))
                    _isDirty = False
                    _hookedDoc = _theXmlDoc
                    _loadedTime = File.GetLastWriteTime(theXmlFile)
                    logIt("Xml file saved: " & theXmlFile)
                    Return True
                Catch ex As Exception
                    AddError(InfoLabel & "- saving Xml file operation failed: " & theXmlFile & "|" & ex.Message, displayError, False, True, True, TypeOfLog.File)
                End Try
                Return False
            End Function

            ' Rotation backups n_Name_sav[_prefix].xml (1 is the newest) and one monthly backup
            ' Name_bak_[prefix_]MM.xml, in backupFolderTarget or beside the file.
            Private Sub BackupBeforeWriting(ByVal prefix As String)
                Dim theFolder As String = If(Len(backupFolderTarget) > 0, backupFolderTarget, Path.GetDirectoryName(Path.GetFullPath(theXmlFile)))
                If Not Directory.Exists(theFolder) Then Directory.CreateDirectory(theFolder)
                theFolder = FileSystemLib.CheckPath(theFolder)
                Dim baseName As String = Path.GetFileNameWithoutExtension(theXmlFile)
                Dim ext As String = Path.GetExtension(theXmlFile)
                Dim theId As String = If(prefix, "").Trim("_"c)
                If backupRotation > 0 Then
                    Dim rotationName = Function(n As Integer) theFolder & n & "_" & baseName & "_sav" & If(theId.Length > 0, "_" & theId, "") & ext
                    Dim extra As Integer = backupRotation + 1
                    Do While File.Exists(rotationName(extra))
                        File.Delete(rotationName(extra))
                        extra += 1
                    Loop
                    For n As Integer = backupRotation To 2 Step -1
                        If File.Exists(rotationName(n - 1)) Then File.Copy(rotationName(n - 1), rotationName(n), True)
                    Next
                    File.Copy(theXmlFile, rotationName(1), True)
                    logIt("Rotation backup: " & rotationName(1))
                End If
                If backupMonth Then
                    Dim monthName As String = theFolder & baseName & "_bak_" & If(theId.Length > 0, theId & "_", "") & Now.ToString("MM") & ext
                    If Not File.Exists(monthName) OrElse File.GetLastWriteTime(monthName) < New Date(Now.Year, Now.Month, 1) Then
                        File.Copy(theXmlFile, monthName, True)
                        File.SetLastWriteTime(monthName, Now)
                        logIt("Monthly backup: " & monthName)
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Starts a new document: a root element (rootName) with id, created and changed
            ''' attributes, and the path nodePath below it. The file is written at once when
            ''' theXmlFile is set.
            ''' </summary>
            Public Function CreateDefaultRoot(Optional ByVal nodePath As String = Nothing, Optional ByVal theId As String = Nothing) As Boolean
                Try
                    NewDocument(Nothing, nodePath, theId)
                    If Len(theXmlFile) > 0 AndAlso Not isReadOnlyAccess Then Return SaveIt(True, Nothing, True)
                    Return True
                Catch ex As Exception
                    AddError(InfoLabel & "- creating default Xml root operation failed: " & theXmlFile & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Starts a new document headed by theComment (an export file), with the path
            ''' nodePath below the root; it is saved by SaveIt.
            ''' </summary>
            Public Function CreateRoot(ByVal theComment As String, Optional ByVal nodePath As String = Nothing, Optional ByVal theId As String = Nothing) As Boolean
                Try
                    NewDocument(theComment, nodePath, theId)
                    AfterChange()
                    Return True
                Catch ex As Exception
                    AddError(InfoLabel & "- creating Xml root operation failed: " & theXmlFile & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
                End Try
                Return False
            End Function

            Private Sub NewDocument(ByVal theComment As String, ByVal nodePath As String, ByVal theId As String)
                Dim theDoc As New XmlDocument() With {.XmlResolver = Nothing}
                theDoc.AppendChild(theDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
                If Len(theComment) > 0 Then theDoc.AppendChild(theDoc.CreateComment(" " & theComment & " "))
                Dim theRoot As XmlElement = theDoc.CreateElement(rootName)
                theRoot.SetAttribute("id", If(Len(theId) > 0, theId, Id.ToString))
                theRoot.SetAttribute("created", Created.ToString)
                theRoot.SetAttribute("changed", Changed.ToString)
                theDoc.AppendChild(theRoot)
                SetDocument(theDoc)
                _isDirty = True
                _backupDone = False
                If Len(nodePath) > 0 Then
                    Dim relative As String = nodePath.Trim("/"c)
                    If relative.Length > 0 Then EnsurePath("/" & rootName & "/" & relative)
                End If
            End Sub

#End Region

#Region "Paths"

            Private Function SelectNode(ByVal thePath As String) As XmlNode
                BeforeRead()
                If _theXmlDoc Is Nothing OrElse Len(thePath) <= 0 Then Return Nothing
                Return _theXmlDoc.SelectSingleNode(TrimXmlPath(thePath))
            End Function

            ' The node at an absolute path "/A/B/C", created with its missing ancestors. The
            ' path's first step must be the root element.
            Private Function EnsurePath(ByVal thePath As String) As XmlNode
                If _theXmlDoc Is Nothing Then Return Nothing
                Dim found As XmlNode = _theXmlDoc.SelectSingleNode(TrimXmlPath(thePath))
                If found IsNot Nothing Then Return found
                Dim steps As String() = TrimXmlPath(thePath).Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                If steps.Length = 0 Then Return Nothing
                Dim current As XmlNode = _theXmlDoc.DocumentElement
                If current Is Nothing Then
                    current = _theXmlDoc.AppendChild(_theXmlDoc.CreateElement(steps(0)))
                ElseIf current.Name <> steps(0) Then
                    Return Nothing
                End If
                For i As Integer = 1 To steps.Length - 1
                    Dim child As XmlNode = current.SelectSingleNode(steps(i))
                    If child Is Nothing Then child = current.AppendChild(_theXmlDoc.CreateElement(steps(i)))
                    current = child
                Next
                Return current
            End Function

            ''' <summary>
            ''' Number of nodes at thePath (-1 when there is none). With createIt the missing
            ''' path is created first, only up to parentPath when that is given. With theCount
            ''' >= 0 the "count" attribute of the first node is set to it.
            ''' </summary>
            Public Function isPathExist(ByVal thePath As String, Optional ByVal createIt As Boolean = False, Optional ByVal parentPath As String = Nothing, Optional ByVal theCount As Integer = -1) As XmlPathCount
                BeforeRead()
                If _theXmlDoc Is Nothing OrElse Len(thePath) <= 0 Then Return New XmlPathCount(-1)
                Dim p As String = TrimXmlPath(thePath)
                Dim n As Integer = _theXmlDoc.SelectNodes(p).Count
                Dim modified As Boolean = False
                If n = 0 AndAlso createIt Then
                    If EnsurePath(If(Len(parentPath) > 0, parentPath, p)) IsNot Nothing Then modified = True
                    n = _theXmlDoc.SelectNodes(p).Count
                End If
                If n > 0 AndAlso theCount >= 0 Then
                    DirectCast(_theXmlDoc.SelectSingleNode(p), XmlElement).SetAttribute("count", theCount.ToString)
                    modified = True
                End If
                If modified Then AfterChange()
                Return New XmlPathCount(If(n > 0, n, -1))
            End Function

            ''' <summary>
            ''' First node at thePath, Nothing when none.
            ''' </summary>
            Public Function GetNode(ByVal thePath As String) As XmlNode
                Return SelectNode(thePath)
            End Function

            ''' <summary>
            ''' First ancestor-or-self of theNode named theName.
            ''' </summary>
            Public Function GetParentNode(ByVal theNode As XmlNode, ByVal theName As String) As XmlNode
                Dim current As XmlNode = theNode
                If TypeOf current Is XmlAttribute Then current = DirectCast(current, XmlAttribute).OwnerElement
                Do While current IsNot Nothing
                    If current.Name = theName Then Return current
                    current = current.ParentNode
                Loop
                Return Nothing
            End Function

#End Region

#Region "Elements and attributes"

            ''' <summary>
            ''' Text of the element at thePath, Nothing when it is missing.
            ''' </summary>
            Public Function GetElementValuePath(ByVal thePath As String) As String
                Dim theNode As XmlNode = SelectNode(thePath)
                Return If(theNode Is Nothing, Nothing, theNode.InnerText)
            End Function

            ''' <summary>
            ''' Text of the element at thePath read as a Boolean; defaultValue when it is missing
            ''' or not a Boolean.
            ''' </summary>
            Public Function GetElementBooleanPath(ByVal thePath As String, Optional ByVal defaultValue As Boolean = False) As Boolean
                Dim theValue As String = GetElementValuePath(thePath)
                Dim result As Boolean
                If Len(theValue) > 0 AndAlso Boolean.TryParse(theValue.Trim, result) Then Return result
                Return defaultValue
            End Function

            ''' <summary>
            ''' Sets the text of the element at thePath (Nothing gives an empty element); a
            ''' missing element is created with createIt.
            ''' </summary>
            Public Function SetElementValue(ByVal thePath As String, ByVal theValue As String, Optional ByVal createIt As Boolean = True) As Boolean
                Dim theNode As XmlNode = SelectNode(thePath)
                If theNode Is Nothing AndAlso createIt Then theNode = EnsurePath(thePath)
                If theNode Is Nothing Then Return False
                theNode.InnerText = If(theValue, "")
                AfterChange()
                Return True
            End Function

            ''' <summary>
            ''' Value of an attribute of the element at thePath, Nothing when missing.
            ''' </summary>
            Public Function GetAttributePath(ByVal thePath As String, ByVal theName As String) As String
                Return GetAttribute(SelectNode(thePath), theName)
            End Function

            ''' <summary>
            ''' Sets an attribute of the element at thePath, created when missing.
            ''' </summary>
            Public Sub SetAttribute(ByVal thePath As String, ByVal theName As String, ByVal theValue As String)
                Dim theNode As XmlNode = SelectNode(thePath)
                If theNode Is Nothing Then theNode = EnsurePath(thePath)
                If TypeOf theNode Is XmlElement Then
                    DirectCast(theNode, XmlElement).SetAttribute(theName, If(theValue, ""))
                    AfterChange()
                End If
            End Sub

            ''' <summary>
            ''' Adds (or replaces) theAttribute on theNode.
            ''' </summary>
            Public Sub SetAttribute(ByVal theNode As XmlNode, ByVal theAttribute As XmlAttribute)
                If theNode Is Nothing OrElse theAttribute Is Nothing OrElse theNode.Attributes Is Nothing Then Exit Sub
                If theAttribute.OwnerDocument IsNot theNode.OwnerDocument Then theAttribute = DirectCast(theNode.OwnerDocument.ImportNode(theAttribute, True), XmlAttribute)
                theNode.Attributes.SetNamedItem(theAttribute)
                AfterChange()
            End Sub

            ''' <summary>
            ''' Sets an attribute of theNode.
            ''' </summary>
            Public Sub SetAttribute(ByVal theNode As XmlNode, ByVal theName As String, ByVal theValue As String)
                If TypeOf theNode Is XmlElement Then
                    DirectCast(theNode, XmlElement).SetAttribute(theName, If(theValue, ""))
                    AfterChange()
                End If
            End Sub

            ''' <summary>
            ''' A new attribute of this document.
            ''' </summary>
            Public Function CreateAttribute(ByVal theName As String, ByVal theValue As String) As XmlAttribute
                If _theXmlDoc Is Nothing Then SetDocument(New XmlDocument() With {.XmlResolver = Nothing})
                Dim theAttribute As XmlAttribute = _theXmlDoc.CreateAttribute(theName)
                theAttribute.Value = If(theValue, "")
                Return theAttribute
            End Function

            ''' <summary>
            ''' A new element theName of this document, with theValue as text; it is not yet
            ''' attached (thePath is where the caller will put it).
            ''' </summary>
            Public Function CreateNode(ByVal thePath As String, ByVal theName As String, Optional ByVal theValue As String = Nothing, Optional ByVal theNamespace As String = Nothing) As XmlNode
                If _theXmlDoc Is Nothing Then SetDocument(New XmlDocument() With {.XmlResolver = Nothing})
                Dim theNode As XmlElement = If(Len(theNamespace) > 0, _theXmlDoc.CreateElement(theName, theNamespace), _theXmlDoc.CreateElement(theName))
                If Len(theValue) > 0 Then theNode.InnerText = theValue
                Return theNode
            End Function

            ''' <summary>
            ''' Adds the element theName with theValue under the element at theParentPath
            ''' (created with createPath).
            ''' </summary>
            Public Function AddElement(ByVal theParentPath As String, ByVal theName As String, ByVal theValue As String, Optional ByVal createPath As Boolean = False) As Boolean
                Dim theParent As XmlNode = SelectNode(theParentPath)
                If theParent Is Nothing AndAlso createPath Then theParent = EnsurePath(theParentPath)
                If theParent Is Nothing Then Return False
                Return AddElement(theParent, theName, theValue)
            End Function

            ''' <summary>
            ''' Adds the element theName with theValue under theParent, with the attribute
            ''' theAttributeName = theAttributeValue when a value is given.
            ''' </summary>
            Public Function AddElement(ByVal theParent As XmlNode, ByVal theName As String, ByVal theValue As String, Optional ByVal theAttributeValue As String = Nothing, Optional ByVal theAttributeName As String = "id") As Boolean
                Dim theNewNode As XmlNode = Nothing
                If Not AddElement(theParent, theName, theValue, theNewNode) Then Return False
                If Len(theAttributeValue) > 0 AndAlso Len(theAttributeName) > 0 Then DirectCast(theNewNode, XmlElement).SetAttribute(theAttributeName, theAttributeValue)
                Return True
            End Function

            ''' <summary>
            ''' Adds the element theName with theValue under theParent, at thePosition among its
            ''' children (-1: last), and returns it in theNewNode.
            ''' </summary>
            Public Function AddElement(ByVal theParent As XmlNode, ByVal theName As String, ByVal theValue As String, ByRef theNewNode As XmlNode, Optional ByVal thePosition As Integer = -1, Optional ByVal theAttributeName As String = "id") As Boolean
                If theParent Is Nothing OrElse Len(theName) <= 0 Then Return False
                Dim theElement As XmlElement = theParent.OwnerDocument.CreateElement(theName)
                theElement.InnerText = If(theValue, "")
                If thePosition >= 0 AndAlso thePosition < theParent.ChildNodes.Count Then
                    theNewNode = theParent.InsertBefore(theElement, theParent.ChildNodes(thePosition))
                Else
                    theNewNode = theParent.AppendChild(theElement)
                End If
                AfterChange()
                Return True
            End Function

            ''' <summary>
            ''' Appends theNode under the element at thePath (created when missing).
            ''' </summary>
            Public Function AddNode(ByVal thePath As String, ByVal theNode As XmlNode) As Boolean
                If theNode Is Nothing Then Return False
                Dim theParent As XmlNode = SelectNode(thePath)
                If theParent Is Nothing Then theParent = EnsurePath(thePath)
                If theParent Is Nothing Then Return False
                If theNode.OwnerDocument IsNot _theXmlDoc Then theNode = _theXmlDoc.ImportNode(theNode, True)
                theParent.AppendChild(theNode)
                AfterChange()
                Return True
            End Function

            ''' <summary>
            ''' Copies theSource (from any document) under theDestination, or under the element at
            ''' thePath when theDestination is Nothing.
            ''' </summary>
            Public Function CopyNode(ByVal thePath As String, ByVal theSource As XmlNode, ByVal theDestination As XmlNode) As Boolean
                If theSource Is Nothing OrElse _theXmlDoc Is Nothing Then Return False
                If theDestination Is Nothing Then theDestination = EnsurePath(thePath)
                If theDestination Is Nothing Then Return False
                theDestination.AppendChild(_theXmlDoc.ImportNode(theSource, True))
                AfterChange()
                Return True
            End Function

            ''' <summary>
            ''' First child theName of the element at theParentPath whose attribute theAttribute
            ''' equals theValue.
            ''' </summary>
            Public Function FindElement(ByVal theParentPath As String, ByVal theName As String, ByVal theAttribute As String, ByVal theValue As String) As XmlNode
                Dim theParent As XmlNode = SelectNode(theParentPath)
                If theParent Is Nothing Then Return Nothing
                For Each child As XmlNode In theParent.ChildNodes
                    If child.Name = theName AndAlso GetAttribute(child, theAttribute) = theValue Then Return child
                Next
                Return Nothing
            End Function

            ''' <summary>
            ''' Removes every child theName of the element at theParentPath.
            ''' </summary>
            Public Function DeleteElement(ByVal theParentPath As String, ByVal theName As String) As Boolean
                Return RemoveChildren(theParentPath, theName, Nothing, Nothing)
            End Function

            ''' <summary>
            ''' Removes the children theName of the element at theParentPath whose attribute
            ''' theAttribute equals theValue.
            ''' </summary>
            Public Function DeleteElement(ByVal theParentPath As String, ByVal theName As String, ByVal theAttribute As String, ByVal theValue As String) As Boolean
                Return RemoveChildren(theParentPath, theName, theAttribute, theValue)
            End Function

            Private Function RemoveChildren(ByVal theParentPath As String, ByVal theName As String, ByVal theAttribute As String, ByVal theValue As String) As Boolean
                Dim theParent As XmlNode = SelectNode(theParentPath)
                If theParent Is Nothing Then Return False
                Dim found As New List(Of XmlNode)
                For Each child As XmlNode In theParent.ChildNodes
                    If child.Name = theName AndAlso (theAttribute Is Nothing OrElse GetAttribute(child, theAttribute) = theValue) Then found.Add(child)
                Next
                For Each child As XmlNode In found
                    theParent.RemoveChild(child)
                Next
                If found.Count > 0 Then AfterChange()
                Return found.Count > 0
            End Function

#End Region

#Region "Lists"

            ' Element name of a list key: a key that is not an XML name gets a leading "_" (keys
            ' "0", "1" become "_0", "_1").
            Private Shared Function KeyToName(ByVal theKey As String) As String
                Dim theName As String = XmlConvert.EncodeLocalName(theKey)
                If Len(theKey) > 0 AndAlso Not (Char.IsLetter(theKey(0)) OrElse theKey(0) = "_"c) Then theName = "_" & XmlConvert.EncodeLocalName(theKey)
                Return theName
            End Function

            ''' <summary>
            ''' Adds to theList the children of the element at thePath: element name, text
            ''' (defaultValue for an empty element). False when there is none.
            ''' </summary>
            Public Function GetValueList(ByVal thePath As String, ByVal theList As Dictionary(Of String, String), Optional ByVal defaultValue As String = Nothing) As Boolean
                Dim theParent As XmlNode = SelectNode(thePath)
                If theParent Is Nothing OrElse theList Is Nothing Then Return False
                Dim count As Integer = 0
                For Each child As XmlNode In theParent.ChildNodes
                    If child.NodeType <> XmlNodeType.Element Then Continue For
                    theList(XmlConvert.DecodeName(child.LocalName)) = If(Len(child.InnerText) > 0, child.InnerText, defaultValue)
                    count += 1
                Next
                Return count > 0
            End Function

            ''' <summary>
            ''' Replaces the children of the element at thePath (created when missing) by one
            ''' element per entry of theList.
            ''' </summary>
            Public Function SetValueList(ByVal thePath As String, ByVal theList As Dictionary(Of String, String)) As Boolean
                Dim theParent As XmlNode = EnsurePath(thePath)
                If theParent Is Nothing OrElse theList Is Nothing Then Return False
                theParent.RemoveAll()
                For Each entry As KeyValuePair(Of String, String) In theList
                    theParent.AppendChild(_theXmlDoc.CreateElement(KeyToName(entry.Key))).InnerText = If(entry.Value, "")
                Next
                AfterChange()
                Return True
            End Function

            ''' <summary>
            ''' Reads a list written by XmlPushDictionaryList (Custom elements of Label and Data)
            ''' into theList, made for the caller when it is Nothing and a pair is read. False
            ''' when the node is missing or empty.
            ''' </summary>
            Public Function XmlSetDictionaryList(ByVal theNode As XmlNode, ByRef theList As Dictionary(Of String, String)) As Boolean
                Dim theRead As Dictionary(Of String, String) = If(theList, New Dictionary(Of String, String))
                XmlSetDictionaryList = ReadPairs(theNode, Sub(k, v) theRead(k) = v, True)
                If XmlSetDictionaryList Then theList = theRead
            End Function

            ''' <summary>
            ''' Same as above for a list of numbers (a value that is not a number reads 0).
            ''' </summary>
            Public Function XmlSetDictionaryList(ByVal theNode As XmlNode, ByVal theList As Dictionary(Of String, Integer)) As Boolean
                Return ReadPairs(theNode, Sub(k, v)
                                              Dim n As Integer
                                              Integer.TryParse(v, n)
                                              theList(k) = n
                                          End Sub, theList IsNot Nothing)
            End Function

            Private Function ReadPairs(ByVal theNode As XmlNode, ByVal setPair As Action(Of String, String), ByVal hasList As Boolean) As Boolean
                If theNode Is Nothing OrElse Not hasList Then Return False
                Dim count As Integer = 0
                For Each custom As XmlNode In theNode.SelectNodes("Custom")
                    Dim theLabel As XmlNode = custom.SelectSingleNode("Label")
                    If theLabel Is Nothing OrElse Len(theLabel.InnerText) <= 0 Then Continue For
                    setPair(theLabel.InnerText, GetElementValue(custom.SelectSingleNode("Data")))
                    count += 1
                Next
                Return count > 0
            End Function

            ''' <summary>
            ''' Writes theList as the element theNodeName (Custom elements of Label and Data),
            ''' replacing an older one. It goes under theParent when that node is not yet in the
            ''' document, else under the element at theParentPath (created when missing). False,
            ''' with no element left, for an empty list.
            ''' </summary>
            Public Function XmlPushDictionaryList(ByVal theParent As XmlNode, ByVal theParentPath As String, ByVal theList As Dictionary(Of String, String), Optional ByVal theNodeName As String = "Customs") As Boolean
                Return WritePairs(theParent, theParentPath, If(theList Is Nothing, Nothing, theList.ToDictionary(Function(p) p.Key, Function(p) p.Value)), theNodeName)
            End Function

            ''' <summary>
            ''' Same as above for a list of numbers.
            ''' </summary>
            Public Function XmlPushDictionaryList(ByVal theParent As XmlNode, ByVal theParentPath As String, ByVal theList As Dictionary(Of String, Integer), Optional ByVal theNodeName As String = "Customs") As Boolean
                Return WritePairs(theParent, theParentPath, If(theList Is Nothing, Nothing, theList.ToDictionary(Function(p) p.Key, Function(p) p.Value.ToString)), theNodeName)
            End Function

            Private Function WritePairs(ByVal theParent As XmlNode, ByVal theParentPath As String, ByVal theList As Dictionary(Of String, String), ByVal theNodeName As String) As Boolean
                Dim target As XmlNode = theParent
                Dim attached As Boolean = theParent Is Nothing OrElse (theParent.OwnerDocument Is _theXmlDoc AndAlso IsInDocument(theParent))
                If attached Then
                    If Len(theParentPath) > 0 Then target = EnsurePath(theParentPath)
                    If target Is Nothing Then target = theParent
                End If
                If target Is Nothing Then Return False
                For Each old As XmlNode In target.SelectNodes(theNodeName).Cast(Of XmlNode).ToList
                    target.RemoveChild(old)
                Next
                Dim written As Boolean = False
                If theList IsNot Nothing AndAlso theList.Count > 0 Then
                    Dim doc As XmlDocument = target.OwnerDocument
                    Dim listNode As XmlNode = target.AppendChild(doc.CreateElement(theNodeName))
                    For Each entry As KeyValuePair(Of String, String) In theList
                        Dim custom As XmlNode = listNode.AppendChild(doc.CreateElement("Custom"))
                        custom.AppendChild(doc.CreateElement("Label")).InnerText = entry.Key
                        custom.AppendChild(doc.CreateElement("Data")).InnerText = If(entry.Value, "")
                    Next
                    written = True
                End If
                If attached Then AfterChange()
                Return written
            End Function

            Private Shared Function IsInDocument(ByVal theNode As XmlNode) As Boolean
                Dim current As XmlNode = theNode
                Do While current IsNot Nothing
                    If current.NodeType = XmlNodeType.Document Then Return True
                    current = current.ParentNode
                Loop
                Return False
            End Function

            ''' <summary>
            ''' Adds to theList (created when Nothing) the attribute theAttribute of every child
            ''' of the element at thePath (key and value are the attribute's value).
            ''' </summary>
            Public Function GetAttributeList(ByVal thePath As String, ByRef theList As Dictionary(Of String, String), ByVal theAttribute As String) As Boolean
                Dim theParent As XmlNode = SelectNode(thePath)
                If theParent Is Nothing Then Return False
                If theList Is Nothing Then theList = New Dictionary(Of String, String)
                For Each child As XmlNode In theParent.ChildNodes
                    Dim theValue As String = GetAttribute(child, theAttribute)
                    If Len(theValue) > 0 Then theList(theValue) = theValue
                Next
                Return True
            End Function

            ''' <summary>
            ''' For every child of the element at thePath that has a text at theValuePath
            ''' (relative to the child), adds that text as key and, as value, the child's
            ''' attributes named in theAttributes joined by cTagLimit.
            ''' </summary>
            Public Function GetAttributeAndValueList(ByVal thePath As String, ByVal theValuePath As String, ByRef theList As Dictionary(Of String, String), ByVal theAttributes As Collection) As Boolean
                Dim theParent As XmlNode = SelectNode(thePath)
                If theParent Is Nothing Then Return False
                If theList Is Nothing Then theList = New Dictionary(Of String, String)
                For Each child As XmlNode In theParent.ChildNodes
                    Dim theKey As String = GetElementValue(child.SelectSingleNode(TrimXmlPath(theValuePath)))
                    If Len(theKey) <= 0 Then Continue For
                    Dim values As New List(Of String)
                    If theAttributes IsNot Nothing Then
                        For Each theName As Object In theAttributes
                            values.Add(If(GetAttribute(child, CStr(theName)), ""))
                        Next
                    End If
                    theList(theKey) = String.Join(ErrorListMgnt.cTagLimit, values)
                Next
                Return True
            End Function

#End Region

#Region "Record checks"

            ''' <summary>
            ''' Reads the id of the element at thePath (the root by default) into Id; when it has
            ''' none, writes Id there and returns True (the file then needs saving).
            ''' </summary>
            Public Function CheckAttributeID(Optional ByVal thePath As String = Nothing) As Boolean
                Dim theNode As XmlElement = TryCast(SelectNode(If(Len(thePath) > 0, thePath, "/" & rootName)), XmlElement)
                If theNode Is Nothing Then Return False
                Dim theValue As Long
                If Long.TryParse(theNode.GetAttribute("id"), theValue) AndAlso theValue > 0 Then
                    Id = theValue
                    Return False
                End If
                theNode.SetAttribute("id", Id.ToString)
                Return True
            End Function

            ''' <summary>
            ''' Reads the created and changed dates of the element at thePath (the root by
            ''' default) into Created and Changed; writes a missing one and returns True.
            ''' </summary>
            Public Function CheckAttributesDate(Optional ByVal thePath As String = Nothing) As Boolean
                Dim theNode As XmlElement = TryCast(SelectNode(If(Len(thePath) > 0, thePath, "/" & rootName)), XmlElement)
                If theNode Is Nothing Then Return False
                Dim added As Boolean = False
                Dim theDate As Date
                If Date.TryParse(theNode.GetAttribute("created"), theDate) Then
                    Created = theDate
                Else
                    theNode.SetAttribute("created", Created.ToString)
                    added = True
                End If
                If Date.TryParse(theNode.GetAttribute("changed"), theDate) Then
                    Changed = theDate
                Else
                    theNode.SetAttribute("changed", Changed.ToString)
                    added = True
                End If
                Return added
            End Function

#End Region

#Region "Search"

            ''' <summary>
            ''' Elements under thePath whose text (or, with inAttributes, an attribute) holds
            ''' theValue; whole text only with wholeText. The search stops at the first hit with
            ''' stopOnFirst.
            ''' </summary>
            Public Function SearchInPath(ByVal theValue As String, Optional ByVal inAttributes As Boolean = False, Optional ByVal caseSensitive As Boolean = False,
                                         Optional ByVal wholeText As Boolean = False, Optional ByVal thePath As String = "/", Optional ByVal stopOnFirst As Boolean = False) As List(Of XmlNode)
                Dim result As New List(Of XmlNode)
                Dim theStart As XmlNode = SelectNode(If(Len(thePath) > 0, thePath, "/"))
                If theStart Is Nothing OrElse Len(theValue) <= 0 Then Return result
                Dim comparison As StringComparison = If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
                Dim matches = Function(text As String) If(wholeText, String.Equals(text.Trim, theValue, comparison), text.IndexOf(theValue, comparison) >= 0)
                For Each theNode As XmlNode In theStart.SelectNodes(".//text()" & If(inAttributes, " | .//@*", ""))
                    If matches(theNode.Value) Then
                        Dim owner As XmlNode = If(TypeOf theNode Is XmlAttribute, DirectCast(theNode, XmlAttribute).OwnerElement, theNode.ParentNode)
                        If Not result.Contains(owner) Then result.Add(owner)
                        If stopOnFirst Then Exit For
                    End If
                Next
                Return result
            End Function

            ''' <summary>
            ''' Asks the value to search for (the title says what is searched, addedLabel), then
            ''' searches under thePath. Nothing when cancelled or where no display exists.
            ''' </summary>
            Public Function SearchDialog(ByVal thePath As String, Optional ByVal addedLabel As String = Nothing) As List(Of XmlNode)
                If Not IsDisplayAvailable() Then Return Nothing
                Dim theValue As String = Interaction.InputBox(LanguageMgnt.GetMessage(39), Trim(LanguageMgnt.GetMessage(48) & " " & addedLabel))
                If Len(theValue) <= 0 Then Return Nothing
                Return SearchInPath(theValue, False, False, False, thePath, False)
            End Function

#End Region

#Region "Card file"

            Private Function CardNode(ByVal thePath As String, ByVal theName As String) As XmlNode
                Dim theNode As XmlNode = SelectNode(thePath)
                Return If(theNode Is Nothing, Nothing, theNode.SelectSingleNode(theName))
            End Function

            ''' <summary>
            ''' Writes the Base64 Logo of the record at thePath to theFile and puts the file name
            ''' in its place (so the card shows the image). False when there is no logo.
            ''' </summary>
            Public Function SaveLogo(ByVal thePath As String, ByVal theFile As String) As Boolean
                Try
                    Dim theLogo As XmlNode = CardNode(thePath, "Logo")
                    If theLogo Is Nothing OrElse Len(theLogo.InnerText.Trim) <= 0 Then Return False
                    File.WriteAllBytes(theFile, Convert.FromBase64String(theLogo.InnerText.Trim))
                    theLogo.InnerText = Path.GetFileName(theFile)
                    AfterChange()
                    Return True
                Catch ex As Exception
                    AddError(InfoLabel & "- saving logo operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Normalises the line breaks of the Notes of the record at thePath ("[BR]" and CR LF
            ''' become LF) so that the card keeps them.
            ''' </summary>
            Public Sub ChangeNotes(ByVal thePath As String)
                Dim theNotes As XmlNode = CardNode(thePath, "Notes")
                If theNotes Is Nothing Then Exit Sub
                theNotes.InnerText = theNotes.InnerText.Replace("[BR]", vbLf).Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Trim
                AfterChange()
            End Sub

            ''' <summary>
            ''' Gives the Web address of the record at thePath a scheme ("http://") when it has
            ''' none, so that the card's link opens.
            ''' </summary>
            Public Sub CheckWeb(ByVal thePath As String)
                Dim theWeb As XmlNode = CardNode(thePath, "Web")
                If theWeb Is Nothing Then Exit Sub
                Dim theValue As String = theWeb.InnerText.Trim
                If theValue.Length > 0 AndAlso Not theValue.Contains("://") Then
                    theWeb.InnerText = "http://" & theValue
                    AfterChange()
                End If
            End Sub

            ''' <summary>
            ''' Removes the custom values without data from the list theName of the record at
            ''' thePath (and the list when it is left empty).
            ''' </summary>
            Public Sub CheckCustom(ByVal thePath As String, ByVal theName As String)
                Dim theList As XmlNode = CardNode(thePath, theName)
                If theList Is Nothing Then Exit Sub
                For Each custom As XmlNode In theList.SelectNodes("Custom").Cast(Of XmlNode).ToList
                    If Len(GetElementValue(custom.SelectSingleNode("Data"))) <= 0 Then theList.RemoveChild(custom)
                Next
                If theList.SelectNodes("Custom").Count = 0 Then theList.ParentNode.RemoveChild(theList)
                AfterChange()
            End Sub

#End Region

        End Class

    End Module

End Namespace
