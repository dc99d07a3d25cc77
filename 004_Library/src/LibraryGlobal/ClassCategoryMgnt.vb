Namespace LibraryGlobal

    ''' <summary>
    ''' Categories of a record (contact, company, product, invoice).
    ''' </summary>
    Public Module ClassCategoryMgnt

        ''' <summary>
        ''' The categories of one record: its main category (Category), the selected ones
        ''' (CategorySelected) and, for the product editor, the offered ones not selected
        ''' (CategoryUnSelected). In the record's XML node they are a "Categories" element whose
        ''' "Category" children hold the main category first, then the other selected ones.
        ''' </summary>
        Public Class ClassCategory

            Private Const cCategories As String = "Categories"
            Private Const cCategory As String = "Category"
            Private ReadOnly mainCategory As String
            Private ReadOnly logActivity As Boolean

            ''' <summary>
            ''' New category set whose main category is theName until another is chosen.
            ''' </summary>
            ''' <param name="traceActivity">True to log the activity.</param>
            ''' <param name="theName">Default main category, as "Service".</param>
            Public Sub New(traceActivity As Boolean, theName As String)
                logActivity = traceActivity
                mainCategory = theName
                Category = theName
                CategorySelected = New List(Of String)
                CategoryUnSelected = New List(Of String)
            End Sub

            Private theMain As String

            ''' <summary>
            ''' Main category: the one set, or the first selected one when the selection (filled
            ''' by a caller too) does not hold it, as the record's node stores it first.
            ''' </summary>
            Public Property Category As String
                Get
                    If CategorySelected IsNot Nothing AndAlso CategorySelected.Count > 0 AndAlso Not CategorySelected.Contains(theMain) Then Return CategorySelected(0)
                    Return theMain
                End Get
                Set(value As String)
                    theMain = value
                End Set
            End Property
            ''' <summary>Selected categories.</summary>
            Public Property CategorySelected As List(Of String)
            ''' <summary>Offered categories that are not selected.</summary>
            Public Property CategoryUnSelected As List(Of String)

            ''' <summary>
            ''' Reads the categories of a record node (the node itself, not its Categories child).
            ''' A node without categories leaves an empty selection and the default main category.
            ''' </summary>
            ''' <param name="theXml">Store of the node.</param>
            ''' <param name="theNode">Record node.</param>
            ''' <returns>False only when the node is Nothing or cannot be read.</returns>
            Public Function SetFromXmlNode(theXml As XmlDataMgnt.XmlMgnt, ByRef theNode As XmlNode) As Boolean
                Try
                    CategorySelected = New List(Of String)
                    CategoryUnSelected = New List(Of String)
                    Category = mainCategory
                    If theNode Is Nothing Then Return False
                    Dim theList As XmlNode = theNode.SelectSingleNode(cCategories)
                    If theList IsNot Nothing Then
                        For Each theChild As XmlNode In theList.SelectNodes(cCategory)
                            AddSelected(theChild.InnerText)
                        Next
                        If CategorySelected.Count > 0 Then Category = CategorySelected(0)
                    End If
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("Category- reading categories from Xml node failed.|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Appends the Categories element to a record node: the selected categories, the main
            ''' one first. Nothing is written when none is selected.
            ''' </summary>
            ''' <param name="theXml">Store of the node.</param>
            ''' <param name="thePath">Path of the record node, as "Contacts/Contact".</param>
            ''' <param name="theNode">Record node, attached or not.</param>
            ''' <param name="theName">Name of the element; "Categories" when Nothing.</param>
            ''' <param name="traceActivity">True to log the activity.</param>
            Public Function PushToXml(theXml As XmlDataMgnt.XmlMgnt, thePath As String, theNode As XmlNode, Optional theName As String = Nothing, Optional traceActivity As Boolean = False) As Boolean
                Try
                    If theNode Is Nothing Then Return False
                    Dim theValues As New List(Of String)
                    If CategorySelected Is Nothing OrElse CategorySelected.Count <= 0 Then Return True
                    If CategorySelected.Contains(Category) Then theValues.Add(Category)
                    For Each theValue As String In CategorySelected
                        If Len(Trim(theValue)) > 0 AndAlso Not theValues.Contains(Trim(theValue)) Then theValues.Add(Trim(theValue))
                    Next
                    Dim theList As XmlNode = theNode.AppendChild(theNode.OwnerDocument.CreateElement(If(Len(theName) > 0, theName, cCategories)))
                    For Each theValue As String In theValues
                        theList.AppendChild(theNode.OwnerDocument.CreateElement(cCategory)).InnerText = theValue
                    Next
                    If traceActivity Or logActivity Then LogEventManagement.WriteTheLog("Category- " & theValues.Count & " categories written under " & thePath)
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("Category- writing categories to Xml node failed: " & thePath & "|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Lets the user check the categories of theList, and add new ones. The selected ones
            ''' come checked.
            ''' </summary>
            ''' <param name="theList">Offered categories.</param>
            ''' <param name="theTitle">Window title.</param>
            ''' <param name="theOwner">Owner window, or Nothing.</param>
            ''' <returns>True when confirmed; CategorySelected then holds the checked categories.</returns>
            Public Function DisplaySelected(theList As List(Of String), Optional theTitle As String = Nothing, Optional theOwner As Object = Nothing) As Boolean
                Try
                    Using theForm As New RecordForm(If(Len(theTitle) > 0, theTitle, cCategories))
                        Dim theChecks As CheckedListBox = theForm.AddField(cCategories, "ListCategory", New CheckedListBox With {.Height = 200, .CheckOnClick = True})
                        Dim theNew As TextBox = theForm.AddField("New", "TextNewCategory", New TextBox)
                        Dim theAdd As Button = theForm.AddField("", "ButtonAddCategory", New Button With {.Text = "Add"})
                        If theList IsNot Nothing Then
                            For Each theValue As String In theList
                                If Len(Trim(theValue)) > 0 AndAlso Not theChecks.Items.Contains(Trim(theValue)) Then theChecks.Items.Add(Trim(theValue), CategorySelected.Contains(Trim(theValue)))
                            Next
                        End If
                        AddHandler theAdd.Click, Sub()
                                                     Dim theValue As String = Trim(theNew.Text)
                                                     If Len(theValue) <= 0 Then Return
                                                     Dim thePosition As Integer = theChecks.Items.IndexOf(theValue)
                                                     If thePosition < 0 Then thePosition = theChecks.Items.Add(theValue)
                                                     theChecks.SetItemChecked(thePosition, True)
                                                     theNew.Clear()
                                                 End Sub
                        If Not theForm.Ask(theOwner) Then Return False
                        Dim theChecked As New List(Of String)
                        For Each theValue As Object In theChecks.CheckedItems
                            theChecked.Add(theValue.ToString)
                        Next
                        Return SetSelectedFromListString(theChecked)
                    End Using
                Catch ex As Exception
                    ErrorListMgnt.AddError("Category- displaying category selection failed.|" & ex.Message, True)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Copies the main category of another set and, with withSelected, its selection.
            ''' </summary>
            Public Function CopyFrom(theSource As ClassCategory, withSelected As Boolean, traceActivity As Boolean) As Boolean
                If theSource Is Nothing Then Return False
                Category = theSource.Category
                If withSelected Then
                    CategorySelected = If(theSource.CategorySelected Is Nothing, New List(Of String), New List(Of String)(theSource.CategorySelected))
                    CategoryUnSelected = If(theSource.CategoryUnSelected Is Nothing, New List(Of String), New List(Of String)(theSource.CategoryUnSelected))
                End If
                Return True
            End Function

            ''' <summary>
            ''' Selects the categories of a list. The main category becomes theCategory when given
            ''' (and is selected too), else stays when it is in the list, else becomes the first of
            ''' the list, or the default one (selected too) when the list is empty.
            ''' </summary>
            Public Function SetSelectedFromListString(theList As List(Of String), Optional theCategory As String = Nothing) As Boolean
                CategorySelected = New List(Of String)
                If theList IsNot Nothing Then
                    For Each theValue As String In theList
                        AddSelected(theValue)
                    Next
                End If
                Return SetMain(theCategory)
            End Function

            ''' <summary>
            ''' Offers the categories of a list that are not selected.
            ''' </summary>
            Public Function SetUnSelectedFromListString(theList As List(Of String)) As Boolean
                CategoryUnSelected = New List(Of String)
                If theList Is Nothing Then Return False
                For Each theValue As String In theList
                    If Len(Trim(theValue)) > 0 AndAlso Not CategorySelected.Contains(Trim(theValue)) AndAlso Not CategoryUnSelected.Contains(Trim(theValue)) Then CategoryUnSelected.Add(Trim(theValue))
                Next
                Return True
            End Function

            ''' <summary>
            ''' Selects the categories of an array (empty entries skipped), theCategory being the main one.
            ''' </summary>
            Public Function SetSelectedFromTable(theList As String(), theCategory As String) As Boolean
                Return SetSelectedFromListString(If(theList Is Nothing, Nothing, New List(Of String)(theList)), theCategory)
            End Function

            ''' <summary>
            ''' Puts the selected categories in a combo's items and the main one in its text.
            ''' </summary>
            Public Function PushSelectedToStripCombo(theCombo As ComboBox) As Boolean
                If theCombo Is Nothing Then Return False
                For Each theValue As String In CategorySelected
                    If Not theCombo.Items.Contains(theValue) Then theCombo.Items.Add(theValue)
                Next
                If Len(Category) > 0 Then theCombo.Text = Category
                Return True
            End Function

            ''' <summary>
            ''' Selects a combo's items and its text, the text being the main category.
            ''' </summary>
            Public Function SetSelectedFromStripCombo(theCombo As ComboBox) As Boolean
                If theCombo Is Nothing Then Return False
                Dim theList As New List(Of String)
                For Each theValue As Object In theCombo.Items
                    theList.Add(theValue.ToString)
                Next
                Return SetSelectedFromListString(theList, theCombo.Text)
            End Function

            Private Sub AddSelected(theValue As String)
                theValue = Trim(theValue)
                If Len(theValue) > 0 AndAlso Not CategorySelected.Contains(theValue) Then CategorySelected.Add(theValue)
                CategoryUnSelected.Remove(theValue)
            End Sub

            ' Sets the main category and puts it at the head of the selection (by its field: the
            ' property follows the list while it changes). With no given category and an empty
            ' selection, the default main category is selected.
            Private Function SetMain(theCategory As String) As Boolean
                If Len(Trim(theCategory)) > 0 Then
                    Category = Trim(theCategory)
                ElseIf CategorySelected.Count <= 0 Then
                    Category = mainCategory
                    If Len(Trim(Category)) <= 0 Then Return True
                ElseIf Not CategorySelected.Contains(theMain) Then
                    Category = CategorySelected(0)
                End If
                CategorySelected.Remove(theMain)
                CategorySelected.Insert(0, theMain)
                CategoryUnSelected.Remove(theMain)
                Return True
            End Function

        End Class

    End Module

End Namespace
