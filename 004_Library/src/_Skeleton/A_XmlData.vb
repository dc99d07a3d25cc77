' Scaffold (group A, XML data layer): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryGlobal

    ''' <summary>XML helpers and the XmlMgnt base class of the XML data stores.</summary>
    Public Module XmlDataMgnt

        ''' <summary>Returns the path with a trailing "/".</summary>
        Public Function CheckXmlPath(thePath As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>True when the file starts with the given header.</summary>
        Public Function IsXmlFile(theFile As String, Optional theHeader As String = "<?xml") As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Value of an attribute of a node.</summary>
        Public Function GetAttribute(theNode As XmlNode, attributeName As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Writes a node to a file.</summary>
        Public Function WriteNodeToFile(theNode As XmlNode, theFile As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Text of a node.</summary>
        Public Function GetElementValue(theNode As XmlNode) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Base class of every XML data store.</summary>
        Public Class XmlMgnt
            Inherits LogEventManagement.ClassLogIt

            ''' <summary>The loaded document.</summary>
            Public _theXmlDoc As XmlDocument

            ''' <summary>Empty store.</summary>
            Public Sub New()
            End Sub

            ''' <summary>Empty store.</summary>
            Public Sub New(traceActivity As Boolean, readOnlyMode As Boolean, theOwner As Object)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Store of an XML file.</summary>
            Public Sub New(theFile As String, Optional createIt As Boolean = False, Optional theOwner As Object = Nothing,
                           Optional theRootName As String = "Root", Optional traceActivity As Boolean = False,
                           Optional thePassword As String = Nothing, Optional autoSave As Boolean = False,
                           Optional theLabel As Object = Nothing, Optional autoLoad As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>The loaded document.</summary>
            Public ReadOnly Property theXmlDoc As XmlDocument
                Get
                    Return _theXmlDoc
                End Get
            End Property

            ''' <summary>Load the file when created.</summary>
            Public Property AutoFileLoading As Boolean
            ''' <summary>Save the file on changes.</summary>
            Public Property AutoFileSaving As Boolean
            ''' <summary>The XML file.</summary>
            Public Property theXmlFile As String
            ''' <summary>Password of the encrypted file.</summary>
            Public Property PasswordValue As String
            ''' <summary>Backup folder.</summary>
            Public Property backupFolderTarget As String
            ''' <summary>Backup before saving.</summary>
            Public Property backupBeforeSaving As Boolean
            ''' <summary>Count of kept backups.</summary>
            Public Property backupRotation As Integer
            ''' <summary>One backup a month.</summary>
            Public Property backupMonth As Boolean
            ''' <summary>Read only store.</summary>
            Public Property isReadOnlyAccess As Boolean
            ''' <summary>Name of the root element.</summary>
            Public Property rootName As String

            ''' <summary>Count of nodes at the path.</summary>
            Public Function isPathExist(thePath As String, Optional onlyOne As Boolean = False, Optional theAttribute As String = Nothing, Optional theIndex As Integer = -1) As Integer
                Throw New NotImplementedException()
            End Function

            ''' <summary>Adds an element under a path.</summary>
            Public Function AddElement(thePath As String, elementName As String, elementValue As String, Optional replaceIt As Boolean = False) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Adds an element under a node.</summary>
            Public Function AddElement(theParent As XmlNode, elementName As String, elementValue As String, Optional attributeValue As String = Nothing, Optional attributeName As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Adds an element under a node and returns it.</summary>
            Public Function AddElement(theParent As XmlNode, elementName As String, elementValue As String, ByRef newNode As XmlNode, Optional thePosition As Integer = -1, Optional attributeName As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Sets an attribute at a path.</summary>
            Public Sub SetAttribute(thePath As String, attributeName As String, attributeValue As String)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Sets an attribute of a node.</summary>
            Public Sub SetAttribute(theNode As XmlNode, attributeName As String, attributeValue As String)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Adds an attribute to a node.</summary>
            Public Sub SetAttribute(theNode As XmlNode, theAttribute As XmlAttribute)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Creates an attribute.</summary>
            Public Function CreateAttribute(attributeName As String, attributeValue As String) As XmlAttribute
                Throw New NotImplementedException()
            End Function

            ''' <summary>Text of the element at a path.</summary>
            Public Function GetElementValuePath(thePath As String) As String
                Throw New NotImplementedException()
            End Function

            ''' <summary>Boolean value of the element at a path.</summary>
            Public Function GetElementBooleanPath(thePath As String, defaultValue As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Sets the text of the element at a path.</summary>
            Public Function SetElementValue(thePath As String, theValue As String, createIt As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Value of an attribute at a path.</summary>
            Public Function GetAttributePath(thePath As String, attributeName As String) As String
                Throw New NotImplementedException()
            End Function

            ''' <summary>Node at a path.</summary>
            Public Function GetNode(thePath As String) As XmlNode
                Throw New NotImplementedException()
            End Function

            ''' <summary>Creates a node under a path.</summary>
            Public Function CreateNode(thePath As String, nodeName As String, Optional attributeName As String = Nothing, Optional attributeValue As String = Nothing) As XmlNode
                Throw New NotImplementedException()
            End Function

            ''' <summary>Appends a node under a path.</summary>
            Public Function AddNode(thePath As String, theNode As XmlNode) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Copies a node under a destination node.</summary>
            Public Function CopyNode(thePath As String, theSource As XmlNode, theDestination As XmlNode) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Finds an element by an attribute value.</summary>
            Public Function FindElement(thePath As String, elementName As String, attributeName As String, attributeValue As String) As XmlNode
                Throw New NotImplementedException()
            End Function

            ''' <summary>Deletes an element.</summary>
            Public Function DeleteElement(thePath As String, elementName As String, Optional attributeName As String = Nothing, Optional attributeValue As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Parent node of the given name.</summary>
            Public Function GetParentNode(ByRef theNode As XmlNode, parentName As String) As XmlNode
                Throw New NotImplementedException()
            End Function

            ''' <summary>Saves the document.</summary>
            Public Function SaveIt(Optional forceIt As Boolean = False, Optional thePassword As String = Nothing, Optional noBackup As Boolean = False,
                                   Optional displayIt As Boolean = False, Optional asynchronous As Boolean = False, Optional prefix As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Loads a file.</summary>
            Public Function LoadTheFile(theFile As String, thePassword As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Sets the password.</summary>
            Public Sub SetPassword(thePassword As String)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Creates the default root.</summary>
            Public Function CreateDefaultRoot(Optional theLabel As String = Nothing, Optional theId As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Creates the root with a comment.</summary>
            Public Function CreateRoot(theComment As String, Optional theLabel As String = Nothing, Optional theId As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads child values of a path.</summary>
            Public Function GetValueList(thePath As String, theList As Dictionary(Of String, String), Optional theAttribute As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Writes child values of a path.</summary>
            Public Function SetValueList(thePath As String, theList As Dictionary(Of String, String)) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads attribute values of the nodes at a path.</summary>
            Public Function GetAttributeList(thePath As String, theList As Dictionary(Of String, String), attributeName As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads attribute and element values of the nodes at a path.</summary>
            Public Function GetAttributeAndValueList(thePath As String, theValuePath As String, theList As Dictionary(Of String, String), theColumns As Collection) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads a dictionary from a node.</summary>
            Public Function XmlSetDictionaryList(theNode As XmlNode, theList As Dictionary(Of String, String)) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads a dictionary of counters from a node.</summary>
            Public Function XmlSetDictionaryList(theNode As XmlNode, theList As Dictionary(Of String, Integer)) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Writes a dictionary under a node.</summary>
            Public Function XmlPushDictionaryList(theNode As XmlNode, thePath As String, theList As Dictionary(Of String, String), Optional theName As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Writes a dictionary of counters under a node.</summary>
            Public Function XmlPushDictionaryList(theNode As XmlNode, thePath As String, theList As Dictionary(Of String, Integer), Optional theName As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Gives an id attribute to the nodes that miss it.</summary>
            Public Function CheckAttributeID(Optional thePath As String = "/Root/") As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Gives date attributes to the nodes that miss them.</summary>
            Public Function CheckAttributesDate(Optional thePath As String = "/Root/") As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Checks the customs nodes.</summary>
            Public Sub CheckCustom(thePath As String, customName As String)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Checks the web nodes.</summary>
            Public Sub CheckWeb(thePath As String)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Checks the notes nodes.</summary>
            Public Sub ChangeNotes(thePath As String)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Saves the logos to files.</summary>
            Public Function SaveLogo(thePath As String, theFile As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Asks a search value and searches.</summary>
            Public Function SearchDialog(thePath As String, theLabel As String) As List(Of XmlNode)
                Throw New NotImplementedException()
            End Function

            ''' <summary>Searches a value under a path.</summary>
            Public Function SearchInPath(theValue As String, exactCase As Boolean, ignoreCase As Boolean, wholeText As Boolean, thePath As String, stopOnFirst As Boolean) As List(Of XmlNode)
                Throw New NotImplementedException()
            End Function

        End Class

    End Module

    ''' <summary>XSLT transformation.</summary>
    Public Module XsltDataMgnt

        ''' <summary>Transforms an XML file with an XSLT file.</summary>
        Public Function GetFromXSLTfile(theXmlFile As String, theXslFile As String) As String
            Throw New NotImplementedException()
        End Function

    End Module

    ''' <summary>TreeView to XML file serializer.</summary>
    Public Class SerialTreeXml

        ''' <summary>New serializer.</summary>
        Public Sub New(traceActivity As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Writes a tree to a file.</summary>
        Public Function SerialTreeToXmlFile(theTree As DataTree, theFile As String, theOwner As Object) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Reads a tree from a file.</summary>
        Public Function unserialTreeFromXmlFile(ByRef theTree As DataTree, theFile As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Root of a serialized tree.</summary>
        Public Class DataTree
            ''' <summary>New tree.</summary>
            Public Sub New()
            End Sub
            ''' <summary>Tree of a TreeNode.</summary>
            Public Sub New(theNode As TreeNode, withChildren As Boolean)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>Child nodes.</summary>
            Public Property theNodes As List(Of DataNode)
        End Class

        ''' <summary>One serialized node.</summary>
        Public Class DataNode
            ''' <summary>Name.</summary>
            Public Property Name As String
            ''' <summary>Tag.</summary>
            Public Property Tag As Object
            ''' <summary>Child nodes.</summary>
            Public Property theNodes As List(Of DataNode)
        End Class

    End Class

    ''' <summary>DataTable and DataSet export.</summary>
    Public Module DataExport

        ''' <summary>Writes a table to a CSV file.</summary>
        Public Function DataTableToCSV(theFile As String, theTable As DataTable, addHeader As Boolean, addQuote As Boolean, theSeparator As String, excludedColumns As String()) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Writes a data set to an XML file.</summary>
        Public Function DataSetToXML(theFile As String, theDataSet As DataSet, withSchema As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Writes a table to an XML file.</summary>
        Public Function DataTableToXML(theFile As String, theTable As DataTable, withSchema As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

    End Module

    ''' <summary>CSV import.</summary>
    Public Module DataImport

        ''' <summary>Reads a CSV file into a table.</summary>
        Public Function ImportCSVfileToDataTable(theFile As String, hasHeader As Boolean, hasQuote As Boolean, theSeparator As String, theColumns As Object) As DataTable
            Throw New NotImplementedException()
        End Function

    End Module

    ''' <summary>DataRow helpers.</summary>
    Public Module TableMgnt

        ''' <summary>Hash of a row.</summary>
        Public Function RowHashCode(theRow As DataRow, Optional theColumns As List(Of String) = Nothing, Optional excludeHash As Boolean = True) As String
            Throw New NotImplementedException()
        End Function

    End Module

End Namespace
