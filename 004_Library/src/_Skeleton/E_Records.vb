' Scaffold (group E, record components): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryGlobal

    ''' <summary>Categories of a record.</summary>
    Public Module ClassCategoryMgnt

        ''' <summary>Available and selected categories of a record.</summary>
        Public Class ClassCategory

            ''' <summary>New category set of a kind of record.</summary>
            Public Sub New(traceActivity As Boolean, theName As String)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Current category.</summary>
            Public Property Category As String
            ''' <summary>Selected categories.</summary>
            Public Property CategorySelected As List(Of String)
            ''' <summary>Categories not selected.</summary>
            Public Property CategoryUnSelected As List(Of String)

            ''' <summary>Reads the categories from a node.</summary>
            Public Function SetFromXmlNode(theXml As XmlDataMgnt.XmlMgnt, ByRef theNode As XmlNode) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Writes the categories under a node.</summary>
            Public Function PushToXml(theXml As XmlDataMgnt.XmlMgnt, thePath As String, theNode As XmlNode, Optional theName As String = Nothing, Optional traceActivity As Boolean = False) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Asks the selected categories.</summary>
            Public Function DisplaySelected(theList As List(Of String), Optional theTitle As String = Nothing, Optional theOwner As Object = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Copies another category set.</summary>
            Public Function CopyFrom(theSource As ClassCategory, withSelected As Boolean, traceActivity As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Selects the categories of a list.</summary>
            Public Function SetSelectedFromListString(theList As List(Of String), Optional theCategory As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Unselects the categories of a list.</summary>
            Public Function SetUnSelectedFromListString(theList As List(Of String)) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Selects the categories of an array.</summary>
            Public Function SetSelectedFromTable(theList As String(), theCategory As String) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Fills a combo with the selected categories.</summary>
            Public Function PushSelectedToStripCombo(theCombo As ComboBox) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the selected category from a combo.</summary>
            Public Function SetSelectedFromStripCombo(theCombo As ComboBox) As Boolean
                Throw New NotImplementedException()
            End Function

        End Class

    End Module

    ''' <summary>External links of a record.</summary>
    Public Module ExternalLinkMgnt

        ''' <summary>Kinds of links (aliases share a value).</summary>
        Public Enum ExternalType
            None = 0
            [Default] = 0
            Internet = 1
            web = 1
            Website = 1
            WWW = 1
            Link = 1
            blog = 1
            File = 2
            ItFile = 2
            Internal_Picture = 2
            Folder = 3
            Command = 4
            ItIsExecuted = 4
            Email = 5
            vCard = 6
            Onedrive = 7
            facebook = 8
            Facebookpage = 8
            Twitter = 9
            profiles = 10
            myself = 11
        End Enum

        ''' <summary>Checks the external links nodes of a path.</summary>
        Public Function CheckXmlExternalLinks(theXml As XmlDataMgnt.XmlMgnt, thePath As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>One external link.</summary>
        Public Class ClassExternalLink

            ''' <summary>New link of a kind.</summary>
            Public Sub New(Optional theType As ExternalType = ExternalType.None, Optional traceActivity As Boolean = False, Optional readOnlyMode As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>New link.</summary>
            Public Sub New(traceActivity As Boolean, Optional readOnlyMode As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Kind.</summary>
            Public Property Type As ExternalType
            ''' <summary>Target.</summary>
            Public Property Data As String
            ''' <summary>Label.</summary>
            Public Property Label As String
            ''' <summary>Parameters of a command.</summary>
            Public Property Parameters As String
            ''' <summary>Category.</summary>
            Public Property Category As String
            ''' <summary>Notes.</summary>
            Public Property Notes As String
            ''' <summary>Date.</summary>
            Public Property aDate As Date

            ''' <summary>Cells of a grid row.</summary>
            Public ReadOnly Property GetRow As String()
                Get
                    Throw New NotImplementedException()
                End Get
            End Property

            ''' <summary>Edits the link.</summary>
            Public Function Display(theTitle As String, traceActivity As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the link from grid cells.</summary>
            Public Function SetFromRow(theValues As String(), traceActivity As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Copies the link.</summary>
            Public Function CopyTo(theDestination As ClassExternalLink, traceActivity As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

        End Class

        ''' <summary>External links of a record.</summary>
        Public Class ClassExternalLinkList

            ''' <summary>New list.</summary>
            Public Sub New(traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>The links by id.</summary>
            Public Property LinkList As Dictionary(Of Long, ClassExternalLink)

            ''' <summary>Adds a link.</summary>
            Public Function AddLinkValue(theLabel As String, theValue As String, theType As ExternalType) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Adds a link object.</summary>
            Public Sub Add(theLink As ClassExternalLink)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Writes the links under a node.</summary>
            Public Function PushToXml(theXml As XmlDataMgnt.XmlMgnt, thePath As String, theNode As XmlNode, traceActivity As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the links from a node.</summary>
            Public Function SetFromXmlNode(theNode As XmlNode) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the links from a grid.</summary>
            Public Function SetLinkListFromGrid(theGrid As DataGridView) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the links from links by name.</summary>
            Public Function SetLinkListFromLinkList(theLinks As Dictionary(Of String, ClassExternalLink), clearIt As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

        End Class

    End Module

    ''' <summary>History entries of a record.</summary>
    Public Module HistoryView

        ''' <summary>Status of an entry.</summary>
        Public Enum HistoryStatus
            Untracked = 0
            NewItem = 1
            Current = 2
            InfoPhone = 3
            AutoMessage = 4
            Deprecated = 5
            Obsolete = 6
            OutOfDated = 7
            Lost = 8
            Destroyed = 9
        End Enum

        ''' <summary>Default status labels.</summary>
        Public Function GetDefaultHistoryStatus() As List(Of String)
            Throw New NotImplementedException()
        End Function

        ''' <summary>History entries of a record.</summary>
        Public Class ClassHistoryList

            ''' <summary>New list.</summary>
            Public Sub New(traceActivity As Boolean, Optional readOnlyMode As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>The entries by id.</summary>
            Public Property HistoryList As Dictionary(Of Long, ClassHistoryView)

            ''' <summary>Adds an entry.</summary>
            Public Function Add(theEntry As ClassHistoryView) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Fills a grid.</summary>
            Public Sub PushToGrid(theGrid As DataGridView, theStatusList As Collection)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Writes the entries under a node.</summary>
            Public Function PushToXml(theXml As XmlDataMgnt.XmlMgnt, thePath As String, theNode As XmlNode, Optional traceActivity As Boolean = False) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the entries from a node.</summary>
            Public Function SetFromXmlNode(theNode As XmlNode, clearIt As Boolean) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the entries from a grid.</summary>
            Public Function SetHistoryListFromGrid(theGrid As DataGridView, theStatusList As Collection) As Boolean
                Throw New NotImplementedException()
            End Function

        End Class

        ''' <summary>One history entry.</summary>
        Public Class ClassHistoryView

            ''' <summary>New entry.</summary>
            Public Sub New(traceActivity As Boolean, Optional readOnlyMode As Boolean = False)
                Throw New NotImplementedException()
            End Sub

            ''' <summary>Id.</summary>
            Public Property Id As Long
            ''' <summary>Date.</summary>
            Public Property aDate As Date
            ''' <summary>Status.</summary>
            Public Property Status As HistoryStatus
            ''' <summary>Status label.</summary>
            Public Property StatusLabel As String
            ''' <summary>Text.</summary>
            Public Property Information As String

            ''' <summary>Edits the entry.</summary>
            Public Function Display(theStatusList As Collection, Optional theTitle As String = Nothing, Optional theLabel As String = Nothing,
                                    Optional theOwner As Object = Nothing, Optional helpLink As String = Nothing) As Boolean
                Throw New NotImplementedException()
            End Function

            ''' <summary>Cells of a grid row.</summary>
            Public Function GetRow(theStatusList As Collection) As String()
                Throw New NotImplementedException()
            End Function

            ''' <summary>Reads the entry from grid cells.</summary>
            Public Function SetFromRow(theValues As String(), traceActivity As Boolean, theStatusList As Collection) As Boolean
                Throw New NotImplementedException()
            End Function

        End Class

    End Module

End Namespace
