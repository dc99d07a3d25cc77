' Stand-in for the Thought.vCards library (outside code that can't be had here): the vCard model.
' New vCard(path) reads the first card of a .vcf file (vCard 2.1, 3.0 or 4.0 text); the NuGet
' engine FolkerKinzel.VCards can't be used on net48 here (a package it needs is not served).

Namespace Thought.vCards

    ''' <summary>
    ''' One electronic business card: names, organization, addresses, phones, e-mails, notes,
    ''' photos, web sites, sources, categories and dates.
    ''' </summary>
    Public Class vCard
        Public Property AccessClassification As vCardAccessClassification
        Public Property NamePrefix As String
        Public Property GivenName As String
        Public Property AdditionalNames As String
        Public Property FamilyName As String
        Public Property NameSuffix As String
        Public Property Gender As vCardGender
        Public Property BirthDate As Date?
        ''' <summary>
        ''' Last change of the card, in UTC when read from a file.
        ''' </summary>
        Public Property RevisionDate As Date?
        Public Property Organization As String
        Public Property Department As String
        Public Property Office As String
        Public Property Title As String
        Public Property Role As String
        Public Property Mailer As String
        Public Property Latitude As Single
        Public Property Longitude As Single
        Public ReadOnly Property Nicknames As New List(Of String)
        Public ReadOnly Property Categories As New List(Of String)
        Public ReadOnly Property DeliveryAddresses As New List(Of vCardDeliveryAddress)
        Public ReadOnly Property EmailAddresses As New List(Of vCardEmailAddress)
        Public ReadOnly Property Phones As New List(Of vCardPhone)
        Public ReadOnly Property Notes As New vCardNoteCollection
        Public ReadOnly Property Photos As New List(Of vCardPhoto)
        Public ReadOnly Property Websites As New List(Of vCardWebsite)
        Public ReadOnly Property Sources As New List(Of vCardSource)

        ''' <summary>
        ''' An empty card.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads the first card of a .vcf file. The text is taken as UTF-8, or as Windows-1252
        ''' when it is not valid UTF-8.
        ''' </summary>
        Public Sub New(path As String)
            Dim theBytes As Byte() = File.ReadAllBytes(path)
            Dim theText As String
            Try
                theText = New Text.UTF8Encoding(False, True).GetString(theBytes)
            Catch ex As Text.DecoderFallbackException
                theText = Text.Encoding.GetEncoding(1252).GetString(theBytes)
            End Try
            vCardReader.Read(Me, theText.TrimStart(ChrW(&HFEFF)))
        End Sub
    End Class

End Namespace
