' Stand-in for the Thought.vCards library (outside code that can't be had here): the enums and the
' small value classes of a vCard, with every spelling the program's dialogs use (aliases share a value).

Namespace Thought.vCards

    ''' <summary>
    ''' Who may see the card (CLASS property). A card without CLASS is public.
    ''' </summary>
    Public Enum vCardAccessClassification
        [Public] = 0
        [Private] = 1
    End Enum

    ''' <summary>
    ''' Gender of the person (X-GENDER, or GENDER of vCard 4).
    ''' </summary>
    Public Enum vCardGender
        Unknown = 0
        Female = 1
        Male = 2
    End Enum

    ''' <summary>
    ''' Kind of a postal address (ADR types). Values combine as flags; the X_ names stand for the
    ''' extension types X-INTL, X-BUSINESS-2 and X-BUSINESS-3.
    ''' </summary>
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
        Preferred = 64
        Other = 128
        X_BUSINESS_2 = 256
        X_BUSINESS_3 = 512
    End Enum

    ''' <summary>
    ''' Kind of a telephone number (TEL types). Values combine as flags; the combined names
    ''' (HOME_FAX, WORK_VOICE...) are the usual pairs.
    ''' </summary>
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

    ''' <summary>
    ''' Service of an e-mail address (EMAIL type). A card without a known type is Internet.
    ''' </summary>
    Public Enum vCardEmailAddressType
        Internet = 0
        AOL
        AppleLink
        AttMail
        CompuServe
        eWorld
        IBMMail
        MCIMail
        PowerShare
        Prodigy
        Telex
        X400
    End Enum

    ''' <summary>
    ''' Options of a vCard writer; the standard output is the same for both names.
    ''' </summary>
    Public Enum vCardStandardWriterOptions
        None = 0
        [Default] = 0
    End Enum

    ''' <summary>
    ''' A postal address of a card (ADR): street, city, region, postal code and country.
    ''' </summary>
    Public Class vCardDeliveryAddress
        Public Property AddressType As vCardDeliveryAddressTypes
        Public Property Street As String
        Public Property City As String
        Public Property Region As String
        Public Property PostalCode As String
        Public Property Country As String
    End Class

    ''' <summary>
    ''' An e-mail address of a card (EMAIL).
    ''' </summary>
    Public Class vCardEmailAddress
        Public Property Address As String
        Public Property EmailType As vCardEmailAddressType

        ''' <summary>
        ''' An empty Internet address.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' An address of the given service.
        ''' </summary>
        Public Sub New(address As String, emailType As vCardEmailAddressType)
            Me.Address = address
            Me.EmailType = emailType
        End Sub
    End Class

    ''' <summary>
    ''' A telephone number of a card (TEL).
    ''' </summary>
    Public Class vCardPhone
        Public Property FullNumber As String
        Public Property PhoneType As vCardPhoneTypes
    End Class

    ''' <summary>
    ''' A note of a card (NOTE).
    ''' </summary>
    Public Class vCardNote
        Public Property Text As String
    End Class

    ''' <summary>
    ''' The notes of a card; a note can be added as plain text.
    ''' </summary>
    Public Class vCardNoteCollection
        Inherits List(Of vCardNote)

        ''' <summary>
        ''' Adds a note holding the text.
        ''' </summary>
        Public Overloads Sub Add(text As String)
            Add(New vCardNote With {.Text = text})
        End Sub
    End Class

    ''' <summary>
    ''' A web site of a card (URL).
    ''' </summary>
    Public Class vCardWebsite
        Public Property Url As String

        ''' <summary>
        ''' A web site with the address.
        ''' </summary>
        Public Sub New(url As String)
            Me.Url = url
        End Sub
    End Class

    ''' <summary>
    ''' A directory source of a card (SOURCE) and the context it was read in.
    ''' </summary>
    Public Class vCardSource
        Public Property Uri As String
        Public Property Context As String
    End Class

    ''' <summary>
    ''' A photo or logo of a card (PHOTO), kept as the bytes of its image file.
    ''' </summary>
    Public Class vCardPhoto
        Friend ReadOnly Data As Byte()

        ''' <summary>
        ''' A photo made of the bytes of an image file (JPEG, PNG, GIF or BMP).
        ''' </summary>
        Public Sub New(buffer As Byte())
            Data = buffer
        End Sub

        ''' <summary>
        ''' The photo as a bitmap; it does not depend on a stream kept open.
        ''' </summary>
        Public ReadOnly Property GetBitmap As Bitmap
            Get
                Using theStream As New MemoryStream(Data), theImage As Image = Image.FromStream(theStream)
                    Return New Bitmap(theImage)
                End Using
            End Get
        End Property

        ''' <summary>
        ''' The image type named in the PHOTO line, found from the first bytes.
        ''' </summary>
        Friend ReadOnly Property ImageType As String
            Get
                If Data.Length > 3 AndAlso Data(0) = &H89 AndAlso Data(1) = &H50 Then Return "PNG"
                If Data.Length > 3 AndAlso Data(0) = &H47 AndAlso Data(1) = &H49 Then Return "GIF"
                If Data.Length > 3 AndAlso Data(0) = &H42 AndAlso Data(1) = &H4D Then Return "BMP"
                Return "JPEG"
            End Get
        End Property
    End Class

End Namespace
