Namespace LibraryGlobal

    ''' <summary>ListView helpers: search, to and from lists and texts, copy, item edit, and a store of items kept apart.</summary>
    Public Module ListViewMgnt

        ''' <summary>Text of an item in a column numbered from 1 (0 or 1: the item's own text); empty when the item has no such column.</summary>
        Private Function ItemText(theItem As ListViewItem, theColumn As Integer) As String
            Dim theIndex As Integer = Math.Max(theColumn - 1, 0)
            If theIndex < theItem.SubItems.Count Then Return theItem.SubItems(theIndex).Text
            Return ""
        End Function

        ''' <summary>
        ''' Index of the first item after startIndex holding theValue in column theColumn (numbered from 1; below 0: any column),
        ''' only in group theGroup when given; -1 when none.
        ''' </summary>
        Public Function SearchListVPositionValue(theList As ListView, theValue As String, theColumn As Integer, wholeText As Boolean, matchCase As Boolean,
                                                 Optional startIndex As Integer = -1, Optional theOwner As Object = Nothing, Optional theGroup As String = Nothing) As Integer
            If theList Is Nothing OrElse theValue Is Nothing Then Return -1
            Dim theComparison As StringComparison = If(matchCase, StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
            For i As Integer = Math.Max(startIndex + 1, 0) To theList.Items.Count - 1
                Dim theItem As ListViewItem = theList.Items(i)
                If Len(theGroup) > 0 AndAlso (theItem.Group Is Nothing OrElse theItem.Group.Name <> theGroup) Then Continue For
                Dim theTexts As IEnumerable(Of String) = If(theColumn < 0, theItem.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text),
                                                            {ItemText(theItem, theColumn)})
                If theTexts.Any(Function(t) If(wholeText, String.Equals(t, theValue, theComparison), t.IndexOf(theValue, theComparison) >= 0)) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>True when an item holds theValue in column theColumn (numbered from 1; below 0: any column); the first such item is selected (its caller opens the selected item).</summary>
        Public Function IsExistItemString(theList As ListView, theValue As String, theColumn As Integer, wholeText As Boolean, matchCase As Boolean) As Boolean
            Dim theIndex As Integer = SearchListVPositionValue(theList, theValue, theColumn, wholeText, matchCase)
            If theIndex >= 0 Then theList.Items(theIndex).Selected = True
            Return theIndex >= 0
        End Function

        ''' <summary>Texts of column theColumn (numbered from 1; 0 or 1: the items) joined by theSeparator.</summary>
        Public Function ListVtoString(theList As ListView, theSeparator As String, Optional theColumn As Integer = 0) As String
            Return String.Join(theSeparator, ListVtoList(theList, theColumn, False))
        End Function

        ''' <summary>Texts of column theColumn (numbered from 1; 0 or 1: the items), of the checked items only when onlyChecked.</summary>
        Public Function ListVtoList(theList As ListView, Optional theColumn As Integer = 0, Optional onlyChecked As Boolean = False) As List(Of String)
            Dim theValues As New List(Of String)
            If theList Is Nothing Then Return theValues
            For Each theItem As ListViewItem In theList.Items
                If Not onlyChecked OrElse theItem.Checked Then theValues.Add(ItemText(theItem, theColumn))
            Next
            Return theValues
        End Function

        ''' <summary>Reads into theValues the texts of column theColumn (numbered from 1) of the checked items, or of all when onlyChecked is False.</summary>
        Public Sub GetListVColumns(ByRef theValues As List(Of String), theList As ListView, Optional theColumn As Integer = 1, Optional onlyChecked As Boolean = True)
            theValues = ListVtoList(theList, theColumn, onlyChecked)
        End Sub

        ''' <summary>Fills a list view with the texts of a list (after emptying it when clearIt).</summary>
        Public Sub SetListVfromList(theList As ListView, theValues As List(Of String), Optional clearIt As Boolean = True)
            If theList Is Nothing Then Exit Sub
            theList.BeginUpdate()
            If clearIt Then theList.Items.Clear()
            If theValues IsNot Nothing Then
                For Each theValue As String In theValues
                    If Len(theValue) > 0 Then theList.Items.Add(theValue)
                Next
            End If
            theList.EndUpdate()
        End Sub

        ''' <summary>Fills a list view with the parts of theValue cut at theSeparator (after emptying it when clearIt).</summary>
        Public Sub SetListVfromString(theList As ListView, theValue As String, theSeparator As String, Optional clearIt As Boolean = True)
            SetListVfromList(theList, If(theValue, "").Split({theSeparator}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim).ToList, clearIt)
        End Sub

        ''' <summary>Empties a list view, and its groups when clearGroups.</summary>
        Public Sub InititializeLV(theList As ListView, clearGroups As Boolean)
            If theList Is Nothing Then Exit Sub
            theList.Items.Clear()
            If clearGroups Then theList.Groups.Clear()
        End Sub

        ''' <summary>Copies the items (with their groups), the columns when missing and the tag of theSource to theDestination.</summary>
        Public Sub CopyToLV(theSource As ListView, theDestination As ListView)
            If theSource Is Nothing OrElse theDestination Is Nothing OrElse theSource Is theDestination Then Exit Sub
            Dim theStore As New ListViewStore(theSource, Nothing, False)
            theStore.SetTo(theDestination)
        End Sub

        ''' <summary>
        ''' Asks a new text for column valueColumn of an item (SubItems index), its label in column labelColumn; True when it changed.
        ''' </summary>
        Public Function EditListViewItem(theItem As ListViewItem, valueColumn As Integer, labelColumn As Integer, theTitle As String, allowEmpty As Boolean, traceActivity As Boolean) As Boolean
            If theItem Is Nothing OrElse valueColumn < 0 OrElse valueColumn >= theItem.SubItems.Count Then Return False
            Dim theLabel As String = If(labelColumn >= 0 AndAlso labelColumn < theItem.SubItems.Count, theItem.SubItems(labelColumn).Text, Nothing)
            Dim isDone As Boolean = False
            Dim theValue As String = DialogMgnt.DialogText(theLabel, theTitle, theItem.SubItems(valueColumn).Text, False, Nothing, allowEmpty, False, isDone)
            If Not isDone OrElse theValue = theItem.SubItems(valueColumn).Text Then Return False
            theItem.SubItems(valueColumn).Text = theValue
            Return True
        End Function

        ''' <summary>
        ''' Items of a list view kept apart (an address of a document): their texts, label column and group, the columns and the tag of the list.
        ''' In XML a store is a node (its name the name of the store) with attributes Tag and equalContentThan and one child "Item" an item:
        ''' the text as content, attributes Group, GroupHeader, Label and Field (the tag of the label).
        ''' </summary>
        Public Class ListViewStore

            ''' <summary>Name of the store (e.g. the kind of address).</summary>
            Public ReadOnly Property Name As String
            ''' <summary>Tag of the list view the items came from (e.g. "id]|[date]|[kind" of the record).</summary>
            Public Property Tag As String = Nothing
            ''' <summary>The items kept, each with a group of its own name and header.</summary>
            Public Property Items As List(Of ListViewItem) = Nothing
            ''' <summary>Name of another store whose content this one repeats.</summary>
            Public Property equalContentThan As String = Nothing
            ''' <summary>Headers of the columns of the list view.</summary>
            Private ReadOnly theColumns As New List(Of String)

            ''' <summary>Empty store.</summary>
            Public Sub New(traceActivity As Boolean)
            End Sub

            ''' <summary>Store of the items of a list view, named theName.</summary>
            Public Sub New(theList As ListView, theName As String, traceActivity As Boolean)
                Name = theName
                If theList Is Nothing Then Exit Sub
                Tag = If(theList.Tag Is Nothing, Nothing, theList.Tag.ToString)
                Items = New List(Of ListViewItem)
                For Each theColumn As ColumnHeader In theList.Columns
                    theColumns.Add(theColumn.Text)
                Next
                For Each theItem As ListViewItem In theList.Items
                    Items.Add(CopyItem(theItem, If(theItem.Group Is Nothing, Nothing, New ListViewGroup(theItem.Group.Name, theItem.Group.Header))))
                Next
            End Sub

            ''' <summary>Copy of an item (texts, tags, colours) placed in theGroup.</summary>
            Private Shared Function CopyItem(theItem As ListViewItem, theGroup As ListViewGroup) As ListViewItem
                Dim theCopy As ListViewItem = CType(theItem.Clone(), ListViewItem)
                For i As Integer = 0 To theItem.SubItems.Count - 1
                    theCopy.SubItems(i).Tag = theItem.SubItems(i).Tag
                Next
                theCopy.Group = theGroup
                Return theCopy
            End Function

            ''' <summary>
            ''' Replaces the items of a list view by those of the store, adding the groups it lacks (by name) and the columns when it has none;
            ''' the list view takes the tag of the store. True when done.
            ''' </summary>
            Public Function SetTo(theList As ListView) As Boolean
                Try
                    If theList Is Nothing Then Return False
                    theList.BeginUpdate()
                    theList.Items.Clear()
                    If theList.Columns.Count = 0 Then
                        For Each theHeader As String In theColumns
                            theList.Columns.Add(theHeader, 150)
                        Next
                    End If
                    If Items IsNot Nothing Then
                        For Each theItem As ListViewItem In Items
                            Dim theGroup As ListViewGroup = Nothing
                            If theItem.Group IsNot Nothing Then
                                theGroup = theList.Groups(theItem.Group.Name)
                                If theGroup Is Nothing Then theGroup = theList.Groups.Add(theItem.Group.Name, theItem.Group.Header)
                            End If
                            theList.Items.Add(CopyItem(theItem, theGroup))
                        Next
                    End If
                    theList.Tag = Tag
                    theList.EndUpdate()
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("ListViewStore- setting list view operation failed: " & Name & "|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>Reads the store from its XML node (see the class); True when done.</summary>
            Public Function SetFromXmlNode(theXml As XmlDataMgnt.XmlMgnt, theNode As XmlNode) As Boolean
                Try
                    If theNode Is Nothing Then Return False
                    _Name = theNode.Name
                    Tag = AttributeText(theNode, "Tag")
                    equalContentThan = AttributeText(theNode, "equalContentThan")
                    Items = New List(Of ListViewItem)
                    For Each theChild As XmlNode In theNode.SelectNodes("Item")
                        Dim theItem As New ListViewItem(theChild.InnerText)
                        Dim theLabel As ListViewItem.ListViewSubItem = theItem.SubItems.Add(AttributeText(theChild, "Label"))
                        theLabel.Tag = AttributeText(theChild, "Field")
                        Dim theGroup As String = AttributeText(theChild, "Group")
                        If Len(theGroup) > 0 Then theItem.Group = New ListViewGroup(theGroup, If(AttributeText(theChild, "GroupHeader"), theGroup))
                        Items.Add(theItem)
                    Next
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("ListViewStore- reading XML node operation failed.|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>Value of an attribute, Nothing when missing.</summary>
            Private Shared Function AttributeText(theNode As XmlNode, theName As String) As String
                Dim theAttribute As XmlNode = If(theNode.Attributes Is Nothing, Nothing, theNode.Attributes.GetNamedItem(theName))
                Return If(theAttribute Is Nothing, Nothing, theAttribute.Value)
            End Function

        End Class

    End Module

End Namespace
