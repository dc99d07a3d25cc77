' Stand-in for the Microsoft Outlook object model (Microsoft.Office.Interop.Outlook, outside code that
' can't be had here): an application whose default contacts folder is kept in an XML file. The file
' is named by the environment variable OUTLOOK_CONTACTS_FILE, else it is Outlook/contacts.xml in
' the user's local application data folder.

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>
    ''' The default folders a session can open; only the contacts folder is kept.
    ''' </summary>
    Public Enum OlDefaultFolders
        olFolderContacts = 10
    End Enum

    ''' <summary>
    ''' The kinds of item a folder can create; only contact items are kept.
    ''' </summary>
    Public Enum OlItemType
        olContactItem = 2
    End Enum

    ''' <summary>
    ''' Gender of a contact.
    ''' </summary>
    Public Enum OlGender
        olUnspecified = 0
        olFemale = 1
        olMale = 2
    End Enum

    ''' <summary>
    ''' How private a contact is.
    ''' </summary>
    Public Enum OlSensitivity
        olNormal = 0
        olPersonal = 1
        olPrivate = 2
        olConfidential = 3
    End Enum

    ''' <summary>
    ''' The application as the callers hold it.
    ''' </summary>
    Public Interface _Application
        ReadOnly Property Session As [NameSpace]
    End Interface

    ''' <summary>
    ''' The Outlook application; CreateObject("Outlook.Application") finds it by its ProgId.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("Outlook.Application")>
    Public Class Application
        Implements _Application

        ''' <summary>
        ''' The session that opens the contacts store.
        ''' </summary>
        Public ReadOnly Property Session As [NameSpace] Implements _Application.Session
            Get
                Return New [NameSpace]
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A session: opens the default contacts folder and finds items by their IDs.
    ''' </summary>
    Public Class [NameSpace]

        ''' <summary>
        ''' The contacts folder of the store file.
        ''' </summary>
        Public Function GetDefaultFolder(folderType As OlDefaultFolders) As MAPIFolder
            Return New MAPIFolder(ContactStore.FilePath)
        End Function

        ''' <summary>
        ''' The item with the entry ID in the store with the store ID (the default store when none
        ''' is given), or Nothing when there is no such item.
        ''' </summary>
        Public Function GetItemFromID(entryIDItem As String, Optional entryIDStore As Object = Nothing) As Object
            Dim theFolder As New MAPIFolder(ContactStore.FilePath)
            If entryIDStore IsNot Nothing AndAlso Len(entryIDStore.ToString) > 0 AndAlso entryIDStore.ToString <> theFolder.StoreID Then Return Nothing
            Return theFolder.Items.FirstOrDefault(Function(c) c.EntryID = entryIDItem)
        End Function
    End Class

    ''' <summary>
    ''' The contacts folder of one store file.
    ''' </summary>
    Public Class MAPIFolder
        Private ReadOnly theFile As String

        Friend Sub New(file As String)
            theFile = file
        End Sub

        ''' <summary>
        ''' The ID of the store, made from the full path of its file.
        ''' </summary>
        Public ReadOnly Property StoreID As String
            Get
                Using theHash As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
                    Return BitConverter.ToString(theHash.ComputeHash(Text.Encoding.UTF8.GetBytes(Path.GetFullPath(theFile)))).Replace("-", "")
                End Using
            End Get
        End Property

        ''' <summary>
        ''' The contacts saved in the folder, read from its file now.
        ''' </summary>
        Public ReadOnly Property Items As Items
            Get
                Return New Items(theFile, ContactStore.Load(theFile))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The items of a folder; Add creates a new unsaved item that Save writes into the folder.
    ''' </summary>
    Public Class Items
        Implements IEnumerable(Of ContactItem)
        Private ReadOnly theFile As String
        Private ReadOnly theItems As List(Of ContactItem)

        Friend Sub New(file As String, list As List(Of ContactItem))
            theFile = file
            theItems = list
        End Sub

        ''' <summary>
        ''' Number of items saved in the folder.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return theItems.Count
            End Get
        End Property

        ''' <summary>
        ''' A new empty contact of the folder; it is written to the folder by its Save.
        ''' </summary>
        Public Function Add(itemType As OlItemType) As ContactItem
            Return New ContactItem(theFile)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of ContactItem) Implements IEnumerable(Of ContactItem).GetEnumerator
            Return theItems.GetEnumerator
        End Function

        Private Function GetEnumeratorObject() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return theItems.GetEnumerator
        End Function
    End Class

    ''' <summary>
    ''' Reads and writes the contacts file: a Contacts element holding one Contact element per item,
    ''' with one child element per property that has a value.
    ''' </summary>
    Friend NotInheritable Class ContactStore

        ''' <summary>
        ''' The file named by OUTLOOK_CONTACTS_FILE, else Outlook/contacts.xml in the local
        ''' application data folder.
        ''' </summary>
        Public Shared ReadOnly Property FilePath As String
            Get
                Dim theFile As String = Environment.GetEnvironmentVariable("OUTLOOK_CONTACTS_FILE")
                If Len(theFile) > 0 Then Return theFile
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Outlook", "contacts.xml")
            End Get
        End Property

        ''' <summary>
        ''' The items of the file; an empty list when the file does not exist yet.
        ''' </summary>
        Public Shared Function Load(file As String) As List(Of ContactItem)
            Dim theResult As New List(Of ContactItem)
            If Not IO.File.Exists(file) Then Return theResult
            Dim theDocument As XDocument = XDocument.Load(file)
            For Each theElement As XElement In theDocument.Root.Elements("Contact")
                Dim theItem As New ContactItem(file)
                theItem.ReadFrom(theElement)
                theResult.Add(theItem)
            Next
            Return theResult
        End Function

        ''' <summary>
        ''' Writes the item into the file, replacing the element with the same entry ID.
        ''' </summary>
        Public Shared Sub Save(file As String, item As ContactItem)
            Dim theDocument As XDocument
            If IO.File.Exists(file) Then
                theDocument = XDocument.Load(file)
            Else
                If Len(Path.GetDirectoryName(Path.GetFullPath(file))) > 0 Then Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)))
                theDocument = New XDocument(New XElement("Contacts"))
            End If
            Dim theOld As XElement = theDocument.Root.Elements("Contact").FirstOrDefault(Function(e) CStr(e.Attribute("EntryID")) = item.EntryID)
            If theOld IsNot Nothing Then
                theOld.ReplaceWith(item.ToElement)
            Else
                theDocument.Root.Add(item.ToElement)
            End If
            theDocument.Save(file)
        End Sub
    End Class

End Namespace
