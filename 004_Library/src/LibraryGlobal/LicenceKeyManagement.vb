Namespace LibraryGlobal

    ''' <summary>
    ''' The licence of the program. No key file, key, hash or signature is accepted: OpenKeys and
    ''' CheckLicence refuse every one, so a licence stays IsNone (the free edition, with its
    ''' limits) unless the contact server sets it for itself.
    ''' </summary>
    Public Module LicenceKeyManagement

        ''' <summary>Beta marker.</summary>
        Public Const cBETA As String = "Beta"

        ''' <summary>Editions.</summary>
        Public Enum EditionIndex
            ApplicationShareware = 0
            Personal = 1
            Professional = 2
            Advanced = 3
            Enterprise = 4
            Server = 5
            ContactAddress = 6
            ContactAddressLogo = 7
            ContactAddressAdvert1 = 8
            ContactAddressAdvert3 = 9
            ContactAddressLogoAdvert3 = 10
            ECRMContact = 11
        End Enum

        Private ReadOnly editionLabels As String() = {"Shareware", "Personal edition", "Professional edition", "Advanced edition", "Enterprise edition",
                                                      "Server edition", "Contact edition", "Contact and logo edition", "Contact edition with advert",
                                                      "Contact edition with adverts", "Contact and logo edition with adverts", "CRM contact edition"}

        ''' <summary>The licence in use (set by the program's start, the client or the server).</summary>
        Public Property currentLicence As ClassLicence
        ''' <summary>The advert panel is shown.</summary>
        Public Property AdvertizingView As Boolean
        ''' <summary>Beta number, 0 for a release.</summary>
        Public Property BetaEdition As Integer

        ''' <summary>
        ''' A licence: its customer labels and keys as entered, its edition, the program it is for.
        ''' </summary>
        Public Class ClassLicence

            Private ReadOnly logActivity As Boolean

            ''' <summary>
            ''' New licence of no key: the free edition (IsNone) of the running program.
            ''' </summary>
            ''' <param name="traceActivity">True to log the activity.</param>
            Public Sub New(Optional traceActivity As Boolean = False)
                logActivity = traceActivity
                IsNone = True
                AppEditionIndex = EditionIndex.ApplicationShareware
                AppEdition = editionLabels(0)
                AppName = Application.ProductName
                Dim theVersion As Version = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly()).GetName().Version
                AppVersionMajor = theVersion.Major
                AppVersionMinor = theVersion.Minor
                LicenceDate = ""
                CustomerLabel1 = ""
                CustomerLabel2 = ""
                EncryptKey1 = ""
                EncryptKey2 = ""
            End Sub

            ''' <summary>Licence id (0: no licence).</summary>
            Public Property Id As Long
            ''' <summary>Customer label 1 (name).</summary>
            Public Property CustomerLabel1 As String
            ''' <summary>Customer label 2 (company).</summary>
            Public Property CustomerLabel2 As String
            ''' <summary>Key 1 as entered.</summary>
            Public Property EncryptKey1 As String
            ''' <summary>Key 2 as entered.</summary>
            Public Property EncryptKey2 As String
            ''' <summary>Public key.</summary>
            Public Property PublicKey As String
            ''' <summary>Date of the licence.</summary>
            Public Property LicenceDate As String
            ''' <summary>Program of the licence.</summary>
            Public Property AppName As String
            ''' <summary>Edition name.</summary>
            Public Property AppEdition As String
            ''' <summary>Edition.</summary>
            Public Property AppEditionIndex As EditionIndex
            ''' <summary>Major version.</summary>
            Public Property AppVersionMajor As Integer
            ''' <summary>Minor version.</summary>
            Public Property AppVersionMinor As Integer
            ''' <summary>No valid key: the free edition, limited in records.</summary>
            Public Property IsNone As Boolean

            ''' <summary>Personal features: the free edition (all features, limited) or the Personal edition.</summary>
            Public ReadOnly Property IsPersonal As Boolean
                Get
                    Return IsNone OrElse AppEditionIndex = EditionIndex.Personal
                End Get
            End Property

            ''' <summary>Invoices and products: the free edition or Professional and above.</summary>
            Public ReadOnly Property IsProfessional As Boolean
                Get
                    Return IsNone OrElse AppEditionIndex = EditionIndex.Professional OrElse IsAdvanced
                End Get
            End Property

            ''' <summary>Advanced features: the free edition or Advanced and above.</summary>
            Public ReadOnly Property IsAdvanced As Boolean
                Get
                    Return IsNone OrElse AppEditionIndex = EditionIndex.Advanced OrElse IsEnterprise
                End Get
            End Property

            ''' <summary>Network features: the free edition or Enterprise and the server.</summary>
            Public ReadOnly Property IsEnterprise As Boolean
                Get
                    Return IsNone OrElse AppEditionIndex = EditionIndex.Enterprise OrElse AppEditionIndex = EditionIndex.Server
                End Get
            End Property

            ''' <summary>
            ''' Labels of the premium editions that the free edition can try (item 1 ContactAddress,
            ''' item 2 ContactAddressLogo).
            ''' </summary>
            Public ReadOnly Property GetLabelEditionListPremium As Collection
                Get
                    Return New Collection From {editionLabels(EditionIndex.ContactAddress), editionLabels(EditionIndex.ContactAddressLogo)}
                End Get
            End Property

            ''' <summary>
            ''' Label of the edition: "Shareware" for the free edition (with the edition tried, if
            ''' any), else the edition's name.
            ''' </summary>
            Public Function GetLabelEdition() As String
                Dim theLabel As String = If(AppEditionIndex >= 0 AndAlso AppEditionIndex < editionLabels.Length, editionLabels(AppEditionIndex), AppEditionIndex.ToString)
                If Not IsNone Then Return theLabel
                Return editionLabels(0) & If(AppEditionIndex <> EditionIndex.ApplicationShareware, ". Trying the " & theLabel, "")
            End Function

            ''' <summary>
            ''' Shows the key-entry window: customer labels, the two keys, the buy page.
            ''' </summary>
            ''' <param name="AddUser">True to ask the customer labels.</param>
            ''' <param name="AddDemo">True to tell that the free edition goes on without a key.</param>
            ''' <param name="CancelAdvert">True to tell that a key removes the adverts.</param>
            ''' <param name="RemoveDurationProtection">True to tell that a key has no time limit.</param>
            ''' <param name="VersionMention">Added to the window title, or Nothing.</param>
            ''' <param name="BuyAdress">Page to buy a key, or Nothing.</param>
            ''' <returns>True when confirmed with both keys entered; the values are then kept.</returns>
            Public Function GetDialog(AddUser As Boolean, AddDemo As Boolean, CancelAdvert As Boolean, RemoveDurationProtection As Boolean,
                                      VersionMention As String, BuyAdress As String) As Boolean
                Try
                    Using theForm As New RecordForm("Licence - " & AppName & VersionMention)
                        Dim theLabel1 As TextBox = Nothing, theLabel2 As TextBox = Nothing
                        If AddUser Then
                            theLabel1 = theForm.AddField("Name", "TextLabel1", New TextBox With {.Text = CustomerLabel1})
                            theLabel2 = theForm.AddField("Company", "TextLabel2", New TextBox With {.Text = CustomerLabel2})
                        End If
                        Dim theKey1 As TextBox = theForm.AddField("Key 1", "TextKey1", New TextBox)
                        Dim theKey2 As TextBox = theForm.AddField("Key 2", "TextKey2", New TextBox)
                        Dim theNotes As New List(Of String)
                        If AddDemo Then theNotes.Add("Without a key the free edition goes on, limited to 25 records a list.")
                        If CancelAdvert Then theNotes.Add("A key removes the adverts.")
                        If RemoveDurationProtection Then theNotes.Add("A key has no time limit.")
                        If theNotes.Count > 0 Then theForm.AddField("", "LabelNotes", New Label With {.Text = String.Join(vbCrLf, theNotes), .AutoSize = True})
                        If Len(BuyAdress) > 0 Then
                            Dim theBuy As LinkLabel = theForm.AddField("", "LinkBuy", New LinkLabel With {.Text = BuyAdress})
                            AddHandler theBuy.LinkClicked, Sub() OpenWithDefaultHandler(BuyAdress)
                        End If
                        AddHandler theForm.FormClosing, Sub(sender As Object, e As FormClosingEventArgs)
                                                            If theForm.DialogResult = DialogResult.OK AndAlso (Len(Trim(theKey1.Text)) <= 0 OrElse Len(Trim(theKey2.Text)) <= 0) Then e.Cancel = True
                                                        End Sub
                        If Not theForm.Ask() Then Return False
                        If theLabel1 IsNot Nothing Then CustomerLabel1 = Trim(theLabel1.Text)
                        If theLabel2 IsNot Nothing Then CustomerLabel2 = Trim(theLabel2.Text)
                        EncryptKey1 = Trim(theKey1.Text)
                        EncryptKey2 = Trim(theKey2.Text)
                        LicenceDate = Date.Today.ToString("yyyy-MM-dd")
                        Return True
                    End Using
                Catch ex As Exception
                    ErrorListMgnt.AddError("Licence- displaying licence window failed.|" & ex.Message, True)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Reads a key file. No key file validates: the licence is left as it is (IsNone).
            ''' </summary>
            ''' <param name="theFile">Key file.</param>
            ''' <returns>Always False: the key is refused.</returns>
            Public Function OpenKeys(theFile As String) As Boolean
                If logActivity Then LogEventManagement.WriteTheLog("Licence- key file refused: " & If(File.Exists(theFile), theFile, "missing " & theFile))
                Return False
            End Function

            ''' <summary>
            ''' Writes the values entered in GetDialog to a key file (an XML file). The file still
            ''' doesn't validate.
            ''' </summary>
            ''' <param name="theFile">Key file.</param>
            ''' <returns>True when written.</returns>
            Public Function SaveKeys(theFile As String) As Boolean
                Try
                    Dim theDoc As New XmlDocument
                    Dim theRoot As XmlNode = theDoc.AppendChild(theDoc.CreateElement("Licence"))
                    For Each theItem As String() In {({"Label1", CustomerLabel1}), ({"Label2", CustomerLabel2}), ({"Key1", EncryptKey1}),
                                                     ({"Key2", EncryptKey2}), ({"Date", LicenceDate}), ({"Application", AppName})}
                        theRoot.AppendChild(theDoc.CreateElement(theItem(0))).InnerText = theItem(1)
                    Next
                    theDoc.Save(theFile)
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("Licence- writing key file failed: " & theFile & "|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Checks the licence against a program. No licence validates.
            ''' </summary>
            ''' <param name="theApplication">Program name.</param>
            ''' <returns>Always False: the licence is refused.</returns>
            Public Function CheckLicence(theApplication As String) As Boolean
                If logActivity Then LogEventManagement.WriteTheLog("Licence- no valid licence for " & theApplication)
                Return False
            End Function

        End Class

    End Module

End Namespace
