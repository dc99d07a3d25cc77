' Stands in for the Thought.vCards library (vCard model and writer).
' Scaffold: placeholder declarations only, replaced as a whole by the real stand-in.

Namespace Thought.vCards

    ''' <summary>Access class of a card.</summary>
    Public Enum vCardAccessClassification
        Unknown = 0
        [Public] = 1
        [Private] = 2
        Confidential = 3
    End Enum

    ''' <summary>Gender.</summary>
    Public Enum vCardGender
        Unknown = 0
        Female = 1
        Male = 2
    End Enum

    ''' <summary>Kinds of postal addresses (aliases share a value).</summary>
    <Flags>
    Public Enum vCardDeliveryAddressTypes
        None = 0
        [Default] = 0
        Domestic = 1
        International = 2
        Intl = 2
        X_INTL = 2
        Postal = 4
        Parcel = 8
        Home = 16
        Work = 32
        PREFERRED = 64
        OTHER = 128
        X_BUSINESS_2 = 256
        X_BUSINESS_3 = 512
    End Enum

    ''' <summary>Kinds of e-mail addresses.</summary>
    Public Enum vCardEmailAddressType
        Internet = 0
        AOL = 1
        AppleLink = 2
        AttMail = 3
        CompuServe = 4
        eWorld = 5
        IBMMail = 6
        MCIMail = 7
        PowerShare = 8
        Prodigy = 9
        Telex = 10
        X400 = 11
    End Enum

    ''' <summary>Kinds of phones (aliases share a value).</summary>
    <Flags>
    Public Enum vCardPhoneTypes
        None = 0
        [Default] = 0
        BBS = 1
        Car = 2
        Cellular = 4
        Cell = 4
        Mobile = 4
        Fax = 8
        Home = 16
        ISDN = 32
        MessagingService = 64
        Msg = 64
        Modem = 128
        Pager = 256
        Preferred = 512
        Pref = 512
        Video = 1024
        Voice = 2048
        Work = 4096
        Pcs = 8192
        Tty = 16384
        X_COM1 = 32768
        X_COM2 = 65536
        WorkFax = Work Or Fax
        HOME_FAX = Home Or Fax
        HOME_ISDN = Home Or ISDN
        HOME_VOICE = Home Or Voice
        WORK_VOICE = Work Or Voice
        X_PAGER_HOME = Pager Or Home
    End Enum

    ''' <summary>Writer options.</summary>
    Public Enum vCardStandardWriterOptions
        None = 0
        [Default] = 0
        IgnoreCommas = 1
    End Enum

    ''' <summary>A card.</summary>
    Public Class vCard
        ''' <summary>Empty card.</summary>
        Public Sub New()
        End Sub
        ''' <summary>Card read from a file.</summary>
        Public Sub New(theFile As String)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Access class.</summary>
        Public Property AccessClassification As vCardAccessClassification
        ''' <summary>Additional names.</summary>
        Public Property AdditionalNames As String
        ''' <summary>Birth date.</summary>
        Public Property BirthDate As Date?
        ''' <summary>Categories.</summary>
        Public ReadOnly Property Categories As New Specialized.StringCollection
        ''' <summary>Addresses.</summary>
        Public ReadOnly Property DeliveryAddresses As New List(Of vCardDeliveryAddress)
        ''' <summary>Department.</summary>
        Public Property Department As String
        ''' <summary>E-mail addresses.</summary>
        Public ReadOnly Property EmailAddresses As New List(Of vCardEmailAddress)
        ''' <summary>Family name.</summary>
        Public Property FamilyName As String
        ''' <summary>Gender.</summary>
        Public Property Gender As vCardGender
        ''' <summary>Given name.</summary>
        Public Property GivenName As String
        ''' <summary>Latitude.</summary>
        Public Property Latitude As Single
        ''' <summary>Longitude.</summary>
        Public Property Longitude As Single
        ''' <summary>Mailer.</summary>
        Public Property Mailer As String
        ''' <summary>Name prefix.</summary>
        Public Property NamePrefix As String
        ''' <summary>Name suffix.</summary>
        Public Property NameSuffix As String
        ''' <summary>Nicknames.</summary>
        Public ReadOnly Property Nicknames As New Specialized.StringCollection
        ''' <summary>Notes.</summary>
        Public ReadOnly Property Notes As New vCardNoteCollection
        ''' <summary>Office.</summary>
        Public Property Office As String
        ''' <summary>Organization.</summary>
        Public Property Organization As String
        ''' <summary>Phones.</summary>
        Public ReadOnly Property Phones As New List(Of vCardPhone)
        ''' <summary>Photos.</summary>
        Public ReadOnly Property Photos As New List(Of vCardPhoto)
        ''' <summary>Revision date.</summary>
        Public Property RevisionDate As Date?
        ''' <summary>Role.</summary>
        Public Property Role As String
        ''' <summary>Sources.</summary>
        Public ReadOnly Property Sources As New List(Of vCardSource)
        ''' <summary>Title.</summary>
        Public Property Title As String
        ''' <summary>Websites.</summary>
        Public ReadOnly Property Websites As New List(Of vCardWebsite)
    End Class

    ''' <summary>A postal address.</summary>
    Public Class vCardDeliveryAddress
        ''' <summary>Kind.</summary>
        Public Property AddressType As vCardDeliveryAddressTypes
        ''' <summary>City.</summary>
        Public Property City As String
        ''' <summary>Country.</summary>
        Public Property Country As String
        ''' <summary>Postal code.</summary>
        Public Property PostalCode As String
        ''' <summary>Region.</summary>
        Public Property Region As String
        ''' <summary>Street.</summary>
        Public Property Street As String
    End Class

    ''' <summary>An e-mail address.</summary>
    Public Class vCardEmailAddress
        ''' <summary>Empty address.</summary>
        Public Sub New()
        End Sub
        ''' <summary>Address of a kind.</summary>
        Public Sub New(theAddress As String, theType As vCardEmailAddressType)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Address.</summary>
        Public Property Address As String
        ''' <summary>Kind.</summary>
        Public Property EmailType As vCardEmailAddressType
    End Class

    ''' <summary>A note.</summary>
    Public Class vCardNote
        ''' <summary>Text.</summary>
        Public Property Text As String
    End Class

    ''' <summary>Notes of a card.</summary>
    Public Class vCardNoteCollection
        Inherits ObjectModel.Collection(Of vCardNote)
        ''' <summary>Adds a note of a text.</summary>
        Public Overloads Sub Add(theText As String)
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>A phone.</summary>
    Public Class vCardPhone
        ''' <summary>Number.</summary>
        Public Property FullNumber As String
        ''' <summary>Kind.</summary>
        Public Property PhoneType As vCardPhoneTypes
    End Class

    ''' <summary>A photo.</summary>
    Public Class vCardPhoto
        ''' <summary>Photo of bytes.</summary>
        Public Sub New(theData As Byte())
            Throw New NotImplementedException()
        End Sub
        ''' <summary>The photo as a bitmap.</summary>
        Public Function GetBitmap() As Bitmap
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>A source of the card.</summary>
    Public Class vCardSource
        ''' <summary>Context.</summary>
        Public Property Context As String
        ''' <summary>Address.</summary>
        Public Property Uri As Uri
    End Class

    ''' <summary>A website.</summary>
    Public Class vCardWebsite
        ''' <summary>Website of an address.</summary>
        Public Sub New(theUrl As String)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Address.</summary>
        Public Property Url As String
    End Class

    ''' <summary>Base card writer.</summary>
    Public MustInherit Class vCardWriter
        ''' <summary>Options.</summary>
        Public Property Options As vCardStandardWriterOptions
        ''' <summary>Writes a card to a file.</summary>
        Public MustOverride Sub Write(theCard As vCard, theFile As String)
    End Class

    ''' <summary>Standard card writer.</summary>
    Public Class vCardStandardWriter
        Inherits vCardWriter
        ''' <summary>Writes a card to a file.</summary>
        Public Overrides Sub Write(theCard As vCard, theFile As String)
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
