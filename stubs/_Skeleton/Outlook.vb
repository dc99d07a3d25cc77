' Stands in for the Microsoft Office Outlook interop assembly (contact folder access).
' Scaffold: placeholder declarations only, replaced as a whole by the real stand-in.

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>Default folders.</summary>
    Public Enum OlDefaultFolders
        olFolderContacts = 10
    End Enum

    ''' <summary>Gender of a contact.</summary>
    Public Enum OlGender
        olUnspecified = 0
        olFemale = 1
        olMale = 2
    End Enum

    ''' <summary>Kinds of items.</summary>
    Public Enum OlItemType
        olContactItem = 2
    End Enum

    ''' <summary>Sensitivity of an item.</summary>
    Public Enum OlSensitivity
        olNormal = 0
        olPersonal = 1
        olPrivate = 2
        olConfidential = 3
    End Enum

    ''' <summary>The Outlook application.</summary>
    Public Class _Application
        ''' <summary>The session.</summary>
        Public ReadOnly Property Session As [NameSpace]
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class

    ''' <summary>Creatable Outlook application.</summary>
    Public Class Application
        Inherits _Application
    End Class

    ''' <summary>A session.</summary>
    Public Class [NameSpace]
        ''' <summary>A default folder.</summary>
        Public Function GetDefaultFolder(theFolder As OlDefaultFolders) As MAPIFolder
            Throw New NotImplementedException()
        End Function
        ''' <summary>An item by its ids.</summary>
        Public Function GetItemFromID(EntryIDItem As String, Optional EntryIDStore As Object = Nothing) As Object
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>A folder.</summary>
    Public Class MAPIFolder
        ''' <summary>Store id.</summary>
        Public Property StoreID As String
        ''' <summary>Items.</summary>
        Public ReadOnly Property Items As Items
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class

    ''' <summary>Items of a folder.</summary>
    Public Class Items
        Implements IEnumerable
        ''' <summary>Count.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>Creates an item.</summary>
        Public Function Add(Optional theType As Object = Nothing) As Object
            Throw New NotImplementedException()
        End Function
        ''' <summary>Enumerates the items.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>A contact.</summary>
    Public Class ContactItem
        ''' <summary>Account.</summary>
        Public Property Account As String
        ''' <summary>Anniversary.</summary>
        Public Property Anniversary As Date
        ''' <summary>AssistantName.</summary>
        Public Property AssistantName As String
        ''' <summary>AssistantTelephoneNumber.</summary>
        Public Property AssistantTelephoneNumber As String
        ''' <summary>BillingInformation.</summary>
        Public Property BillingInformation As String
        ''' <summary>Birthday.</summary>
        Public Property Birthday As Date
        ''' <summary>Body.</summary>
        Public Property Body As String
        ''' <summary>Business2TelephoneNumber.</summary>
        Public Property Business2TelephoneNumber As String
        ''' <summary>BusinessAddress.</summary>
        Public Property BusinessAddress As String
        ''' <summary>BusinessAddressCity.</summary>
        Public Property BusinessAddressCity As String
        ''' <summary>BusinessAddressCountry.</summary>
        Public Property BusinessAddressCountry As String
        ''' <summary>BusinessAddressPostOfficeBox.</summary>
        Public Property BusinessAddressPostOfficeBox As String
        ''' <summary>BusinessAddressPostalCode.</summary>
        Public Property BusinessAddressPostalCode As String
        ''' <summary>BusinessAddressState.</summary>
        Public Property BusinessAddressState As String
        ''' <summary>BusinessAddressStreet.</summary>
        Public Property BusinessAddressStreet As String
        ''' <summary>BusinessFaxNumber.</summary>
        Public Property BusinessFaxNumber As String
        ''' <summary>BusinessHomePage.</summary>
        Public Property BusinessHomePage As String
        ''' <summary>BusinessTelephoneNumber.</summary>
        Public Property BusinessTelephoneNumber As String
        ''' <summary>CallbackTelephoneNumber.</summary>
        Public Property CallbackTelephoneNumber As String
        ''' <summary>CarTelephoneNumber.</summary>
        Public Property CarTelephoneNumber As String
        ''' <summary>Categories.</summary>
        Public Property Categories As String
        ''' <summary>Children.</summary>
        Public Property Children As String
        ''' <summary>CompanyMainTelephoneNumber.</summary>
        Public Property CompanyMainTelephoneNumber As String
        ''' <summary>CompanyName.</summary>
        Public Property CompanyName As String
        ''' <summary>CreationTime.</summary>
        Public Property CreationTime As Date
        ''' <summary>CustomerID.</summary>
        Public Property CustomerID As String
        ''' <summary>Department.</summary>
        Public Property Department As String
        ''' <summary>Email1Address.</summary>
        Public Property Email1Address As String
        ''' <summary>Email2Address.</summary>
        Public Property Email2Address As String
        ''' <summary>Email3Address.</summary>
        Public Property Email3Address As String
        ''' <summary>EntryID.</summary>
        Public Property EntryID As String
        ''' <summary>FirstName.</summary>
        Public Property FirstName As String
        ''' <summary>Gender.</summary>
        Public Property Gender As OlGender
        ''' <summary>Hobby.</summary>
        Public Property Hobby As String
        ''' <summary>Home2TelephoneNumber.</summary>
        Public Property Home2TelephoneNumber As String
        ''' <summary>HomeAddress.</summary>
        Public Property HomeAddress As String
        ''' <summary>HomeAddressCity.</summary>
        Public Property HomeAddressCity As String
        ''' <summary>HomeAddressCountry.</summary>
        Public Property HomeAddressCountry As String
        ''' <summary>HomeAddressPostOfficeBox.</summary>
        Public Property HomeAddressPostOfficeBox As String
        ''' <summary>HomeAddressPostalCode.</summary>
        Public Property HomeAddressPostalCode As String
        ''' <summary>HomeAddressState.</summary>
        Public Property HomeAddressState As String
        ''' <summary>HomeAddressStreet.</summary>
        Public Property HomeAddressStreet As String
        ''' <summary>HomeFaxNumber.</summary>
        Public Property HomeFaxNumber As String
        ''' <summary>HomeTelephoneNumber.</summary>
        Public Property HomeTelephoneNumber As String
        ''' <summary>IMAddress.</summary>
        Public Property IMAddress As String
        ''' <summary>ISDNNumber.</summary>
        Public Property ISDNNumber As String
        ''' <summary>JobTitle.</summary>
        Public Property JobTitle As String
        ''' <summary>Language.</summary>
        Public Property Language As String
        ''' <summary>LastModificationTime.</summary>
        Public Property LastModificationTime As Date
        ''' <summary>LastName.</summary>
        Public Property LastName As String
        ''' <summary>LastNameAndFirstName.</summary>
        Public Property LastNameAndFirstName As String
        ''' <summary>MailingAddress.</summary>
        Public Property MailingAddress As String
        ''' <summary>MailingAddressCity.</summary>
        Public Property MailingAddressCity As String
        ''' <summary>MailingAddressCountry.</summary>
        Public Property MailingAddressCountry As String
        ''' <summary>MailingAddressPostOfficeBox.</summary>
        Public Property MailingAddressPostOfficeBox As String
        ''' <summary>MailingAddressPostalCode.</summary>
        Public Property MailingAddressPostalCode As String
        ''' <summary>MailingAddressState.</summary>
        Public Property MailingAddressState As String
        ''' <summary>MailingAddressStreet.</summary>
        Public Property MailingAddressStreet As String
        ''' <summary>ManagerName.</summary>
        Public Property ManagerName As String
        ''' <summary>MiddleName.</summary>
        Public Property MiddleName As String
        ''' <summary>MobileTelephoneNumber.</summary>
        Public Property MobileTelephoneNumber As String
        ''' <summary>NickName.</summary>
        Public Property NickName As String
        ''' <summary>OtherAddress.</summary>
        Public Property OtherAddress As String
        ''' <summary>OtherAddressCity.</summary>
        Public Property OtherAddressCity As String
        ''' <summary>OtherAddressCountry.</summary>
        Public Property OtherAddressCountry As String
        ''' <summary>OtherAddressPostOfficeBox.</summary>
        Public Property OtherAddressPostOfficeBox As String
        ''' <summary>OtherAddressPostalCode.</summary>
        Public Property OtherAddressPostalCode As String
        ''' <summary>OtherAddressState.</summary>
        Public Property OtherAddressState As String
        ''' <summary>OtherAddressStreet.</summary>
        Public Property OtherAddressStreet As String
        ''' <summary>OtherFaxNumber.</summary>
        Public Property OtherFaxNumber As String
        ''' <summary>OtherTelephoneNumber.</summary>
        Public Property OtherTelephoneNumber As String
        ''' <summary>PagerNumber.</summary>
        Public Property PagerNumber As String
        ''' <summary>PersonalHomePage.</summary>
        Public Property PersonalHomePage As String
        ''' <summary>PrimaryTelephoneNumber.</summary>
        Public Property PrimaryTelephoneNumber As String
        ''' <summary>Profession.</summary>
        Public Property Profession As String
        ''' <summary>RadioTelephoneNumber.</summary>
        Public Property RadioTelephoneNumber As String
        ''' <summary>ReferredBy.</summary>
        Public Property ReferredBy As String
        ''' <summary>ReminderSet.</summary>
        Public Property ReminderSet As Boolean
        ''' <summary>Sensitivity.</summary>
        Public Property Sensitivity As OlSensitivity
        ''' <summary>Spouse.</summary>
        Public Property Spouse As String
        ''' <summary>TTYTDDTelephoneNumber.</summary>
        Public Property TTYTDDTelephoneNumber As String
        ''' <summary>TelexNumber.</summary>
        Public Property TelexNumber As String
        ''' <summary>Title.</summary>
        Public Property Title As String
        ''' <summary>WebPage.</summary>
        Public Property WebPage As String

        ''' <summary>Shows the contact.</summary>
        Public Sub Display(Optional Modal As Object = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Saves the contact.</summary>
        Public Sub Save()
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
