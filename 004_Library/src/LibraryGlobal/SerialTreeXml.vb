Namespace LibraryGlobal

    ''' <summary>
    ''' Writes a tree of named nodes with values (built from a TreeNode) to an XML file and reads
    ''' it back: one element per node, named after it, with its value in a "tag" attribute.
    ''' </summary>
    Public Class SerialTreeXml
        Private Const RootElement As String = "Tree"
        Private ReadOnly _logActivity As Boolean

        ''' <summary>
        ''' One node: its Name, its value (Tag, Nothing when it has none) and its children
        ''' (theNodes, Nothing when it has none).
        ''' </summary>
        Public Class DataNode
            Public Property Name As String
            Public Property Tag As Object
            Public Property theNodes As List(Of DataNode)

            Public Sub New()
            End Sub

            ''' <summary>
            ''' The node of theTreeNode and its children.
            ''' </summary>
            Public Sub New(ByVal theTreeNode As TreeNode)
                Name = theTreeNode.Name
                Tag = theTreeNode.Tag
                If theTreeNode.Nodes.Count > 0 Then theNodes = theTreeNode.Nodes.Cast(Of TreeNode).Select(Function(n) New DataNode(n)).ToList
            End Sub
        End Class

        ''' <summary>
        ''' A tree: its top nodes (theNodes, Nothing when empty).
        ''' </summary>
        Public Class DataTree
            Public Property theNodes As List(Of DataNode)

            Public Sub New()
            End Sub

            ''' <summary>
            ''' The tree of theRoot: theRoot itself is the top node with includeRoot, else its
            ''' children are.
            ''' </summary>
            Public Sub New(ByVal theRoot As TreeNode, Optional ByVal includeRoot As Boolean = True)
                If theRoot Is Nothing Then Exit Sub
                If includeRoot Then
                    theNodes = New List(Of DataNode) From {New DataNode(theRoot)}
                ElseIf theRoot.Nodes.Count > 0 Then
                    theNodes = theRoot.Nodes.Cast(Of TreeNode).Select(Function(n) New DataNode(n)).ToList
                End If
            End Sub
        End Class

        Public Sub New(Optional ByVal logActivity As Boolean = False)
            _logActivity = logActivity
        End Sub

        ''' <summary>
        ''' Writes theTree to theFile (encrypted with uncryptValue when given).
        ''' </summary>
        Public Function SerialTreeToXmlFile(ByVal theTree As DataTree, ByVal theFile As String, Optional ByVal uncryptValue As String = Nothing) As Boolean
            Try
                If theTree Is Nothing OrElse Len(theFile) <= 0 Then Return False
                Dim theDoc As New XmlDocument()
                theDoc.AppendChild(theDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
                Dim theRoot As XmlNode = theDoc.AppendChild(theDoc.CreateElement(RootElement))
                WriteNodes(theRoot, theTree.theNodes)
                WriteXmlDocument(theDoc, theFile, uncryptValue)
                If _logActivity Then WriteTheLog("Tree written: " & theFile, "SerialTreeXml")
                Return True
            Catch ex As Exception
                AddError("SerialTreeXml- writing tree to Xml file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        Private Sub WriteNodes(ByVal theParent As XmlNode, ByVal theNodes As List(Of DataNode))
            If theNodes Is Nothing Then Exit Sub
            For Each theNode As DataNode In theNodes
                Dim theElement As XmlElement = theParent.OwnerDocument.CreateElement(XmlConvert.EncodeLocalName(If(Len(theNode.Name) > 0, theNode.Name, "node")))
                If theNode.Tag IsNot Nothing Then theElement.SetAttribute("tag", theNode.Tag.ToString)
                theParent.AppendChild(theElement)
                WriteNodes(theElement, theNode.theNodes)
            Next
        End Sub

        ''' <summary>
        ''' Reads theFile (encrypted with uncryptValue when given) into theTree.
        ''' </summary>
        Public Function unserialTreeFromXmlFile(ByRef theTree As DataTree, ByVal theFile As String, Optional ByVal uncryptValue As String = Nothing) As Boolean
            Try
                If Not File.Exists(theFile) Then Return False
                Dim theRoot As XmlElement = ReadXmlDocument(theFile, uncryptValue).DocumentElement
                If theRoot Is Nothing OrElse theRoot.Name <> RootElement Then Return False
                theTree = New DataTree With {.theNodes = ReadNodes(theRoot)}
                If _logActivity Then WriteTheLog("Tree read: " & theFile, "SerialTreeXml")
                Return True
            Catch ex As Exception
                AddError("SerialTreeXml- reading tree from Xml file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        Private Function ReadNodes(ByVal theParent As XmlNode) As List(Of DataNode)
            Dim result As New List(Of DataNode)
            For Each theElement As XmlElement In theParent.ChildNodes.OfType(Of XmlElement)
                result.Add(New DataNode With {.Name = XmlConvert.DecodeName(theElement.LocalName),
                                              .Tag = If(theElement.HasAttribute("tag"), theElement.GetAttribute("tag"), Nothing),
                                              .theNodes = ReadNodes(theElement)})
            Next
            Return If(result.Count > 0, result, Nothing)
        End Function

    End Class

End Namespace
