' Holds one customer contact and moves it between several forms. The contact is made of a person
' part (Contact), a professional part, a history list, a category and three stored link strings.
' Data comes in from a grid row (Import), an older v2 XML node (ImportV2), the XML store
' (SetFromXml and SetFromXmlNode), the edit dialog (SetFromWindow) or a company record
' (SetFromCompany). It goes out to the XML store (PushToXml), a vCard 2.1 text, a ListView or the
' edit dialog. The XML methods share one XmlMgnt, switch off its automatic file loading and saving
' while they work, and restore both flags in Finally. Most methods catch every exception, record
' it through addError, and report failure as False or Nothing instead of throwing.
Imports System.Data.SQLite

Imports LibraryGlobal.HistoryView
Imports myCustomer.ClassPersonMgnt
Imports LibraryGlobal.DatabaseMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.ListViewMgnt
Imports LibraryGlobal.WindowFormMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.ClassCategoryMgnt
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryGlobal.StringMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.VbGUImgnt
Imports LibraryGlobal.GraphicsMgnt
Imports LibraryGlobal.FileMgnt
Imports System.Xml


Public Class ClassContactView
    Inherits ClassLogIt

    ''' <summary>
    ''' Identifiers of a linked entry, kept as plain text. PushToXml writes them into an "Outlook"
    ''' child element only when EntryID or StoreID is non-empty, and SetFromXmlNode reads them back
    ''' from that element.
    ''' </summary>
    Public Property OutlookEntryID As String = Nothing
    Public Property OutlookStoreID As String = Nothing
    ''' <summary>
    ''' Stored, written and shown as text; no method here parses it as a date.
    ''' </summary>
    Public Property OutlookDateSync As String = Nothing
    ''' <summary>
    ''' Both constructors create this with the label "Service", so SetFromXmlNode and SetFromWindow
    ''' call into it without a null check. Import and ImportV2 recreate it when EmptyContent or
    ''' SetFromCompany has left it Nothing.
    ''' </summary>
    Public Property theCategory As ClassCategory = Nothing


    ''' <summary>
    ''' Person part: names, streets, phones, e-mails, celebrations, custom values and links. Most
    ''' filling methods create it when it is Nothing. SetFromXmlNode replaces it only when a
    ''' "Contact" child element exists.
    ''' </summary>
    Public Property Contact As ClassPersonView = Nothing
    ''' <summary>
    ''' Company name, company id, job title and colleague relations. Import creates it only when
    ''' column 19 holds a value.
    ''' </summary>
    Public Property Professional As ClassProfessionalView = Nothing
    ''' <summary>
    ''' Created by SetFromXmlNode when a "Historical" child exists, by SetFromWindow whenever it is
    ''' Nothing, and by SetFromCompany when the company has at least one history entry.
    ''' </summary>
    Public Property Histories As ClassHistoryList = Nothing

    ''' <summary>
    ''' Builds an empty record: only the category exists, while Contact, Professional and Histories
    ''' stay Nothing until an import or load fills them.
    ''' </summary>
    Public Sub New(Optional traceActivity As Boolean = False)
        Try
            Me.logActivity = traceActivity
            Me.InfoLabel = "Contact"

            Me.theCategory = New ClassCategory(Me.logActivity, "Service")


        Catch ex As System.Exception
            addError(Me.InfoLabel & "- newing ContactView from Xml Node.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the record from one stored Contact element. A failed load is only logged, so the
    ''' caller gets an object holding whatever SetFromXmlNode managed to set before it stopped, such
    ''' as an Id read before a later step failed.
    ''' </summary>
    Public Sub New(ByRef theXml As XmlMgnt, theNode As Xml.XmlNode, Optional traceActivity As Boolean = False)
        Try
            Me.logActivity = traceActivity
            Me.InfoLabel = "Contact"


            Me.theCategory = New ClassCategory(Me.logActivity, "Service")

            If Not Me.SetFromXmlNode(theXml, theNode) Then
                Me.logIt("Unable to initialize new Contact object.")
            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- building ContactView from Xml Node.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Drops all four parts, category included, leaving only the base fields. Import, ImportV2 and
    ''' SetFromWindow create a new Contact when needed; Import and ImportV2 also create a new
    ''' category.
    ''' </summary>
    Public Sub EmptyContent()
        Try

            Me.theCategory = Nothing

            Me.Contact = Nothing

            Me.Professional = Nothing
            Me.Histories = Nothing

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- initializing object values operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one field of the principal address entry. The entry is created with defaultStreet =
    ''' True by whichever of columns 22 to 26 is imported first, so later columns fill the same
    ''' entry: importing Street then City gives one address with both set. Contact must already
    ''' exist; Import creates it before calling. A field name other than the five listed matches no
    ''' Case, yet the method still returns True.
    ''' </summary>
    Private Function SetPrincipalStreet(theContent As String, theField As String) As Boolean
        SetPrincipalStreet = False

        Try

            If Contact.Streets Is Nothing Then
                Contact.Streets = New Dictionary(Of String, ClassStreetView)
            End If
            If Not Contact.Streets Is Nothing Then

                ' The principal address is kept under the label GetClassLabel("Contact", 40), as the
                ' default one. Column 41 of the grid import uses the same label as its e-mail type.
                Dim locationStreet As String = GetClassLabel("Contact", 40)
                If Not Contact.Streets.ContainsKey(locationStreet) Then
                    Contact.Streets.Add(locationStreet, New ClassStreetView(Me.logActivity) With {.defaultStreet = True})
                End If
                If Contact.Streets.ContainsKey(locationStreet) Then
                    Select Case theField
                        Case "Street"
                            Contact.Streets(locationStreet).Street = theContent
                        Case "Zipcode"
                            Contact.Streets(locationStreet).Zipcode = theContent
                        Case "City"
                            Contact.Streets(locationStreet).City = theContent
                        Case "State"
                            Contact.Streets(locationStreet).State = theContent
                        Case "Country"
                            Contact.Streets(locationStreet).Country = theContent
                    End Select
                    SetPrincipalStreet = True
                End If
            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- setting address field operation failed: " & theField & "|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Creates or updates the address stored under theType; an empty theType returns False and
    ''' changes nothing. Street and otherDetails are always overwritten, even with Nothing. Postal
    ''' code, city, state and country are written only when non-empty, in invariant upper case, so
    ''' theCity "lyon" is stored as "LYON". A new entry is added to Streets only after its fields
    ''' are set; an existing entry is edited in place through the same reference.
    ''' </summary>
    Public Function SetAddress(theType As String, Optional theStreet As String = Nothing _
                               , Optional thePostalCode As String = Nothing, Optional theCity As String = Nothing _
                               , Optional theState As String = Nothing, Optional theCountry As String = Nothing _
                               , Optional theOther As String = Nothing) As Boolean
        SetAddress = False

        Try

            If Len(theType) > 0 Then

                If Contact.Streets Is Nothing Then
                    Contact.Streets = New Dictionary(Of String, ClassStreetView)
                End If
                If Contact.Streets Is Nothing Then
                    addError(Me.InfoLabel & "- allocating addresses list operation failed.|" & theType)
                    Exit Function
                End If

                Dim theAddress As ClassStreetView = Nothing
                If Contact.Streets.ContainsKey(theType) Then
                    theAddress = Contact.Streets(theType)
                Else
                    theAddress = New ClassStreetView(Me.logActivity)
                End If

                If Not theAddress Is Nothing Then

                    theAddress.Street = theStreet
                    If Len(thePostalCode) > 0 Then theAddress.Zipcode = thePostalCode.ToUpperInvariant
                    If Len(theCity) > 0 Then theAddress.City = theCity.ToUpperInvariant
                    If Len(theState) > 0 Then theAddress.State = theState.ToUpperInvariant
                    If Len(theCountry) > 0 Then theAddress.Country = theCountry.ToUpperInvariant
                    theAddress.otherDetails = theOther

                    If Not Contact.Streets.ContainsKey(theType) Then Contact.Streets.Add(theType, theAddress)
                    SetAddress = True
                Else
                    addError(Me.InfoLabel & "- setting address values operation failed.|" & theType)
                End If

            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- setting Contact address operation failed: " & theType & "|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Appends a phone under the next integer key, which is the current Count: with keys 0 and 1
    ''' present, the new phone gets key 2. Value and type are trimmed. Empty content adds nothing
    ''' and returns False. The same type may be added any number of times, so importing the same row
    ''' twice gives duplicate phones. If the keys are not a dense run from 0, Count can equal an
    ''' existing key; Add then throws and the Catch returns False.
    ''' </summary>
    Public Function AddPhone(theContent As String, theType As String) As Boolean
        AddPhone = False

        Try

            If Len(theContent) > 0 Then

                If Contact.Phones Is Nothing Then
                    Contact.Phones = New Dictionary(Of Integer, ClassPhoneView)
                End If
                If Not Contact.Phones Is Nothing Then

                    Dim thePhone As New ClassPhoneView(Me.logActivity)

                    If Not thePhone Is Nothing Then
                        thePhone.aPhone = Trim(theContent)
                        thePhone.aType = Trim(theType)

                        Contact.Phones.Add(Contact.Phones.Count, thePhone)
                        AddPhone = True
                    Else
                        addError(Me.InfoLabel & "- allocating phone object operation failed.|" & theType)
                    End If
                Else
                    addError(Me.InfoLabel & "- allocating phones list operation failed.|" & theType)
                End If

            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- adding phone field operation failed: " & theType & "|" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Same scheme as AddPhone, for e-mails: the key is the current Count, address and type are
    ''' trimmed, and empty content adds nothing.
    ''' </summary>
    Public Function AddEmail(theContent As String, theType As String) As Boolean
        AddEmail = False

        Try

            If Len(theContent) > 0 Then

                If Contact.Emails Is Nothing Then
                    Contact.Emails = New Dictionary(Of Integer, ClassEmailView)
                End If
                If Not Contact.Emails Is Nothing Then

                    Dim theEmail As New ClassEmailView(Me.logActivity)

                    If Not theEmail Is Nothing Then
                        theEmail.anEmail = Trim(theContent)
                        theEmail.aType = Trim(theType)

                        Contact.Emails.Add(Contact.Emails.Count, theEmail)
                        AddEmail = True
                    Else
                        addError(Me.InfoLabel & "- allocating email object operation failed.|" & theType)
                    End If
                Else
                    addError(Me.InfoLabel & "- allocating emails list operation failed.|" & theType)
                End If

            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- adding email field operation failed: " & theType & "|" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Sets a labelled free-text value in customDetail. With acceptNulContent = False, blank or
    ''' space-only content is skipped and the method returns False; with the default True, an empty
    ''' string is stored. With replaceIfExist = False an existing value is kept and the method
    ''' returns False, so the first value wins; the default overwrites it. Returns True once the
    ''' value is stored.
    ''' </summary>
    Public Function SetCustom(theContent As String, theType As String _
                               , Optional replaceIfExist As Boolean = True _
                               , Optional acceptNulContent As Boolean = True) As Boolean
        SetCustom = False

        Try
            If Not acceptNulContent _
                AndAlso Len(Trim(theContent)) <= 0 Then Exit Function


            If Contact.customDetail Is Nothing Then
                Contact.customDetail = New Dictionary(Of String, String)
            End If

            If Not Contact.customDetail Is Nothing Then
                If Not Contact.customDetail.ContainsKey(theType) Then
                    Contact.customDetail.Add(theType, theContent)
                Else
                    If Not replaceIfExist Then Exit Function
                    Contact.customDetail(theType) = theContent
                End If
                SetCustom = True
            Else
                addError(Me.InfoLabel & "- allocating customs list operation failed.|" & theType)
            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- setting custom field operation failed: " & theType & "|" & ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Adds a link to the person's external link list, creating the list first if needed. The
    ''' result is whatever AddLinkValue returns for the label, value and type. It is private, and
    ''' Import is its only caller here.
    ''' </summary>
    Private Function SetExternalLink(theContent As String, theLabel As String _
                                     , Optional linkType As ExternalType = ExternalType.Default) As Boolean

        SetExternalLink = False

        Try
            If Contact.externalLinks Is Nothing Then Contact.externalLinks = New ClassExternalLinkList(Me.logActivity)

            If Not Contact.externalLinks Is Nothing Then
                SetExternalLink = Contact.externalLinks.AddLinkValue(theLabel, theContent, linkType)
            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- setting external link operation failed: " & theLabel & "|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Collects header entries from the person part and then the professional part into one sorted
    ''' dictionary passed by reference. A Nothing argument is replaced by a new dictionary that the
    ''' caller receives back. A part's failure is recorded, but the method still returns True, so
    ''' False means only that an exception occurred.
    ''' </summary>
    Public Function GetHeader(byRef theList as SortedDictionary(of string,string)) as boolean

        GetHeader = False
        try

            If theList Is Nothing Then theList = New SortedDictionary(Of String, String)
            If Not theList Is Nothing Then

                If Not Me.Contact Is Nothing Then
                    If not me.Contact.GetHeader(theList) Then AddError("Error on getting Contact header list")
                End If
                  If Not Me.Professional Is Nothing Then
                    If not me.Professional.GetHeader(theList) Then AddError("Error on getting Professional header list")
                End If

                getHeader = True
            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- getting import header list operation failed.|" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Fills the record from one grid row. Each cell is matched by its column Name, or by its
    ''' HeaderText when the name is empty, against "Column1" to "Column63". Other columns and empty
    ''' cells are skipped, and values are trimmed. Contact.Id is copied from Me.Id first, so Id
    ''' should be set before calling. The row counts as imported only when a last name was found; a
    ''' row holding only an e-mail returns False even though Contact has been filled.
    ''' </summary>
    Public Function Import(dataRow As DataGridViewRow) As Boolean
        Import = False
        ' Holds the current column name, so an error message shows which column failed.
        Dim locateInfo As String = Nothing
        Try

            ' A missing row returns False without touching the record.
            If dataRow Is Nothing Then Exit Function

            Dim theValue As String = Nothing

            If Contact Is Nothing Then Contact = New ClassPersonView(Me.logActivity)

            If Contact Is Nothing Then
                AddError(Me.InfoLabel & "- unable to allocate new Contact object to import values from row.")
                Exit Function
            End If

            Contact.Id = Me.Id

            For theCell As Integer = 0 To dataRow.Cells.Count - 1

                ' A non-string cell value such as a date or number is turned into current-culture
                ' text, which the date columns then test with IsDate.
                If dataRow.Cells(theCell).Value Is Nothing OrElse Len(dataRow.Cells(theCell).Value.ToString) <= 0 Then Continue For
                theValue = Trim(dataRow.Cells(theCell).Value.ToString)

                locateInfo = dataRow.DataGridView.Columns(theCell).Name

                If Len(locateInfo) <= 0 Then locateInfo = dataRow.DataGridView.Columns(theCell).HeaderText

                Select Case locateInfo
                    ' Every Column1 value is appended to CategorySelected without a duplicate
                    ' check. It becomes Category only while Category is still empty.
                    Case "Column" & 1
                        If Me.theCategory Is Nothing Then Me.theCategory = New ClassCategory(Me.logActivity, theValue)
                        If Not Me.theCategory Is Nothing Then
                            If Len(Me.theCategory.Category) <= 0 Then Me.theCategory.Category = theValue
                            If Me.theCategory.CategorySelected Is Nothing Then Me.theCategory.CategorySelected = New List(Of String)
                            If Not Me.theCategory.CategorySelected Is Nothing Then Me.theCategory.CategorySelected.Add(theValue)
                        End If

                    ' Created is set on both the record and the person only when the text parses
                    ' as a date; otherwise both keep their previous values.
                    Case "Column" & 2
                        If IsDate(theValue) Then
                            Me.Created = CDate(theValue)
                            Contact.Created = Me.Created
                        End If
                    ' CBool accepts "True", "False" and numeric text such as "1". Any other text
                    ' throws, and the outer Catch then ends the whole import with False.
                    Case "Column" & 3
                        Contact.Personal = CBool(theValue)
                    Case "Column" & 4
                        Contact.Reminder = CBool(theValue)

                    Case "Column" & 5
                        Contact.Title = theValue
                    Case "Column" & 6
                        Contact.firstName = theValue
                    Case "Column" & 7
                        Contact.secondFirstName = theValue
                    Case "Column" & 8
                        Contact.lastName = theValue
                    Case "Column" & 9
                        Contact.surName = theValue
                    Case "Column" & 10
                        Contact.suffixeName = theValue

                    Case "Column" & 11
                        Contact.Nationality = theValue

                    Case "Column" & 12
                        ' Each celebration column uses Dictionary.Add, so its key must not be
                        ' present yet. Importing into a person that already has a birthday throws,
                        ' and the import ends with False.
                        If IsDate(theValue) Then
                            If Contact.Celebration Is Nothing Then Contact.Celebration = New Dictionary(Of CelebrationType, Date)
                            If Not Contact.Celebration Is Nothing Then Contact.Celebration.Add(CelebrationType.Birthday, CDate(theValue))
                        End If

                    Case "Column" & 13
                        If IsDate(theValue) Then
                            If Contact.Celebration Is Nothing Then Contact.Celebration = New Dictionary(Of CelebrationType, Date)
                            If Not Contact.Celebration Is Nothing Then Contact.Celebration.Add(CelebrationType.Mariage, CDate(theValue))
                        End If
                    Case "Column" & 14
                        If IsDate(theValue) Then
                            If Contact.Celebration Is Nothing Then Contact.Celebration = New Dictionary(Of CelebrationType, Date)
                            If Not Contact.Celebration Is Nothing Then Contact.Celebration.Add(CelebrationType.Deadth, CDate(theValue))
                        End If


                    Case "Column" & 15 : Contact.Notes = theValue
                    Case "Column" & 16
                        Contact.Web = theValue
                        If Not StrIn(Contact.Web, "://", False, 10) And Len(Contact.Web) > 0 Then
                            Contact.Web = "https://" & Contact.Web
                        End If

                    Case "Column" & 17
                        ' The Facebook-page link is stored under label Contact 12, the same label
                        ' PushToListView uses for the web row.
                        SetExternalLink(theValue, GetClassLabel("Contact", 12), ExternalType.Facebookpage)

                    Case "Column" & 18
                        ' A non-numeric rank is ignored. CInt rounds to even, so "2.5" gives 2 and
                        ' "3.5" gives 4.
                        If IsNumeric(theValue) Then Contact.Rank = CInt(theValue)

                    Case "Column" & 19
                        ' Import creates Professional only here, so a row without column 19 leaves
                        ' it Nothing.
                        If Me.Professional Is Nothing Then Me.Professional = New ClassProfessionalView(Me.logActivity)
                        If Not Me.Professional Is Nothing Then Me.Professional.jobTitle = theValue
                    Case "Column" & 20
                        If IsDate(theValue) Then Contact.Changed = CDate(theValue)
                    Case "Column" & 21
                        SetCustom(theValue, GetClassLabel("Company", 30))
                    Case "Column" & 22 : SetPrincipalStreet(theValue, "Street")
                    Case "Column" & 23 : SetPrincipalStreet(theValue, "Zipcode")
                    Case "Column" & 24 : SetPrincipalStreet(theValue, "City")
                    Case "Column" & 25 : SetPrincipalStreet(theValue, "State")
                    Case "Column" & 26 : SetPrincipalStreet(theValue, "Country")
                    ' Phone columns come in pairs per type label, with the suffixes " 1" and " 2":
                    ' columns 27 and 28 use label 1, columns 29 and 30 use label 2, and so on up
                    ' to label 7. Because of the suffix the type differs from the bare label, so
                    ' GetBasicVCard reaches these phones through its InStr branch, not the exact
                    ' Case.
                    Case "Column" & 27 : AddPhone(theValue, GetClassLabel("Phone", 1) & " 1")
                    Case "Column" & 28 : AddPhone(theValue, GetClassLabel("Phone", 1) & " 2")
                    Case "Column" & 29 : AddPhone(theValue, GetClassLabel("Phone", 2) & " 1")
                    Case "Column" & 30 : AddPhone(theValue, GetClassLabel("Phone", 2) & " 2")
                    Case "Column" & 31 : AddPhone(theValue, GetClassLabel("Phone", 3) & " 1")
                    Case "Column" & 32 : AddPhone(theValue, GetClassLabel("Phone", 3) & " 2")
                    Case "Column" & 33 : AddPhone(theValue, GetClassLabel("Phone", 4) & " 1")
                    Case "Column" & 34 : AddPhone(theValue, GetClassLabel("Phone", 4) & " 2")
                    Case "Column" & 35 : AddPhone(theValue, GetClassLabel("Phone", 5) & " 1")
                    Case "Column" & 36 : AddPhone(theValue, GetClassLabel("Phone", 5) & " 2")
                    Case "Column" & 37 : AddPhone(theValue, GetClassLabel("Phone", 6) & " 1")
                    Case "Column" & 38 : AddPhone(theValue, GetClassLabel("Phone", 6) & " 2")
                    Case "Column" & 39 : AddPhone(theValue, GetClassLabel("Phone", 7) & " 1")
                    Case "Column" & 40 : AddPhone(theValue, GetClassLabel("Phone", 7) & " 2")
                    ' Column 41 uses the principal-address label as its e-mail type, while columns
                    ' 42 and 43 use the numbered e-mail label 3. GetBasicVCard writes such types
                    ' as plain EMAIL;INTERNET lines unless a type equals e-mail label 1 or 32.
                    Case "Column" & 41 : AddEmail(theValue, GetClassLabel("Contact", 40))
                    Case "Column" & 42 : AddEmail(theValue, GetClassLabel("Email", 3) & " 2")
                    Case "Column" & 43 : AddEmail(theValue, GetClassLabel("Email", 3) & " 3")
                    Case "Column" & 44 : SetCustom(theValue, GetClassLabel("Contact", 20))
                    Case "Column" & 45 : SetCustom(theValue, GetClassLabel("Contact", 21))
                    ' Columns 46 to 48 and 61 to 63 become typed external links, each under its
                    ' own label. The three label-26 links are told apart by the suffixes 1 to 3.
                    Case "Column" & 46 : SetExternalLink(theValue, GetClassLabel("Contact", 22), ExternalType.Twitter)
                    Case "Column" & 47 : SetExternalLink(theValue, GetClassLabel("Contact", 23), ExternalType.facebook)
                    Case "Column" & 48 : SetExternalLink(theValue, GetClassLabel("Contact", 24), ExternalType.facebook)
                    ' Four numbered custom slots. SetCustom replaces by default, so if two columns
                    ' map to one label, the later column's value stays.
                    Case "Column" & 49 : SetCustom(theValue, GetClassLabel("Contact", 25) & " 1")
                    Case "Column" & 50 : SetCustom(theValue, GetClassLabel("Contact", 25) & " 2")
                    Case "Column" & 51 : SetCustom(theValue, GetClassLabel("Contact", 25) & " 3")
                    Case "Column" & 52 : SetCustom(theValue, GetClassLabel("Contact", 25) & " 4")
                    Case "Column" & 53 : SetCustom(theValue, GetClassLabel("Company", 42))
                    Case "Column" & 54 : SetCustom(theValue, GetClassLabel("Company", 43))
                    Case "Column" & 55 : SetCustom(theValue, GetClassLabel("Company", 44))
                    Case "Column" & 56 : SetCustom(theValue, GetClassLabel("Company", 45))
                    Case "Column" & 57 : SetCustom(theValue, GetClassLabel("Company", 46))
                    Case "Column" & 58 : SetCustom(theValue, GetClassLabel("Company", 47))
                    Case "Column" & 59 : SetCustom(theValue, GetClassLabel("Company", 48))
                    Case "Column" & 60 : SetCustom(theValue, GetClassLabel("Company", 49))
                    Case "Column" & 61
                        SetExternalLink(theValue, GetClassLabel("Contact", 26) & " 1", ExternalType.facebook)
                    Case "Column" & 62
                        SetExternalLink(theValue, GetClassLabel("Contact", 26) & " 2", ExternalType.facebook)
                    Case "Column" & 63
                        SetExternalLink(theValue, GetClassLabel("Contact", 26) & " 3", ExternalType.facebook)


                End Select

            Next

            ' Only a non-empty last name makes the row count; ImportV2, by contrast, builds a last
            ' name from the Id.
            If Len(Contact.lastName) > 0 Then
                Import = True
            Else
                logIt("Unable to import data without Lastname value.")
            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- importing Contact row values operation failed: " & locateInfo & "|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Loads a record from the older node layout. The person part reads the node first, with
    ''' Histories passed along; only if that succeeds are dates, Id, category and professional data
    ''' taken. The category attribute is required: without it the method returns False after the
    ''' person part has already been filled. v2Categories is shared across calls by reference and
    ''' gathers each distinct trimmed category once, so importing many nodes builds the full
    ''' category list.
    ''' </summary>
    Public Function ImportV2(v2Node As Xml.XmlNode, byRef v2Categories As List(Of String), Optional getId As Boolean = False) As Boolean
        ImportV2 = False
        Try

            If v2Node Is Nothing Then Exit Function
            If Contact Is Nothing Then Contact = New ClassPersonView(Me.logActivity)

            If Contact Is Nothing Then
                addError(Me.InfoLabel & "- unable to allocate new Contact object to import values from v2 node.")
                Exit Function
            End If

            If Contact.SetFromXmlNodeV2(v2Node, Me.Histories, True) Then
                Dim theAttribute As XmlAttribute = Nothing

                ' Created and Changed come from the person part, which read them from the node.
                Me.Created = Contact.Created
                Me.Changed = Contact.Changed
                ' Id is read only when getId is True; otherwise the record keeps its current Id,
                ' which also feeds the fallback last name below.
                If getId Then
                    theAttribute = v2Node.Attributes.GetNamedItem("id")
                    If Not theAttribute Is Nothing Then
                        ' CLng throws on non-numeric id text, and the Catch then returns False.
                        Id = CLng(theAttribute.InnerText)
                        Contact.Id = Id
                    Else
                        logIt("Unable to set from v2 node with empty Id: id - " & v2Node.Name)
                    End If
                End If
                ' Trim turns a Nothing last name into an empty string, so it counts as empty. An
                ' empty last name becomes "Contact " plus the Id: Id 42 gives "Contact 42".
                If Trim(Contact.lastName).Length <= 0 Then Contact.lastName = "Contact " & Id

                theAttribute = v2Node.Attributes.GetNamedItem("category")
                If Not theAttribute Is Nothing Then
                    ' The category object is created from the attribute only when it is missing.
                    ' An existing one has its Category overwritten and the value appended to its
                    ' selection.
                    If Me.theCategory Is Nothing Then Me.theCategory = New ClassCategory(Me.logActivity, Trim(theAttribute.InnerText))
                    If Not Me.theCategory Is Nothing Then
                        If v2Categories Is Nothing Then v2Categories = New List(Of String)
                        If Not v2Categories Is Nothing AndAlso
                           Not v2Categories.Contains(Trim(theAttribute.InnerText)) Then
                            v2Categories.Add(Trim(theAttribute.InnerText))
                        End If
                        Me.theCategory.Category = Trim(theAttribute.InnerText)
                        If Me.theCategory.CategorySelected Is Nothing _
                        Then Me.theCategory.CategorySelected = New List(Of String)
                        If Not Me.theCategory.CategorySelected Is Nothing _
                         Then Me.theCategory.CategorySelected.Add(Trim(theAttribute.InnerText))
                    End If
                Else
                    addError(Me.InfoLabel & "- unable to load v2 contact node with empty: id|" & v2Node.Name)
                    Exit Function
                End If

                ' A failure of the professional part is only logged; the import still returns
                ' True.
                If Me.Professional Is Nothing _
                Then Me.Professional = New ClassProfessionalView(Me.logActivity, False)
                If Not Me.Professional Is Nothing _
                 AndAlso Not Professional.SetFromXmlNodeV2(v2Node, getId) _
                 Then logIt("Unsuccessful of imported v2 Contact professional data: " & Contact.lastName)


                ImportV2 = True
            End If


        Catch ex As System.Exception
            addError(Me.InfoLabel & "- importing v2 Contact Node values operation failed.|" & ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Builds a vCard 2.1 text line by line. Optional parts appear only when present: nickname,
    ''' notes, phones, addresses of recognised types, web, birthday and anniversary, e-mails, up to
    ''' four custom values, partner, photo, categories, organisation and title. The header is set
    ''' before the Try, and REV and END are added in Finally. Even when a step throws, the caller
    ''' gets a card that begins and ends properly and holds whatever was written before the error.
    ''' </summary>
    Public Function GetBasicVCard(Optional includeImage As Boolean = False) As String
        GetBasicVCard = "BEGIN:VCARD" & vbNewLine & "VERSION:2.1" & vbNewLine
        Try

            ' The UID is built from the numeric Id, so two records with the same Id give the same
            ' UID.
            GetBasicVCard &= "UID:urn:uuid:" & Me.Id.ToString & vbNewLine

            If Not Me.Contact Is Nothing Then
                ' N lists last name, first name, additional name, prefix and suffix, separated by
                ' semicolons in the vCard field order; Nothing parts give empty fields.
                GetBasicVCard &= "N:" & Me.Contact.lastName & ";" & Me.Contact.firstName & ";" &
                                 Me.Contact.secondFirstName & ";" & Me.Contact.Title & ";" & Me.Contact.suffixeName & vbNewLine
                ' FN joins title, first name, last name and suffix with single spaces and trims
                ' only the ends. With title and suffix empty, "Ann" and "Lee" give "Ann Lee", but
                ' an empty first name leaves two spaces between title and last name.
                GetBasicVCard &= "FN:" & Trim(
                    Contact.Title & " " & Contact.firstName & " " & Contact.lastName _
                    & " " & Contact.suffixeName) & vbNewLine

                If Len(Contact.surName) > 0 Then GetBasicVCard &= "NICKNAME:" & Me.Contact.surName & vbNewLine

                ' Notes are quoted-printable encoded so line breaks and accented characters fit in
                ' the one-line property, with the character set declared alongside.
                If Len(Me.Contact.Notes) > 0 _
                    Then GetBasicVCard &= "NOTE;CHARSET=Windows-1252;ENCODING=QUOTED-PRINTABLE:" &
                                          Library.Tool.TextConvert.EncodeQuotedPrintable(Me.Contact.Notes) & vbNewLine

                If Not Me.Contact.Phones Is Nothing Then

                    ' The default phone is written first with PREF; then every phone is written
                    ' again by its type, so the default number normally appears twice.
                    GetBasicVCard &= "TEL;PREF:" & Me.Contact.GetDefaultPhone & vbNewLine

                    For Each thePhone As ClassPhoneView In Me.Contact.Phones.Values
                        ' Exact label matches are tried first. The Case Else then looks with InStr
                        ' for a type that holds a label, such as one with a numbered suffix. A type
                        ' holding none of the six labels is left out.
                        Select Case thePhone.aType
                            Case GetClassLabel("Phone", 1)
                                GetBasicVCard &= "TEL;HOME:" & thePhone.aPhone & vbNewLine
                            Case GetClassLabel("Phone", 2)
                                GetBasicVCard &= "TEL;CELL;VOICE:" & thePhone.aPhone & vbNewLine
                            Case GetClassLabel("Phone", 3)
                                GetBasicVCard &= "TEL;WORK;VOICE:" & thePhone.aPhone & vbNewLine
                            Case GetClassLabel("Phone", 6)
                                GetBasicVCard &= "TEL;WORK;FAX:" & thePhone.aPhone & vbNewLine
                            Case GetClassLabel("Phone", 19)
                                GetBasicVCard &= "X-MS-TEL;VOICE;COMPANY:" & thePhone.aPhone & vbNewLine
                            Case GetClassLabel("Phone", 22)
                                GetBasicVCard &= "X-MS-TEL;VOICE;ASSISTANT:" & thePhone.aPhone & vbNewLine
                            Case Else
                                If InStr(thePhone.aType, GetClassLabel("Phone", 1)) > 0 Then
                                    GetBasicVCard &= "TEL;HOME:" & thePhone.aPhone & vbNewLine
                                ElseIf InStr(thePhone.aType, GetClassLabel("Phone", 2)) > 0 Then
                                    GetBasicVCard &= "TEL;CELL;VOICE:" & thePhone.aPhone & vbNewLine
                                ElseIf InStr(thePhone.aType, GetClassLabel("Phone", 3)) > 0 Then
                                    GetBasicVCard &= "TEL;WORK;VOICE:" & thePhone.aPhone & vbNewLine
                                ElseIf InStr(thePhone.aType, GetClassLabel("Phone", 6)) > 0 Then
                                    GetBasicVCard &= "TEL;WORK;FAX:" & thePhone.aPhone & vbNewLine
                                ElseIf InStr(thePhone.aType, GetClassLabel("Phone", 19)) > 0 Then
                                    GetBasicVCard &= "X-MS-TEL;VOICE;COMPANY:" & thePhone.aPhone & vbNewLine
                                ElseIf InStr(thePhone.aType, GetClassLabel("Phone", 22)) > 0 Then
                                    GetBasicVCard &= "X-MS-TEL;VOICE;ASSISTANT:" & thePhone.aPhone & vbNewLine
                                End If


                        End Select
                    Next
                End If

                ' An address key is written only when it occurs inside one of the four street
                ' labels (InStr searches the label for the key). A key equal to label 7 gives
                ' ADR;HOME. Labels 9 and 11 both give ADR;POSTAL. Keys matching none are left out
                ' of the card.
                If Not Me.Contact.Streets Is Nothing Then
                    For Each theAddressKey As String In Me.Contact.Streets.Keys

                        If InStr(GetClassLabel("Street", 7), theAddressKey) > 0 Then
                            GetBasicVCard &= "ADR;HOME"
                        ElseIf InStr(GetClassLabel("Street", 8), theAddressKey) > 0 Then
                            GetBasicVCard &= "ADR;WORK"
                        ElseIf InStr(GetClassLabel("Street", 9), theAddressKey) > 0 Then
                            GetBasicVCard &= "ADR;POSTAL"
                        ElseIf InStr(GetClassLabel("Street", 11), theAddressKey) > 0 Then
                            GetBasicVCard &= "ADR;POSTAL"
                        Else
                            Continue For
                        End If
                        ' The ADR value starts with empty post-office-box and extended-address
                        ' fields (the ";;"), followed by street, city, state, postal code and
                        ' country. A default address adds PREF.
                        GetBasicVCard &= (If(Me.Contact.Streets(theAddressKey).defaultStreet, ";PREF", "")) & ":;;" &
                                         Me.Contact.Streets(theAddressKey).Street & ";" &
                                         Me.Contact.Streets(theAddressKey).City & ";" &
                                         Me.Contact.Streets(theAddressKey).State & ";" &
                                         Me.Contact.Streets(theAddressKey).Zipcode & ";" &
                                         Me.Contact.Streets(theAddressKey).Country & vbNewLine

                    Next
                End If

                If Len(Me.Contact.Web) > 0 _
                    Then GetBasicVCard &= "URL;WORK:" & Me.Contact.Web & vbNewLine

                ' Only birthday and marriage dates are written, as year then two-digit month and
                ' day: 5 March 1980 gives 19800305. Death and general celebration dates are
                ' skipped.
                If Not Me.Contact.Celebration Is Nothing Then

                    For Each theKey As CelebrationType In Me.Contact.Celebration.Keys
                        Select Case theKey
                            Case CelebrationType.Birthday
                                GetBasicVCard &= "BDAY:"
                            Case CelebrationType.Mariage
                                GetBasicVCard &= "X-MS-ANNIVERSARY:"
                            Case Else
                                Continue For
                        End Select
                        GetBasicVCard &= Me.Contact.Celebration(theKey).Year _
                            & Format(Me.Contact.Celebration(theKey).Month, "00") _
                            & Format(Me.Contact.Celebration(theKey).Day, "00") & vbNewLine
                    Next
                End If

                ' Type label 1 is marked preferred and label 32 becomes an IM address; any other
                ' type gives a plain Internet e-mail line. Several e-mails of label 1 would each
                ' be marked PREF.
                If Not Me.Contact.Emails Is Nothing Then

                    For Each theEmail As ClassEmailView In Me.Contact.Emails.Values

                        Select Case theEmail.aType
                            Case GetClassLabel("Email", 1)
                                GetBasicVCard &= "EMAIL;PREF;INTERNET:"
                            Case GetClassLabel("Email", 32)
                                GetBasicVCard &= "X-MS-IMADDRESS:"
                            Case Else
                                GetBasicVCard &= "EMAIL;INTERNET:"
                        End Select

                        GetBasicVCard &= theEmail.anEmail & vbNewLine

                    Next
                End If

                ' Custom values are numbered CUSTOM1 to CUSTOM4 in dictionary order, skipping
                ' empty ones. Values after the fourth non-empty one are dropped.
                If Not Me.Contact.customDetail Is Nothing Then
                    Dim theIndex As Integer = 1

                    For Each theValue As String In Contact.customDetail.Values
                        If Len(theValue) > 0 Then
                            GetBasicVCard &= "X-MS-TEXT;CUSTOM" & theIndex & ":" & theValue & vbNewLine
                            theIndex += 1
                            If theIndex > 4 Then Exit For

                        End If
                    Next

                End If

                ' The partner is written only by name, as the spouse property.
                If len(ME.Contact.PartnerName) >0 Then _
                    GetBasicVCard &= "X-MS-SPOUSE:" & ME.Contact.PartnerName & vbNewLine

            End If


            ' The photo is written as one base64 line followed by an empty line that closes the
            ' base64 block.
            If includeImage And Not Me.Contact.Photo Is Nothing Then
                GetBasicVCard &= "PHOTO;ENCODING=BASE64:" & vbNewLine _
                    & System.Convert.ToBase64String(Me.Contact.Photo, 0, Me.Contact.Photo.Length) _
                    & vbNewLine & vbNewLine
            End If

            ' Selected categories are joined with commas, and Left cuts off the trailing comma:
            ' "A,B," becomes "A,B".
            If Not Me.theCategory Is Nothing _
                AndAlso Not Me.theCategory.CategorySelected Is Nothing Then

                GetBasicVCard &= "CATEGORIES:"
                For Each theString As String In Me.theCategory.CategorySelected
                    GetBasicVCard &= theString & ","
                Next

                GetBasicVCard = Left(GetBasicVCard, Len(GetBasicVCard) - 1)
                GetBasicVCard &= vbNewLine
            End If

            If Not Me.Professional Is Nothing Then
                ' ORG ends with ";" after the company name, leaving the department field empty.
                If len(Me.Professional.CompanyName) >0 then _
                GetBasicVCard &= "ORG;CHARSET=Windows-1252:" & Me.Professional.CompanyName & ";" & vbNewLine
                If len(Me.Professional.jobTitle) >0 then _
                GetBasicVCard &= "TITLE:" & Me.Professional.jobTitle & vbNewLine
             End If

                
        Catch ex As System.Exception
            addError(Me.InfoLabel & "- getting vCard values from contact operation failed.|" & ex.Message)
        Finally

            ' The time parts are padded to two digits with Format; the date parts are joined as
            ' plain numbers.
            GetBasicVCard &= vbNewLine & "REV:" _
                    & Me.Changed.Year & Me.Changed.Month & Me.Changed.Day & "Z" _
                    & Format(Me.Changed.Hour, "00") & Format(Me.Changed.Minute, "00") & Format(Me.Changed.second, "00") & "Z" _
                    & vbNewLine
            GetBasicVCard &= "END:VCARD" & vbNewLine

        End Try
    End Function

    ''' <summary>
    ''' Looks up the Contact element with the given id under /Root/&lt;theRoot&gt;. The first
    ''' isPathExist call is passed True and must return 0 or more. The call for the Contact elements
    ''' is passed False and must return a positive value before FindElement is tried. Returns
    ''' Nothing when either test fails or on error; otherwise it returns FindElement's result.
    ''' </summary>
    Public Function XmlContactExists(byRef theXml as XmlMgnt, idContact as long _
                                     , optional theRoot as string = "Contacts") as xml.XmlNode
        XmlContactExists = nothing
        Try

            ' theRoot selects the top element; the default gives "/Root/Contacts".
            Dim theXmlPath as string = "/Root/" & theRoot

            If theXml.isPathExist(theXmlPath, True) >= 0 Then
                logIt("Xml node exist: " & theXmlPath)

                If theXml.isPathExist(theXmlPath & "/Contact", False) > 0 Then
                    logIt("Xml Contact node exist: Contact")
                    XmlContactExists = theXml.FindElement(theXmlPath, "Contact", "id", idContact.ToString)
                End If
            End If

        Catch ex as System.Exception
            addError(InfoLabel & "- checking Contact Node exist operation failed: " & Cstr(idContact) & "|" & ex.Message)
        End Try
    End function


    ''' <summary>
    ''' Removes this record's Contact element, matched by Me.Id, from /Root/&lt;theRoot&gt;. While
    ''' Contact elements exist it returns True even if none had this id, because a failed
    ''' DeleteElement is only logged; PushToXml can then go on and append a fresh node. When there
    ''' are no Contact elements, errorNonExisting = False still gives True as long as isPathExist
    ''' reports the root path, so a first save into an empty store succeeds. A Nothing XmlMgnt
    ''' returns False.
    ''' </summary>
    Public Function DeleteXmlNode(byRef theXml as XmlMgnt _
                      , Optional theRoot as String = "Contacts" _
                      , Optional errorNonExisting as boolean = false _
                      , Optional addIt as boolean = true) as boolean
        DeleteXmlNode = false
        If not theXml is nothing Then
            ' The two automatic flags are saved here, kept off for the whole operation and put
            ' back in Finally, so the caller's settings survive an exception.
            Dim LoadFileOnError as boolean = theXml.AutoFileLoading
            Dim SaveFileOnError as boolean = theXml.AutoFileSaving


            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                Dim thePath As String = "/Root/" & theRoot

                If theXml.isPathExist(thePath & "/Contact", addIt, thePath) > 0 Then
                    ' Matching is against Me.Id, not against an id passed by the caller.
                    If theXml.DeleteElement(thePath, "Contact", "id", Me.Id.ToString) Then
                        logIt("Xml Contact node is deleted: " & Me.Id.ToString)
                    Else
                        logIt("Xml Contact node is not deleted: " & Me.Id.ToString)
                    End If
                    DeleteXmlNode = True
                ElseIf Not errorNonExisting Then
                    If theXml.isPathExist(thePath, addIt) >= 0 Then DeleteXmlNode = True
                End If

            Catch ex As System.Exception
                AddError(InfoLabel & "- data deleting to Xml Doc failed.|" & ex.Message)
            Finally

                theXml.AutoFileLoading = LoadFileOnError
                theXml.AutoFileSaving = SaveFileOnError

            End Try
        End If
    End Function

    ''' <summary>
    ''' Loads the record with id idContact from the store. A Nothing XmlMgnt or an id of 0 or less
    ''' returns False at once, before the flags are touched. On success, a positive setId replaces
    ''' the Id read from the node, so the loaded data can be given another Id; HashValue is then
    ''' recomputed after that change.
    ''' </summary>
    Public Function SetFromXml(byRef theXml as XmlMgnt _
                               , ByVal idContact As Long _
                               , Optional theRoot As String = "Contacts" _
                               , Optional setId As Long = 0) As Boolean
        SetFromXml = False
        If theXml Is Nothing Or idContact <= 0 Then Exit Function

        Dim LoadFileOnError As Boolean = theXml.AutoFileLoading
        Dim SaveFileOnError As Boolean = theXml.AutoFileSaving
        Try

            theXml.AutoFileLoading = False
            theXml.AutoFileSaving = False

            Dim theXmlPath As String = "/Root/" & theRoot

            If theXml.isPathExist(theXmlPath, True) >= 0 Then
                If theXml.isPathExist(CheckXmlPath(theXmlPath) & "Contact", False) > 0 Then

                    If SetFromXmlNode(theXml, theXml.FindElement(theXmlPath, "Contact", "id", idContact.ToString)) Then
                        If setId > 0 Then Id = setId
                        Me.HashValue = Me.GetHashCode.ToString
                        SetFromXml = True
                    End If

                End If
            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- setting data from id operation failed: " & CStr(idContact) & "|" & ex.Message)
        Finally

            theXml.AutoFileLoading = LoadFileOnError
            theXml.AutoFileSaving = SaveFileOnError

        End Try
    End Function


    ''' <summary>
    ''' Reads one stored Contact element. The id attribute is required; without it the method
    ''' returns False before anything else changes. Outlook, Contact, Professional and Historical
    ''' children are optional. Each child that is present replaces the matching part with a new
    ''' object, while a missing child leaves the previous part in place. A part that fails to load
    ''' is only logged, so True means the id was read and no exception occurred.
    ''' </summary>
    Public Function SetFromXmlNode(byref theXml as XmlMgnt, theNode As Xml.XmlNode) As Boolean
        SetFromXmlNode = False
        Try

            If theNode Is Nothing Then Exit Function

            Dim theAttribute As Xml.XmlAttribute = theNode.Attributes.GetNamedItem("id")
            If Not theAttribute Is Nothing Then
                ' CLng throws on non-numeric id text, and the Catch reports a failed load with the
                ' record unchanged.
                Id = CLng(theAttribute.InnerText)
            Else
                addError(Me.InfoLabel & "- unable to load Contact node with empty: id|" & theNode.Name)
                Exit Function
            End If

            ' Created and Changed default to the current time and are replaced only by attribute
            ' text that IsDate accepts.
            Me.Created = Now()
            theAttribute = theNode.Attributes.GetNamedItem("created")
            If Not theAttribute Is Nothing Then
                If IsDate(theAttribute.InnerText) Then _
                    Me.Created = CDate(theAttribute.InnerText)
            End If

            Me.Changed = Now()
            theAttribute = theNode.Attributes.GetNamedItem("changed")
            If Not theAttribute Is Nothing Then
                If IsDate(theAttribute.InnerText) Then _
                    Me.Changed = CDate(theAttribute.InnerText)
            End If
            ' Each of the three stored identifiers is read only when its element exists; an absent
            ' element keeps the previous value.
            Dim theChild as xml.XmlNode = theNode.SelectSingleNode("Outlook")
            If Not theChild Is Nothing Then
                Dim theOutlook as xml.XmlNode = theChild.SelectSingleNode("StoreID")
                if Not theOutlook Is Nothing Then Me.OutlookStoreID = theOutlook.InnerText.Trim
                theOutlook = theChild.SelectSingleNode("EntryID")
                if Not theOutlook Is Nothing Then Me.OutlookEntryID = theOutlook.InnerText.Trim
                theOutlook = theChild.SelectSingleNode("OutlookDateSync")
                if Not theOutlook Is Nothing Then Me.OutlookDateSync = theOutlook.InnerText.Trim
            End If

            theChild = theNode.SelectSingleNode("Contact")
            If Not theChild Is Nothing Then

                ' A new person object replaces any earlier one before it is filled, so data from a
                ' previous load is not mixed in.
                Contact = New ClassPersonView(Me.logActivity)
                If Contact Is Nothing Then
                    logIt("Unable to load Xml contact information in null object: " & Me.Id)
                ElseIf Not Contact.SetFromXmlNode(theXml, theChild) Then
                    logIt("Unable to set contact object: " & Me.Id)
                End If
            End If

            ' The category is passed the whole Contact element rather than a child node, and uses
            ' the instance made by the constructor.
            if Not Me.theCategory.SetFromXmlNode(theXml, theNode) Then _
                logIt("Unable to set category from Xml: " & Me.Id)

            theChild = theNode.SelectSingleNode("Professional")
            If Not theChild Is Nothing Then

                ' Professional is created with False as its second argument here, as in every
                ' other method except Import.
                Professional = New ClassProfessionalView(Me.logActivity, False)
                If Professional Is Nothing Then
                    logIt("Unable to load Xml Professional, information in null object: " & Me.Id)
                ElseIf Not Professional.SetFromXmlNode(theChild) Then
                    logIt("Unable to set from Professional data of Contact object: " & Me.Id)
                End If

            End If

            theChild = theNode.SelectSingleNode("Historical")
            If Not theChild Is Nothing Then

                Histories = New ClassHistoryList(Me.logActivity, False)
                If Histories Is Nothing Then
                    logIt("Unable to load Xml Historical, information in null object: " & Me.Id)
                ElseIf Not Histories.SetFromXmlNode(theChild, True) Then
                    logIt("Unable to set from Xml Historical data of Contact object: " & Me.Id)
                End If

            End If

            ' HashValue is stored as text from GetHashCode once all parts are set; SetFromXml
            ' stores it again after changing the Id.
            Me.HashValue = Me.GetHashCode.ToString

            SetFromXmlNode = True

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- setting Contact object from Xml Node failed|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes the record as a new Contact element under /Root/&lt;theRoot&gt;. Unless
    ''' dontDeletePrevious is True, the element with the same id is removed first, and a failed
    ''' removal stops the push with False; with True nothing is removed and the path is only
    ''' checked. The node comes from CreateNode and is passed to AddNode only after its attributes,
    ''' the optional Outlook child and every part's children are set. AddNode's result is returned.
    ''' Failures of single parts are only logged.
    ''' </summary>
    Public Function PushToXml(byRef theXml as XmlMgnt _
                              , optional dontDeletePrevious as boolean = false _
                              , optional theRoot as string = "Contacts") as boolean
        PushToXml = False

        If not theXml is nothing Then

            dim LoadFileOnError as boolean=theXml.AutoFileLoading
            dim SaveFileOnError as boolean=theXml.AutoFileSaving
            Try
                If Not theXml Is Nothing Then

                    theXml.AutoFileLoading=False
                    theXml.AutoFileSaving=False

                    Dim theXmlPath as string = "/Root/" & theRoot
                    Dim theNode As Xml.XmlNode = Nothing


                    If Not dontDeletePrevious Then
                        If Not Me.DeleteXmlNode(theXml, theRoot) Then
                            AddError(Me.InfoLabel & "- unable to push values to Xml database.|Delete operation failed.")
                            Exit Function
                        End If
                    Else
                        theXml.isPathExist(theXmlPath & "/Contact", true, theXmlPath)
                    End If

                    ' CreateNode is given the root path; the node is attached by AddNode at the
                    ' end.
                    theNode = theXml.CreateNode(theXmlPath, "Contact")
                    If theNode Is Nothing Then
                        AddError(Me.InfoLabel & "- unable to add Contact node.|" & theXmlPath & "/Contact")
                        Exit Function
                    End If

                    ' From here on, theXmlPath names the new Contact element; it is used for the
                    ' Outlook child and passed to the parts.
                    theXmlPath = theXmlPath & "/Contact"

                    ' Dates are written with ToString in the current culture, and SetFromXmlNode
                    ' reads them back through IsDate and CDate, which follow the same culture.
                    Dim theAttribute = theXml.CreateAttribute("id", Me.Id.ToString)
                    theXml.SetAttribute(theNode, theAttribute)

                    theAttribute = theXml.CreateAttribute("created", Me.Created.ToString)
                    theXml.SetAttribute(theNode, theAttribute)

                    theAttribute = theXml.CreateAttribute("changed", Me.Changed.ToString)
                    theXml.SetAttribute(theNode, theAttribute)

                    ' The Outlook child is written when either identifier is set; all three
                    ' AddElement calls then run, whatever their values.
                    If len(Me.OutlookEntryID)>0 or len(Me.OutlookStoreID)>0 then
                        Dim theSubNode = theXml.CreateNode(theXmlPath, "Outlook")
                        If not theSubNode Is Nothing Then
                            If theNode.AppendChild(theSubNode) Is Nothing Then
                                AddError(Me.InfoLabel & "- unable to add sub node.|Outlook")
                            Else
                                theXml.AddElement(theSubNode, "StoreID", Me.OutlookStoreID, Nothing, "id")
                                theXml.AddElement(theSubNode, "EntryID", Me.OutlookEntryID, Nothing, "id")
                                theXml.AddElement(theSubNode, "OutlookDateSync", Me.OutlookDateSync, Nothing, "id")
                            End If
                        End If
                    End If

                    If Not Me.Contact Is Nothing Then
                        ' Each part receives the element path without the "/Root/" prefix (by
                        ' default "Contacts/Contact") and the new node as its parent.
                        If Not Contact.PushToXml(theXml, theXmlPath.Replace("/Root/", ""), theNode) _
                        Then logIt("Unable to push Xml Contact data: " & theXmlPath)
                    End If

                    if not me.theCategory is nothing then _
                        if Not theCategory.PushToXml(theXml, theXmlPath.Replace("/Root/", ""), theNode) _
                        then logIt("Unable to record Constact's Category data to database.")

                    If Not Me.Professional Is Nothing Then
                        If Not Professional.PushToXml(theXml, theXmlPath.Replace("/Root/", ""), theNode) _
                        Then logIt("Unable to push Xml Constact's Professional data: " & theXmlPath)
                    End If

                    If Not Me.Histories Is Nothing Then
                        If Not Histories.PushToXml(theXml, theXmlPath.Replace("/Root/", ""), theNode, False) _
                        Then logIt("Unable to push Xml Constact's Historical data: " & theXmlPath)
                    End If

                    ' The root is addressed directly again because theXmlPath now ends with
                    ' "/Contact".
                    PushToXml = theXml.AddNode("/Root/" & theRoot, theNode)

                End If

            Catch ex As System.Exception
                AddError(Me.InfoLabel & "- pushing data to Xml Constact operation failed.|" & ex.Message)
            Finally
                theXml.AutoFileLoading=LoadFileOnError
                theXml.AutoFileSaving=SaveFileOnError
            End Try
        End If
    End Function

    ''' <summary>
    ''' Writes the stored element with id idContact to theFile. The record must exist in the store:
    ''' when XmlContactExists returns Nothing, reading its attributes throws and the Catch returns
    ''' False. A "Personal" attribute whose text is true blocks the write when displayPrivate is
    ''' False; without that attribute the write goes ahead.
    ''' </summary>
    Public Function WriteXmlNodeToFile(byref theXml as XmlMgnt, idContact as long, theFile as string _
                                       , optional theRoot as string="Contacts" _
                                       , Optional displayPrivate as boolean = true) as boolean
        WriteXmlNodeToFile = false
        If theXml is nothing Or idContact <= 0 then exit function
        if len(theFile) <= 0 then exit Function

        dim LoadFileOnError as boolean=theXml.AutoFileLoading
        dim SaveFileOnError as boolean=theXml.AutoFileSaving
        Try

            theXml.AutoFileLoading=False
            theXml.AutoFileSaving=False

           Dim theAttribute As Xml.XmlAttribute
            Dim theNode as xml.XmlNode=XmlContactExists (theXml, idContact, theRoot)

            theAttribute = theNode.Attributes.GetNamedItem("Personal")
            If Not theAttribute Is Nothing Then
                ' CBool throws on attribute text that is neither boolean nor numeric, and the
                ' method then returns False.
                If CBool(theAttribute.InnerText) And not displayPrivate Then
                    logIt("Xml Contact node witing is stopped. Private record is not authorized.")
                exit Function
                End If
            End If

            WriteXmlNodeToFile = WriteNodeToFile(theNode, theFile)

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- writing Xml node to file operation failed: " & Cstr(idContact) & "|" & ex.Message)
        Finally
            theXml.AutoFileLoading=LoadFileOnError
            theXml.AutoFileSaving=SaveFileOnError
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds a two-column ListView (value, label) from this record after clearing its items,
    ''' groups and columns. Rows are placed in four groups: identity, communication, address and
    ''' other information. Each label sub-item carries a Tag naming its field. With
    ''' concatenateValues, two fields share one row, and the Tag joins both names with "]|[", as in
    ''' "Firstname]|[Lastname", which splits back into the two names. cptField marks the last step
    ''' reached and is added to the error text.
    ''' </summary>
    Public Function PushToListView(theList As ListView, theAddressKey As String _
        , Optional concatenateValues As Boolean = False _
                                   , Optional addCustomValues As Boolean = True) As Boolean

        PushToListView = False

        Dim cptField As Integer = 0
        Try

            If theList Is Nothing Then
                Me.logIt("Unable to set contact address to list, destination is nul.")
                Exit Function
            End If

            ' Items, groups and columns are all cleared, so repeated calls do not stack duplicate
            ' columns or groups.
            If Not theList.Items Is Nothing _
                Then theList.Items.Clear()

            If Not theList.Groups Is Nothing _
                Then theList.Groups.Clear()

            If Not theList.Columns Is Nothing _
                        Then theList.Columns.Clear()
            
            cptField = 10
            Dim theColumn as  ColumnHeader = theList.Columns.Add("Information")
            theColumn.Width = 200
            theColumn.Name = "Information"

            Dim theLabel As ColumnHeader = theList.Columns.Add("Label")
            theLabel.Width = 100
            theLabel.Name = "Label"

            cptField = 20
            ' The four groups are added before any item, since every item is assigned to one of
            ' them.
            Dim theGroup As New ListViewGroup
            theGroup.Header = GetClassLabel("Contact", 16)
            theGroup.Name = "Identity"
            theList.Groups.Add(theGroup)

            Dim theGroupCom As New ListViewGroup
            theGroupCom.Header = GetClassLabel("Contact", 17)
            theGroupCom.Name = "Communication"
            theList.Groups.Add(theGroupCom)

            Dim theGroupAdd As New ListViewGroup
            theGroupAdd.Header = GetClassLabel("Contact", 18)
            theGroupAdd.Name = "Address"
            theList.Groups.Add(theGroupAdd)

            Dim theGroupOther As New ListViewGroup
            theGroupOther.Header = GetClassLabel("Contact", 19)
            theGroupOther.Name = "Information"
            theList.Groups.Add(theGroupOther)

            cptField = 30
            Dim theItem As ListViewItem = Nothing

            ' With no Professional part, the company row is added with Nothing as its text.
            theItem = theList.Items.Add(If(Me.Professional Is Nothing, Nothing, Me.Professional.CompanyName))
            theItem.Group = theGroupCom
            theItem.SubItems.Add(GetClassLabel("Company", 2))
            theItem.SubItems(1).Tag = "Company"

            ' Contact is read without a null check from here on. With no person part, this call
            ' ends in the Catch and the method returns False after the company row was added.
            theItem = theList.Items.Add(Me.Contact.firstName)
            theItem.Group = theGroup
            theItem.SubItems.Add(GetClassLabel("Contact", 2))
            theItem.SubItems(1).Tag = "Firstname"

            If concatenateValues Then
                theItem.Text &= " " & Me.Contact.lastName
                theItem.SubItems(1).Text &= " " & GetClassLabel("Contact", 4)
                theItem.SubItems(1).Tag &= "]|[Lastname"
            Else


                theItem = theList.Items.Add(Me.Contact.lastName)
                theItem.Group = theGroup
                theItem.SubItems.Add(GetClassLabel("Contact", 4))
                theItem.SubItems(1).Tag = "Lastname"
            End If

            cptField = 40
            theItem = theList.Items.Add(Me.Contact.Web)
            theItem.Group = theGroupCom
            theItem.SubItems.Add(GetClassLabel("Contact", 12))
            theItem.SubItems(1).Tag = "Web"

            ' Default phone and e-mail are taken from the person part's own choice and labelled
            ' with Phone label 5 and Email label 3.
            theItem = theList.Items.Add(Me.Contact.GetDefaultPhone)
            theItem.Group = theGroupCom
            theItem.SubItems.Add(GetClassLabel("Phone", 5))
            theItem.SubItems(1).Tag = "Phone"

            theItem = theList.Items.Add(Me.Contact.GetDefaultEmail)
            theItem.Group = theGroupCom
            theItem.SubItems.Add(GetClassLabel("Email", 3))
            theItem.SubItems(1).Tag = "Email"

            cptField = 50
            ' The address rows need a key. An empty key logs a message and skips only the address
            ' group; the other rows stay.
            If Len(theAddressKey) <= 0 Then
                logIt("Unable to set contact address to list, address label is empty.")
            Else
                theItem = theList.Items.Add(Me.Contact.GetStreetValue(theAddressKey, "Street"))
                theItem.Group = theGroupAdd
                theItem.SubItems.Add(GetClassLabel("Street", 1))
                theItem.SubItems(1).Tag = "Street"

                ' With concatenateValues, the city is appended to the zip code row: "75001" and
                ' "PARIS" show as "75001 PARIS" with the Tag "Zipcode]|[City".
                theItem = theList.Items.Add(Me.Contact.GetStreetValue(theAddressKey, "Zipcode"))
                theItem.Group = theGroupAdd
                theItem.SubItems.Add(GetClassLabel("Street", 2))
                theItem.SubItems(1).Tag = "Zipcode"

                cptField = 60
                If concatenateValues Then
                    theItem.Text &= " " & Me.Contact.GetStreetValue(theAddressKey, "City")
                    theItem.SubItems(1).Text &= " " & GetClassLabel("Street", 3)
                    theItem.SubItems(1).Tag &= "]|[City"
                Else


                    theItem = theList.Items.Add(Me.Contact.GetStreetValue(theAddressKey, "City"))
                    theItem.Group = theGroupAdd
                    theItem.SubItems.Add(GetClassLabel("Street", 3))
                    theItem.SubItems(1).Tag = "City"
                End If

                cptField = 70
                theItem = theList.Items.Add(Me.Contact.GetStreetValue(theAddressKey, "State"))
                theItem.Group = theGroupAdd
                theItem.SubItems.Add(GetClassLabel("Street", 4))
                theItem.SubItems(1).Tag = "State"

                cptField = 80
                theItem = theList.Items.Add(Me.Contact.GetStreetValue(theAddressKey, "Country"))
                theItem.Group = theGroupAdd
                theItem.SubItems.Add(GetClassLabel("Street", 5))
                theItem.SubItems(1).Tag = "Country"
            End If

            If addCustomValues Then

                cptField = 85
                ' Custom values are listed one row per label, with the label itself in the second
                ' column and the Tag "Custom".
                Dim theCustoms As Dictionary(Of String, String) = Me.Contact.GetCustomValues

                cptField = 90
                If Not theCustoms Is Nothing Then
                    For Each theCustomLabel As String In theCustoms.Keys
                        theItem = theList.Items.Add(theCustoms(theCustomLabel))
                        theItem.Group = theGroupOther
                        theItem.SubItems.Add(theCustomLabel)
                        theItem.SubItems(1).Tag = "Custom"
                    Next
                End If
            End If

            PushToListView = True

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- setting ListView from Contact operation failed: " & concatenateValues & " - " & cptField & "|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Copies the record into the edit dialog. With initializeBefore, the lists, grids and fields
    ''' that hold several values are cleared first, so a dialog that showed another record ends up
    ''' holding only this one. Without it, values are merged into what the dialog already shows.
    ''' Addresses are copied into new objects in the dialog's own addressList, so edits in the
    ''' dialog reach the record only through SetFromWindow. A Nothing dialog returns False.
    ''' </summary>
    Public Function PushToWindow(byref theWindow As ContactDialog, optional initializeBefore as boolean = false) As Boolean
        Dim theIndex As Integer = 0
        PushToWindow = False
        Try

            If Not theWindow Is Nothing Then
                ' The labels show the dates in format message 29, while the Tags keep raw values.
                ' The change label's Tag gets the current time, so SetFromWindow stamps Changed
                ' with the moment the dialog was filled.
                theWindow.LabelDateCreate.Text = Format(Me.Created, GetMessage(29))
                theWindow.LabelDateCreate.Tag = Me.Created
                theWindow.LabelDateChange.Text = Format(Me.Changed, GetMessage(29))
                theWindow.LabelDateChange.Tag = Now()

                If initializeBefore Then theWindow.OutlookValues.Clear()
                ' Each identifier is added or overwritten, so the dictionary ends with the three
                ' keys SetFromWindow reads back.
                If Not theWindow.OutlookValues.Keys.Contains("StoreID") _
                    Then theWindow.OutlookValues.Add("StoreID", Me.OutlookStoreID) _
                    Else theWindow.OutlookValues("StoreID") = Me.OutlookStoreID
                If Not theWindow.OutlookValues.Keys.Contains("EntryID") _
                    Then theWindow.OutlookValues.Add("EntryID", Me.OutlookEntryID) _
                    Else theWindow.OutlookValues("EntryID") = Me.OutlookEntryID
                If Not theWindow.OutlookValues.Keys.Contains("OutlookDateSync") _
                    Then theWindow.OutlookValues.Add("OutlookDateSync", Me.OutlookDateSync) _
                    Else theWindow.OutlookValues("OutlookDateSync") = Me.OutlookDateSync


                ' The link menu is enabled from IsMsOutlookAccess; display and synchronize
                ' additionally need a stored EntryID.
                dim MenuOutlookAccess as boolean= IsMsOutlookAccess(false)
                theWindow.OutlookLinked.Enabled = MenuOutlookAccess
                if MenuOutlookAccess then
                    theWindow.OutlookLinkedDisplay.Enabled = (Len(Me.OutlookEntryID) > 0)
                    theWindow.OutlookLinkedSynchronize.Enabled = (Len(Me.OutlookEntryID) > 0)
                    theWindow.OutlookLinkedImport.Enabled = True
                    theWindow.OutlookLinkedExport.Enabled = True
                End If

                If Not Me.Contact Is Nothing Then

                    If Not Me.Contact.Title Is Nothing Then _
                        ComboBoxCheckValue(theWindow.ComboTitle, Me.Contact.Title)
                    If Not Me.Contact.suffixeName Is Nothing Then _
                        ComboBoxCheckValue(theWindow.ComboSuffixe, Me.Contact.suffixeName)

                    theWindow.TextFirstname.Text = Me.Contact.firstName
                    theWindow.TextLastname.Text = Me.Contact.lastName


                    ' A title that reads "Unknown", in any letter case, is shown empty.
                    If UCase(theWindow.ComboTitle.Text) = UCase("Unknown") Then theWindow.ComboTitle.Text = ""

                    If initializeBefore Then
                        theWindow.addressList.Clear()
                        theWindow.ToolAddressListType.Items.Clear()
                    End If


                    If Not Me.Contact.Streets Is Nothing Then
                        ' theIndex starts at 0, so the first type is selected when no address is
                        ' marked default; when several are marked default, the last one wins.
                        theIndex = 0
                        If theWindow.addressList Is Nothing Then theWindow.addressList = New Dictionary(Of String, ClassStreetView)
                        For Each theAddressKey As String In Me.Contact.Streets.Keys
                            If Len(theAddressKey) > 0 Then

                                If Not theWindow.ToolAddressListType.Items.Contains(theAddressKey) _
                                    Then theWindow.ToolAddressListType.Items.Add(theAddressKey)

                                ' The indexer assigns rather than calling Add, so a key already in
                                ' the dialog's list is replaced instead of throwing.
                                theWindow.addressList(theAddressKey) = New ClassStreetView(Me.logActivity)
                                Me.Contact.Streets(theAddressKey).copyTo(theWindow.addressList(theAddressKey))

                                If Me.Contact.Streets(theAddressKey).defaultStreet Then
                                    theIndex = GetPositionValue(theWindow.ToolAddressListType, theAddressKey)
                                End If
                            End If
                        Next

                        ' The text boxes then show the address selected in the type list, read
                        ' back from Contact.Streets through the list's text.
                        If theWindow.ToolAddressListType.Items.Count > 0 And theIndex >= 0 Then
                            theWindow.ToolAddressListType.SelectedIndex = theIndex

                            theWindow.TextStreet.Text = Me.Contact.Streets(theWindow.ToolAddressListType.Text).Street
                            theWindow.TextZipCode.Text = Me.Contact.Streets(theWindow.ToolAddressListType.Text).Zipcode
                            theWindow.TextCity.Text = Me.Contact.Streets(theWindow.ToolAddressListType.Text).City
                            theWindow.ComboState.Text = Me.Contact.Streets(theWindow.ToolAddressListType.Text).State
                            theWindow.ComboCountry.Text = Me.Contact.Streets(theWindow.ToolAddressListType.Text).Country
                        End If

                    End If
                    theWindow.TextNotes.Text = Me.Contact.Notes


                    If initializeBefore Then
                        theWindow.PictureLogo.Image = Nothing
                        theWindow.PictureLogo.Tag = Nothing
                    End If
                    If SetImageFromByte(theWindow.PictureLogo, Me.Contact.Photo) Then logIt("Display Contact logo is a success.")

                    ' All four stars start lit (ImageIndex 1), and each rank test switches off the
                    ' stars above it. Rank 2 turns off stars 4 and 3, leaving stars 1 and 2 lit;
                    ' rank 0 turns all four off; rank 4 or more keeps all four lit.
                    theWindow.ButtonStar1.ImageIndex = 1
                    theWindow.ButtonStar2.ImageIndex = 1
                    theWindow.ButtonStar3.ImageIndex = 1
                    theWindow.ButtonStar4.ImageIndex = 1
                    If Me.Contact.Rank <= 3 Then theWindow.ButtonStar4.ImageIndex = 0
                    If Me.Contact.Rank <= 2 Then theWindow.ButtonStar3.ImageIndex = 0
                    If Me.Contact.Rank <= 1 Then theWindow.ButtonStar2.ImageIndex = 0
                    If Me.Contact.Rank <= 0 Then theWindow.ButtonStar1.ImageIndex = 0


                    theWindow.TextSecondName.Text = Me.Contact.secondFirstName
                    theWindow.TextSurname.Text = Me.Contact.surName

                    ' Gender is stored as the gender label's image index, and SetFromWindow reads
                    ' it back the same way.
                    theWindow.LabelGenderType.ImageIndex = Me.Contact.Gender

                    If initializeBefore Then theWindow.ComboNationality.Items.Clear()
                    theWindow.ComboNationality.Text = Me.Contact.Nationality
                    If Not Me.Contact.Nationalities Is Nothing Then
                        For Each theNationality In Me.Contact.Nationalities
                            ComboBoxCheckValue(theWindow.ComboNationality,theNationality,False,True)
                        Next
                    End If

                    theWindow.CheckPersonal.Checked = Me.Contact.Personal
                    theWindow.CheckReminder.Checked = Me.Contact.Reminder

                    If initializeBefore Then theWindow.DataGridEmail.Rows.Clear()
                    If Not Me.Contact.Emails Is Nothing Then
                        ' theRow(2) has three slots, 0 to 2; only the address and type are filled.
                        ' The type passes through CheckTypeValue against the grid's type column,
                        ' and the result is also written back into the record, so showing the
                        ' dialog can change the stored type.
                        Dim theRow(2) As String
                        For Each theIndex In Me.Contact.Emails.Keys
                            theRow(0) = Me.Contact.Emails(theIndex).anEmail
                            Me.Contact.Emails(theIndex).aType =
                                CheckTypeValue(theWindow.DataGridEmail.Columns(1), Me.Contact.Emails(theIndex).aType)
                            theRow(1) = Me.Contact.Emails(theIndex).aType
                            theWindow.DataGridEmail.Rows.Add(theRow)
                        Next
                    End If

                    theWindow.CheckEmail.Checked = Me.Contact.acceptEmailing

                    ' Phones follow the same scheme as e-mails, including writing the checked type
                    ' back into the record.
                    If initializeBefore Then theWindow.DataGridPhone.Rows.Clear()
                    If Not Me.Contact.Phones Is Nothing Then
                        Dim theRow(2) As String
                        For Each theIndex In Me.Contact.Phones.Keys
                            theRow(0) = Me.Contact.Phones(theIndex).aPhone
                            Me.Contact.Phones(theIndex).aType =
                                CheckTypeValue(theWindow.DataGridPhone.Columns(1), Me.Contact.Phones(theIndex).aType)
                            theRow(1) = Me.Contact.Phones(theIndex).aType
                            theWindow.DataGridPhone.Rows.Add(theRow)
                        Next
                    End If

                    theWindow.TextTags.Text = Me.Contact.Tags


                    If initializeBefore Then
                        theWindow.CheckBirthday.Checked = False
                        theWindow.CheckDeath.Checked = False
                        theWindow.CheckMariage.Checked = False
                        theWindow.CheckCelebration.Checked = False
                        theWindow.TextCelebration.Text = Nothing
                    End If
                    If Not Me.Contact.Celebration Is Nothing Then
                        ' Each date present ticks its check box and sets its date picker; only the
                        ' general celebration also shows its reason text.
                        For Each theKey In Me.Contact.Celebration.Keys
                            Select Case theKey
                                Case CelebrationType.Birthday
                                    theWindow.CheckBirthday.Checked = True
                                    theWindow.DateBirthday.Value = Me.Contact.Celebration(theKey).Date
                                Case CelebrationType.Celebration
                                    theWindow.CheckCelebration.Checked = True
                                    theWindow.DateCelebration.Value = Me.Contact.Celebration(theKey).Date
                                    theWindow.TextCelebration.Text = Me.Contact.CelebrationReason
                                Case CelebrationType.Deadth
                                    theWindow.CheckDeath.Checked = True
                                    theWindow.DateDeath.Value = Me.Contact.Celebration(theKey).Date
                                Case CelebrationType.Mariage
                                    theWindow.CheckMariage.Checked = True
                                    theWindow.DateMariage.Value = Me.Contact.Celebration(theKey).Date
                            End Select
                        Next
                    End If

                    theWindow.TextWebSite.Text = Me.Contact.Web

                    If initializeBefore Then
                        theWindow.TextPartner.Text = Nothing
                        theWindow.TextPartner.Tag = nothing
                    End If
                    ' The partner id goes into the Tag only when a partner name exists.
                    If Not me.Contact.PartnerName Is Nothing Then
                        theWindow.TextPartner.Text = Me.Contact.PartnerName
                        theWindow.TextPartner.Tag = Me.Contact.Partner.ToString
                    End If

                    SetGridFromList(theWindow.DataGridCustom, Me.Contact.customDetail)

                    If initializeBefore Then theWindow.DataGridLink.Rows.Clear()
                    ' Each row that AddRow reports with a non-negative index is deselected;
                    ' EnableToolBarLink then runs once after the loop.
                    If Not Me.Contact.externalLinks Is Nothing Then
                        For Each theKey As Long In Me.Contact.externalLinks.LinkList.Keys
                            Dim theArray As String() = Me.contact.externalLinks.LinkList(theKey).GetRow()
                            If Not theArray Is nothing Then
                                theIndex = AddRow(theWindow.DataGridLink, theArray)
                                If theIndex >= 0 Then theWindow.DataGridLink.Rows(theIndex).Selected = False
                            End If
                        Next
                        theWindow.EnableToolBarLink()
                    End If

                End If

                If initializeBefore Then theWindow.ComboCategory.Items.Clear()
                If Not Me.theCategory Is Nothing Then
                    If Not Me.theCategory.PushSelectedToStripCombo(theWindow.ComboCategory) _
                      Then logIt("Unable to set Contact category list.")
                End If

                If initializeBefore Then
                    theWindow.TextCompany.Text = Nothing
                    theWindow.TextCompany.Tag = nothing
                    theWindow.TextJob.Text = Nothing
                    theWindow.DataGridColleague.Rows.Clear()
                End If
                If Not Me.Professional Is Nothing Then
                    theWindow.TextCompany.Text = Me.Professional.CompanyName
                    theWindow.TextCompany.Tag = me.Professional.Company.ToString
                    theWindow.TextJob.Text = Me.Professional.jobTitle

                    ' The colleague grid is cleared here even without initializeBefore, so when a
                    ' Professional part exists the grid shows only this record's relations.
                    theWindow.DataGridColleague.Rows.Clear()
                    If Not Me.Professional.RelationShip Is Nothing Then
                        ' One value a column. Cell 0 holds the colleague id. The others
                        ' take the parts of the relation text split on "]|[": "Ann]|[Sales" fills
                        ' cells 1 and 2.
                        Dim theRow(theWindow.DataGridColleague.Columns.Count - 1) As String
                        dim cptcell as integer = 0
                        For Each theKey In Me.Professional.RelationShip.Keys
                            cptcell = 1
                            theRow(0) = theKey.ToString
                            For Each theRelation In Split(Me.Professional.RelationShip(theKey).ToString, "]|[")
                                theRow(cptcell) = theRelation
                                cptcell += 1
                            Next
                            theWindow.DataGridColleague.Rows.Add(theRow)
                        Next
                    End If
                End If

                If initializeBefore Then theWindow.DataGridHistory.Rows.Clear()
                If Not Me.Histories Is Nothing Then
                    ' The choices of the action status column are passed along with the grid.
                    Me.Histories.PushToGrid(theWindow.DataGridHistory, GetCollFromDGVcombo(theWindow.ColActionStatus))
                End If

                PushToWindow = True
            End If

        Catch ex As System.Exception
            addError(Me.InfoLabel & "- setting contact window operation failed.|" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the edit dialog back into the record, the reverse of PushToWindow. Lists are rebuilt,
    ''' not merged: streets, e-mails, phones, celebrations, nationalities and relations are cleared
    ''' and refilled from the dialog. Created and Changed come from the date labels' Tags, so they
    ''' carry what PushToWindow put there. The category object must exist, since it is used without
    ''' a null check.
    ''' </summary>
    Public Function SetFromWindow(byRef theWindow as ContactDialog) as boolean
        SetFromWindow=false
        Try
            
            If Not theWindow Is Nothing Then

                Dim theSpecValue as string=Nothing
                Dim theIndex as integer=0
                Me.Created=Cdate(theWindow.LabelDateCreate.Tag)
                Me.Changed=Cdate(theWindow.LabelDateChange.Tag)

                ' OutlookValues must hold the three keys PushToWindow adds; a missing key throws,
                ' and the method returns False.
                Me.OutlookStoreID = theWindow.OutlookValues("StoreID")
                Me.OutlookEntryID = theWindow.OutlookValues("EntryID")
                Me.OutlookDateSync = theWindow.OutlookValues("OutlookDateSync")

                If Me.Contact is nothing Then Me.Contact=new ClassPersonView(Me.logActivity)
                Me.Contact.Created=Me.Created
                Me.Contact.Changed=Me.Changed


                If Not me.theCategory.SetSelectedFromStripCombo(theWindow.ComboCategory) _
                 Then logIt("Unable to set window list Category.")

                Me.Contact.Title = theWindow.ComboTitle.Text
                Me.Contact.suffixeName = theWindow.ComboSuffixe.Text

                Me.Contact.firstName = theWindow.TextFirstname.Text

                Me.Contact.secondFirstName = theWindow.TextSecondName.Text
                Me.Contact.lastName = theWindow.TextLastname.Text
                Me.Contact.surName = theWindow.TextSurname.Text
                Me.Contact.Gender = theWindow.LabelGenderType.ImageIndex

                Me.Contact.Nationality = theWindow.ComboNationality.Text
                ' Nationalities becomes exactly the combo's item list; the Contains check skips
                ' duplicate items.
                if Me.Contact.Nationalities is nothing Then _
                    Me.Contact.Nationalities = New SortedSet(of string)
                if Not me.Contact.Nationalities Is Nothing Then
                    Me.Contact.Nationalities.Clear
                    for Each theNationality As String In theWindow.ComboNationality.Items
                        if Not Me.Contact.Nationalities.Contains(theNationality) _
                            Then Me.Contact.Nationalities.Add(theNationality)
                    Next
                End If

                Me.Contact.Personal = theWindow.CheckPersonal.Checked

                Me.Contact.Reminder = theWindow.CheckReminder.Checked

                If Me.Contact.Streets Is Nothing Then
                    Me.Contact.Streets = New Dictionary(Of String, ClassStreetView)
                End If


                If Not Me.Contact.Streets Is Nothing Then
                    ' Streets is cleared before being rebuilt, so an address removed from the
                    ' dialog's list is also removed from the record. With no addressList, the
                    ' record ends with no streets.
                    Me.Contact.Streets.Clear()

                    If Not theWindow.addressList Is Nothing Then
                        logIt("Setting Contact addresses list from Window: " & theWindow.addressList.Count)

                        ' The address shown in the text boxes is written into addressList under
                        ' the selected type, adding the entry if needed, and is marked default.
                        If Not theWindow.addressList.ContainsKey(theWindow.ToolAddressListType.Text) _
                            Then theWindow.addressList.Add(theWindow.ToolAddressListType.Text, New ClassStreetView(Me.logActivity))
                        theWindow.addressList(theWindow.ToolAddressListType.Text).Street = theWindow.TextStreet.Text
                        theWindow.addressList(theWindow.ToolAddressListType.Text).Zipcode = theWindow.TextZipCode.Text
                        theWindow.addressList(theWindow.ToolAddressListType.Text).City = theWindow.TextCity.Text
                        theWindow.addressList(theWindow.ToolAddressListType.Text).State = theWindow.ComboState.Text
                        theWindow.addressList(theWindow.ToolAddressListType.Text).Country = theWindow.ComboCountry.Text
                        theWindow.addressList(theWindow.ToolAddressListType.Text).defaultStreet = True

                        ' Every entry is copied into a new ClassStreetView. Entries other than the
                        ' selected type get defaultStreet set to False, so only the selected type
                        ' can keep it.
                        For Each theAddressKey As String In theWindow.addressList.Keys
                            Me.Contact.Streets.Add(theAddressKey, New ClassStreetView(Me.logActivity))
                            theWindow.addressList(theAddressKey).copyTo(Me.Contact.Streets(theAddressKey))
                            If theAddressKey <> theWindow.ToolAddressListType.Text _
                             Then Me.Contact.Streets(theAddressKey).defaultStreet = False
                        Next

                    End If

                End If
                logIt("Set Contact notes from Window.")
                Me.Contact.Notes = theWindow.TextNotes.Text

                ' A photo path that exists on disk wins, and the file is read whole. Otherwise
                ' Photo is reset and then taken from the picture's Tag as base64 when both Tag and
                ' Image are set. A bad base64 text leaves Photo as Nothing and records an error.
                If System.IO.File.Exists(theWindow.PictureLogo.ImageLocation) Then
                    logIt("Set Contact photo from file.")
                    Me.Contact.Photo = GetFileContent(theWindow.PictureLogo.ImageLocation)
                Else
                    Me.Contact.Photo = Nothing
                    If Not theWindow.PictureLogo.Tag Is nothing _
                        And Not theWindow.PictureLogo.Image is Nothing then

                        logIt("Set new Contact photo from Window...")

                        try
                            Me.Contact.Photo=System.Convert.FromBase64String(theWindow.PictureLogo.Tag.ToString)
                        Catch eb as system.exception
                            addError(Me.InfoLabel & "- getting Logo from Window operation failed. Using default value.|" & eb.Message)
                        End Try

                    End IF
                End If

                ' Rank is the number of the highest lit star: stars 1 and 2 lit give 2, and no
                ' star lit gives 0. This reverses the star setting in PushToWindow.
                Me.Contact.Rank = 0
                If theWindow.ButtonStar1.ImageIndex = 1 Then Me.Contact.Rank = 1
                If theWindow.ButtonStar2.ImageIndex = 1 Then Me.Contact.Rank = 2
                If theWindow.ButtonStar3.ImageIndex = 1 Then Me.Contact.Rank = 3
                If theWindow.ButtonStar4.ImageIndex = 1 Then Me.Contact.Rank = 4

                If Me.Contact.Emails Is Nothing Then
                    Me.Contact.Emails = New Dictionary(Of Integer, ClassEmailView)
                End If
                If Not Me.Contact.Emails Is Nothing Then
                    Me.Contact.Emails.Clear()
                    theIndex = 0
                    ' Rows whose address cell is empty, such as a blank new-row line, are skipped,
                    ' and a missing type becomes a single space. Keys are renumbered from 0 in
                    ' grid order.
                    For Each theRow As DataGridViewRow In theWindow.DataGridEmail.Rows
                        If Not theRow.Cells(0).Value Is Nothing Then
                            If theRow.Cells(1).Value Is Nothing Then theRow.Cells(1).Value = " "
                            Me.Contact.Emails.Add(theIndex, New ClassEmailView(Me.logActivity))
                            Me.Contact.Emails(theIndex).anEmail = theRow.Cells(0).Value.ToString
                            Me.Contact.Emails(theIndex).aType = theRow.Cells(1).Value.ToString
                            theIndex += 1
                        End If
                    Next
                End If

                Me.Contact.acceptEmailing = theWindow.CheckEmail.Checked

                If Me.Contact.Phones Is Nothing Then
                    Me.Contact.Phones = New Dictionary(Of Integer, ClassPhoneView)
                End If
                If Not Me.Contact.Phones Is Nothing Then
                    Me.Contact.Phones.Clear()
                    theIndex = 0
                    For Each theRow As DataGridViewRow In theWindow.DataGridPhone.Rows
                        If Not theRow.Cells(0).Value Is Nothing Then
                            If theRow.Cells(1).Value Is Nothing Then theRow.Cells(1).Value = " "
                            Me.Contact.Phones.Add(theIndex, New ClassPhoneView(Me.logActivity))
                            Me.Contact.Phones(theIndex).aPhone = theRow.Cells(0).Value.ToString
                            Me.Contact.Phones(theIndex).aType = theRow.Cells(1).Value.ToString
                            theIndex += 1
                        End If
                    Next
                End If

                Me.Contact.Tags = theWindow.TextTags.Text

                If Me.Contact.Celebration Is Nothing Then
                    Me.Contact.Celebration = New Dictionary(Of CelebrationType, Date)
                End If
                ' Clearing first lets Dictionary.Add run without duplicate keys. Each checked box
                ' adds one date, and the reason text is kept only with the general celebration.
                Me.Contact.Celebration.Clear()
                Me.Contact.CelebrationReason = Nothing
                If theWindow.CheckBirthday.Checked Then _
                    Me.Contact.Celebration.Add(CelebrationType.Birthday, theWindow.DateBirthday.Value)
                If theWindow.CheckCelebration.Checked Then
                    Me.Contact.Celebration.Add(CelebrationType.Celebration, theWindow.DateCelebration.Value)
                    Me.Contact.CelebrationReason = theWindow.TextCelebration.Text
                End If
                If theWindow.CheckDeath.Checked Then _
                    Me.Contact.Celebration.Add(CelebrationType.Deadth, theWindow.DateDeath.Value)
                If theWindow.CheckMariage.Checked Then _
                    Me.Contact.Celebration.Add(CelebrationType.Mariage, theWindow.DateMariage.Value)

                Me.Contact.Web = theWindow.TextWebSite.Text
                If Not StrIn(Me.Contact.Web, "://", False, 10) And Len(Me.Contact.Web) > 0 Then
                    Me.Contact.Web = "https://" & Me.Contact.Web
                End If

                Me.Contact.PartnerName = theWindow.TextPartner.Text
                ' The partner and company ids are taken from the Tags only when these hold text;
                ' otherwise the previous ids stay.
                If Len(theWindow.TextPartner.Tag) > 0 _
                    Then Me.Contact.Partner = CLng(theWindow.TextPartner.Tag)

                If Me.Professional is nothing Then _
                    Me.Professional = New ClassProfessionalView(Me.logActivity, false)
                If Not Me.Professional is nothing Then
                    Me.Professional.CompanyName = theWindow.TextCompany.Text
                    If Len(theWindow.TextCompany.Tag) > 0 _
                        Then Me.Professional.Company = CLng(theWindow.TextCompany.Tag)
                    Me.Professional.jobTitle = theWindow.TextJob.Text

                    If Me.Professional.RelationShip Is Nothing Then Me.Professional.RelationShip = New Dictionary(Of Long, String)

                    If Not Me.Professional.RelationShip Is Nothing Then
                        Me.Professional.RelationShip.Clear()
                        ' Each colleague row becomes one text: the visible cells joined with
                        ' "]|[", the trailing separator cut off, and empty cells written as "".
                        ' Cells "Ann" and "Sales" give "Ann]|[Sales". The key comes from the cell
                        ' of the "id" column; two rows with the same id make Add throw, and the
                        ' method returns False.
                        For Each theGridRow As DataGridViewRow In theWindow.DataGridColleague.Rows
                            theSpecValue = ""
                            For Each theCell As DataGridViewCell In theGridRow.Cells
                                If theCell.Visible Then
                                    If theCell.Value Is Nothing then theCell.Value = ""
                                    theSpecValue &= theCell.Value.ToString & "]|[" 
                                End If
                            Next
                            theSpecValue=Left(theSpecValue,Len(theSpecValue)-Len("]|[" ))
                            Me.Professional.RelationShip.Add(CLng(theGridRow.Cells("id").Value.ToString), theSpecValue)
                        Next
                    End If
                End If

                ' When SetListFromTwoCols returns False, the custom values are dropped entirely.
                If Not SetListFromTwoCols(theWindow.DataGridCustom, Me.Contact.customDetail) Then
                    logIt("Contact customs list is empty.")
                    Me.Contact.customDetail = Nothing
                End If

                ' History entries are rebuilt from the grid, with the status column's choices
                ' passed along.
                If Me.Histories Is Nothing Then Me.Histories = New ClassHistoryList(Me.logActivity, False)
                If Not Me.Histories Is Nothing Then
                    If Not Me.Histories.SetHistoryListFromGrid(theWindow.DataGridHistory, GetCollFromDGVcombo(theWindow.ColActionStatus)) _
                     Then logIt("Unable to add the Historical data in global list from Window.")
                End If

                If Me.Contact.externalLinks Is Nothing Then Me.Contact.externalLinks=new ClassExternalLinkList(Me.logActivity)
                If Not Me.Contact.externalLinks Is Nothing Then
                    If Not me.Contact.externalLinks.SetLinkListFromGrid(theWindow.DataGridLink) _
                     Then logIt("Unable to set contact external Links list from Window")
                End If

                SetFromWindow=True
                End If

        Catch ex as system.exception
            addError(Me.InfoLabel & "- setting from window operation failed|" & ex.Message)
        End Try
    End function

    ''' <summary>
    ''' Turns a company record into a contact. With initializeBefore (the default), each part is
    ''' reset first, so the result reflects only the company. With False, the company values are
    ''' merged in: keys the contact already has are overwritten by the company's, and other keys are
    ''' kept. Some fields are set in both modes: title, suffix and nickname are cleared, while
    ''' notes, flags, rank, tags, web and the e-mailing choice are copied. The company name becomes
    ''' the last name, or the group name when the company name is empty.
    ''' </summary>
    Public Function SetFromCompany(theCompany as ClassCompanyView, optional initializeBefore as boolean =true) as boolean
        SetFromCompany=False

       Try

        If theCompany is Nothing Then Exit function

        If initializeBefore Then
            Me.Created=theCompany.Created
            Me.Changed=theCompany.Changed
        End If

        If initializeBefore then
            Me.OutlookStoreID =  Nothing
            Me.OutlookEntryID = Nothing
            Me.OutlookDateSync = Nothing
        End If

        ' In merge mode, a company without a category leaves the contact's category as it was.
        If initializeBefore Then Me.theCategory=Nothing
        if not theCompany.theCategory is Nothing then
            ' When the company has a category, it is rebuilt from the company's selection in both
            ' modes, with logging switched off.
            Me.theCategory = New ClassCategory(False, "Service")
            If not Me.theCategory is nothing Then
                Me.theCategory.SetSelectedFromListString(theCompany.theCategory.CategorySelected)
            End If
        End If


        If initializeBefore Then Me.Contact=Nothing
        If Me.contact is nothing Then Me.Contact=new ClassPersonView(Me.logActivity)
        If initializeBefore Then
            Me.Contact.Created=Me.Created
            Me.Contact.Changed=Me.Changed
        End If

        Me.Contact.Title = Nothing
        Me.Contact.suffixeName = Nothing

        Me.Contact.surName = Nothing
        Me.Contact.lastName= theCompany.companyName
        If Len (Me.Contact.lastName) <= 0  then _
            Me.Contact.lastName= theCompany.groupName

        Me.Contact.Notes = theCompany.Notes

        Me.Contact.Personal= theCompany.Personal
        Me.Contact.Reminder= theCompany.Reminder


        If initializeBefore Then Me.Contact.Streets=Nothing


        If Not theCompany.Streets is nothing Then
            ' Merged, the contact keeps its own streets; a company street under the same label
            ' replaces the contact's.
            If Me.Contact.Streets Is Nothing Then Me.Contact.Streets = New Dictionary(Of String, ClassStreetView)

            If Not Me.Contact.Streets is nothing Then
                for each theLabel as string in theCompany.Streets.Keys
                    If not initializeBefore Then
                        if Me.Contact.Streets.Keys.Contains(theLabel) _
                        Then Me.Contact.Streets(theLabel)=Nothing
                    End If

                    if not me.Contact.Streets.Keys.Contains(theLabel) _
                        then Me.Contact.Streets.Add(theLabel, new ClassStreetView(Me.logActivity))
                    theCompany.Streets(theLabel).copyTo(me.Contact.Streets(theLabel))

                Next

            End If
        End If

        If initializeBefore Then Me.Contact.Photo=Nothing
        If not theCompany.Photo is Nothing Then
            Try
                ' The base64 round trip yields a new byte array with the same content, so the
                ' contact does not share the company's array.
                Me.Contact.Photo=System.Convert.FromBase64String(System.Convert.ToBase64String(theCompany.Photo, 0, theCompany.Photo.Length))
            Catch ex as system.exception
                addError(Me.InfoLabel & "- setting Logo from Logo operation failed.|" & ex.Message)
            End Try
        End IF

        Me.Contact.Rank = theCompany.Rank

        ' The e-mailing choice is copied even when the company has no e-mail address.
        If initializeBefore Then Me.Contact.Emails=nothing

        Me.Contact.acceptEmailing  = theCompany.acceptEmailing

        If Len(theCompany.Email)>0 Then
             If Me.Contact.Emails Is Nothing Then
                Me.Contact.Emails = New Dictionary(Of Integer, ClassEmailView)
             End If

            If Not Me.Contact.Emails is nothing then
                ' The company e-mail goes under the next Count key with the type of the first
                ' e-mail (label 1), the one Outlook keeps as its first address.
                Dim theIndex as integer=Me.Contact.Emails.Count
                Me.Contact.Emails.Add(theIndex, New ClassEmailView(Me.logActivity))
                Me.Contact.Emails(theIndex).anEmail=theCompany.Email
                Me.Contact.Emails(theIndex).aType=GetClassLabel("Email", 1)
            End If
        End If

        If initializeBefore Then Me.Contact.Phones=nothing
        ' The phone collection is touched only when the company has at least one phone.
        If not theCompany.Phones is nothing andalso theCompany.Phones.Count >0 then

            If Me.Contact.Phones Is Nothing Then
                Me.Contact.Phones = New Dictionary(Of Integer, ClassPhoneView)
            End If

            if not me.Contact.Phones is nothing then

                ' Phones keep the company's keys, so in merge mode a company phone overwrites the
                ' contact phone with the same key instead of being appended.
                for each theIndex as integer in theCompany.Phones.Keys
                    If not me.Contact.Phones.Keys.Contains(theIndex) _
                        then me.Contact.Phones.Add(theIndex,New ClassPhoneView(Me.logActivity))
                    Me.Contact.Phones(theIndex).aPhone=theCompany.Phones(theIndex).aPhone
                    Me.Contact.Phones(theIndex).aType=theCompany.Phones(theIndex).aType
                Next

            End If
        End IF


        If initializeBefore Then
            Me.Contact.Celebration= Nothing
            Me.Contact.CelebrationReason = Nothing
        End If
        Me.Contact.Tags = theCompany.Tags

        Me.Contact.Web= theCompany.Web

        If initializeBefore Then Me.Contact.PartnerName=Nothing

        If initializeBefore Then me.Professional=Nothing
        ' Professional is created when missing, in both modes, and always takes the company's name
        ' and Id, which links the contact back to its company.
        If me.Professional is nothing Then Me.Professional = New ClassProfessionalView(Me.logActivity, false)
        If not me.Professional is Nothing Then
            Me.Professional.CompanyName = theCompany.companyName
            Me.Professional.Company = theCompany.Id

            If initializeBefore Then me.Professional.jobTitle=Nothing
            If Initializebefore Then me.Professional.RelationShip=Nothing
            ' Relations merge by colleague id, and the company's text wins for an id both hold.
            If not theCompany.RelationShip is nothing then
                If Me.Professional.RelationShip is nothing then Me.Professional.RelationShip = new Dictionary(of Long,String)
                if not me.Professional.RelationShip is nothing then
                    if not theCompany.RelationShip Is Nothing andalso theCompany.RelationShip.Count >0 then
                        for each theIndex as long in theCompany.RelationShip.Keys
                            If not me.Professional.RelationShip.Keys.Contains(theIndex) then
                                me.Professional.RelationShip.Add(theIndex,theCompany.RelationShip(theIndex))
                            Else
                                Me.Professional.RelationShip(theIndex)=theCompany.RelationShip(theIndex)
                            End If
                        Next
                    End If
                End If
            End If
        End If

        If initializebefore Then me.Contact.customDetail = Nothing
        ' Custom values merge by label, and the company's value wins.
        If not theCompany.customDetail Is Nothing andalso theCompany.customDetail.Count >0 then
            If Me.Contact.customDetail is Nothing Then Me.Contact.customDetail = New Dictionary(Of String, String)
            if not me.Contact.customDetail Is Nothing then
                for each theLabel as string in theCompany.customDetail.Keys
                    If not Me.Contact.customDetail.Keys.Contains(theLabel) then
                        Me.Contact.customDetail.Add(theLabel,theCompany.customDetail(theLabel))
                    Else
                        Me.Contact.customDetail(theLabel) = theCompany.customDetail(theLabel)
                    End If
                Next
            End If
        End If

        If initializeBefore Then Me.Histories=Nothing
        if not theCompany.Histories Is Nothing andalso theCompany.Histories.HistoryList.Count > 0 then
            If me.Histories is nothing Then me.Histories = New ClassHistoryList(Me.logActivity, false)

            if not me.Histories is nothing then
                ' A history entry whose id is absent is inserted under the same id; an id already
                ' present goes through Histories.Add instead.
                for each theId as long in theCompany.Histories.HistoryList.Keys
                    if not Me.Histories.HistoryList.Keys.Contains(theId) _
                        Then me.Histories.HistoryList.Add(theid, theCompany.Histories.HistoryList(theid)) _
                        Else me.Histories.Add(theCompany.Histories.HistoryList(theId))
                Next
            End If
        End If

        If Initializebefore Then me.Contact.externalLinks = nothing
        if not theCompany.externalLinks is nothing andalso theCompany.externalLinks.LinkList.Count > 0 then
            If Me.Contact.externalLinks Is Nothing Then Me.Contact.externalLinks = new ClassExternalLinkList(Me.logActivity)
            if not Me.Contact.externalLinks is nothing then
                ' External links follow the same rule as histories: an absent id is inserted as it
                ' is, and a present id goes through Add.
                for each theId as long in theCompany.externalLinks.LinkList.Keys
                    if not Me.Contact.externalLinks.LinkList.Keys.Contains(theId) _
                        Then Me.Contact.externalLinks.LinkList.Add(theid, theCompany.externalLinks.LinkList(theid)) _
                        Else Me.Contact.externalLinks.Add(theCompany.externalLinks.LinkList(theId))
                Next
            End If
        End If

        SetFromCompany = True

       Catch ex as system.exception
           addError(me.InfoLabel & "- importing Company values operation failed.|" & ex.Message)
       End Try
    End Function

    ''' <summary>
    ''' Delegates to the person part, passing theLabel unchanged. Returns Nothing when there is no
    ''' person part or on error.
    ''' </summary>
    Public Function GetDefaultPhone (optional theLabel as string =nothing) as string
        GetDefaultPhone = nothing
        try
            If Me.Contact is nothing then exit Function

            Return me.Contact.GetDefaultPhone (theLabel)
        Catch ex as system.exception
            addError(Me.infoLabel & "- getting the default contact phone operation failed: " & theLabel & "|" & ex.Message)
        End Try
    End Function

      ''' <summary>
      ''' Delegates to the person part like GetDefaultPhone, and returns Nothing when there is no
      ''' person part or on error.
      ''' </summary>
      Public Function GetDefaultEmail (optional theLabel as string =nothing) as string
        GetDefaultEmail = nothing
        try
            If Me.Contact is nothing then exit Function

            return me.Contact.GetDefaultEmail(theLabel)
        Catch ex as system.exception
            addError(Me.infoLabel & "- getting the default contact email operation failed: " & theLabel & "|" & ex.Message)
        End Try
    End Function

End Class
