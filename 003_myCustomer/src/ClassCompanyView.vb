' Holds one company record and converts it between grid import rows, a legacy v2 XML layout, the
' current XML store, vCard 2.1 text, a ListView, the CompanyDialog form and a ClassContactView.
' Data comes in through Import, ImportV2, SetFromXml, SetFromWindow or SetFromContact. It goes out
' through PushToXml, WriteXmlNodeToFile, GetBasicVCard, PushToListView or PushToWindow. The
' collection properties start as Nothing and the setters create them on first use, so readers test
' them for Nothing first. Failures are caught and reported through ErrorListMgnt.AddError rather
' than thrown. The methods that load or save through an XmlMgnt switch its automatic file loading
' and saving off and restore both flags in Finally.
Imports System.IO
Imports LibraryGlobal
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LogEventManagement

''' <summary>
''' Each constructor sets InfoLabel to "Company", which prefixes every AddError message here and is
''' the label class GetHeader reads. Each constructor also creates theCategory with "Service".
''' SetFromXmlNode and SetFromWindow depend on that, because they call theCategory without a Nothing
''' check.
''' </summary>
Public Class ClassCompanyView
    Inherits LibraryGlobal.LogEventManagement.ClassLogIt
    ''' <summary>
    ''' Link identifiers for an external mail-client item. PushToXml writes all three under an
    ''' "Outlook" child element, but only when EntryID or StoreID is non-empty. PushToWindow enables
    ''' the display and synchronize actions only when OutlookEntryID is non-empty.
    ''' </summary>
    Public Property OutlookEntryID As String = Nothing
    Public Property OutlookStoreID As String = Nothing
    Public Property OutlookDateSync As String = Nothing
    ''' <summary>
    ''' Assigning Nothing to a ULong gives 0. The value is stored as the id attribute of the
    ''' GroupName element, so it is written only when groupName is non-empty. SetFromWindow reads it
    ''' back from the Tag of TextGroup.
    ''' </summary>
    Public Property groupId As ULong = Nothing
    Public Property groupName As String = Nothing
    Public Property companyName As String = Nothing
    ''' <summary>
    ''' Category holder. Import and ImportV2 append to its CategorySelected list, and GetBasicVCard
    ''' exports that list as CATEGORIES. SetFromContact replaces the whole object with a fresh
    ''' "Service" category that carries the contact's selection.
    ''' </summary>
    Public Property theCategory As LibraryGlobal.ClassCategoryMgnt.ClassCategory = Nothing
    ''' <summary>
    ''' Addresses keyed by an address-type label. SetPrincipalStreet creates its entry with
    ''' defaultStreet True, and SetFromWindow clears the flag on every entry except the combo's
    ''' current one. The GetDefault* lookups return the first flagged entry they meet while
    ''' enumerating the keys.
    ''' </summary>
    Public Property Streets As Dictionary(Of String, ClassPersonMgnt.ClassStreetView) = Nothing
    Public Property Histories As LibraryGlobal.HistoryView.ClassHistoryList = Nothing
    ''' <summary>
    ''' Colleague links. The key is the colleague id, and the value is a colleague grid row with its
    ''' visible cells joined by "]|[". PushToWindow splits that value back into grid columns.
    ''' </summary>
    Public Property RelationShip As Dictionary(Of Long, String) = Nothing
    Public Property Email As String = Nothing
    ''' <summary>
    ''' Assigning Nothing to a Boolean gives False, so acceptEmailing, Personal and Reminder start
    ''' False. By the same rule Rank starts at 0.
    ''' </summary>
    Public Property acceptEmailing As Boolean = Nothing
    Public Property Web As String = Nothing
    Public Property Photo As Byte() = Nothing
    ''' <summary>
    ''' Star rating, shown and read back as four star buttons. Rank n lights stars 1 to n, so a
    ''' value above 4 looks like 4 and a value of 0 or below shows no star.
    ''' </summary>
    Public Property Rank As Integer = Nothing
    Public Property Notes As String = Nothing
    Public Property Tags As String = Nothing
    Public Property Personal As Boolean = Nothing
    Public Property Reminder As Boolean = Nothing
    Public Property externalLinks As LibraryGlobal.ExternalLinkMgnt.ClassExternalLinkList = Nothing
    ''' <summary>
    ''' Phone entries keyed by an integer whose numbering depends on the source. AddPhone uses the
    ''' current Count (0, 1, 2 ...), SetFromXmlNode counts from 1, SetFromWindow uses the grid row
    ''' index and SetFromContact keeps the contact's keys.
    ''' </summary>
    Public Property Phones As Dictionary(Of Integer, ClassPersonMgnt.ClassPhoneView) = Nothing
    ''' <summary>
    ''' Free-form label-to-value pairs where Import, the v2 loader and SetFromContact put every
    ''' extra field. GetBasicVCard exports at most the first four non-empty values, as CUSTOM1 to
    ''' CUSTOM4, without their labels.
    ''' </summary>
    Public Property customDetail As Dictionary(Of String, String) = Nothing
    ''' <summary>
    ''' logActivity is set before the category is built, so the category is created with the same
    ''' tracing choice.
    ''' </summary>
    Public Sub New(Optional traceActivity As Boolean = False)
        MyBase.New()
        Try
            logActivity = traceActivity
            InfoLabel = "Company"
            theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, "Service")
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- allocating New object operation failed." & "|" & ex.Message, False, False, True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the parameterless constructor, but it also sets Id, which DeleteXmlNode and
    ''' PushToXml use to find and tag this company's XML element.
    ''' </summary>
    Public Sub New(theId As Long, Optional traceActivity As Boolean = False)
        MyBase.New()
        Try
            logActivity = traceActivity
            InfoLabel = "Company"
            Me.Id = theId
            theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, "Service")
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- allocating New Id object operation failed: " & theId & "|" & ex.Message, False, False, True, True)
        End Try
    End Sub
    ''' <summary>
    ''' The category must exist before SetFromXmlNode runs, because that method calls
    ''' theCategory.SetFromXmlNode directly. A failed load is only logged: the object is still built
    ''' and keeps whatever fields were read before the failure.
    ''' </summary>
    Public Sub New(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, theNode As System.Xml.XmlNode, Optional traceActivity As Boolean = False)
        MyBase.New()
        Try
            logActivity = traceActivity
            InfoLabel = "Company"
            theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, "Service")
            If SetFromXmlNode(theXml, theNode) = False Then
                logIt("Unable to initialize new object.")
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- allocating New object from Xml Node operation failed." & "|" & ex.Message, False, False, True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Stores one custom field and reports whether it was stored. With acceptNulContent False,
    ''' blank or Nothing content is refused, and an existing key is overwritten only when
    ''' replaceIfExist is True. Example: after SetCustom("x", "Job"), the call SetCustom("y", "Job",
    ''' False) returns False and the value stays "x". A plain SetCustom("y", "Job") then replaces
    ''' it.
    ''' </summary>
    Public Function SetCustom(ByVal theContent As String, ByVal theType As String, Optional ByVal replaceIfExist As Boolean = True,
                        Optional acceptNulContent As Boolean = True) As Boolean
        Dim Success = False
        Try
            ' Exit Function returns the Boolean default, False. Len(Trim(Nothing)) is 0, so
            ' Nothing counts as blank here, just like a run of spaces.
            If acceptNulContent = False AndAlso Len(Trim(theContent)) <= 0 Then Exit Function
            If customDetail Is Nothing Then customDetail = New Dictionary(Of String, String)
            If customDetail IsNot Nothing Then
                If customDetail.ContainsKey(theType) = False Then
                    customDetail.Add(theType, theContent)
                Else
                    ' Leaving here keeps the earlier value and returns False. The v2 loader logs
                    ' that result as a failed add.
                    If replaceIfExist = False Then Exit Function
                    customDetail(theType) = theContent
                End If
                Success = True
            End If
        Catch ex As Exception
            AddError(InfoLabel & "- setting custom field operation failed: " & theType & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Returns a new dictionary holding the same pairs, so callers can add or remove entries
    ''' without touching customDetail. It returns Nothing, not an empty dictionary, when
    ''' customDetail has never been created; PushToListView tests for that.
    ''' </summary>
    Function GetCustomValues() As Dictionary(Of String, String)
        Dim theList As Dictionary(Of String, String) = Nothing

        Try
            If customDetail Is Nothing = False Then
                theList = New Dictionary(Of String, String)
                For Each theKey In customDetail.Keys
                    theList.Add(theKey, customDetail(theKey))
                Next
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to get customs list.|" & ex.Message, False, False, True, True)
        End Try
        Return theList
    End Function

    ''' <summary>
    ''' Adds one link to externalLinks, creating the list on first use, and returns whatever
    ''' AddLinkValue reports. When linkType is omitted, the enum's zero value is passed on.
    ''' </summary>
    Private Function SetExternalLink(ByVal theContent As String, ByVal theLabel As String,
Optional linkType As LibraryGlobal.ExternalLinkMgnt.ExternalType = Nothing) As Boolean
        Dim Success = False
        Try
            If externalLinks Is Nothing Then externalLinks = New LibraryGlobal.ExternalLinkMgnt.ClassExternalLinkList(logActivity)
            If externalLinks Is Nothing = False Then
                Success = externalLinks.AddLinkValue(theLabel, theContent, linkType)
            End If
        Catch ex As Exception
            AddError(InfoLabel & "- setting external link operation failed: " & theLabel & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Fills the object from one import grid row. Each non-empty cell is matched by its column
    ''' Name, or by its HeaderText when Name is empty, against "Column1" to "Column64"; columns that
    ''' match none are ignored. The method returns True only when companyName or groupName is
    ''' non-empty after the whole row. So a row holding only phones or addresses still changes the
    ''' object but reports failure.
    ''' </summary>
    Function Import(dataRow As DataGridViewRow) As Boolean
        Dim Success = False
        ' Declared outside Try so that the catch can name the column that was being processed when
        ' the exception occurred.
        Dim theHead As String = Nothing
        Try
            If dataRow Is Nothing Then Exit Function
            Dim theContent As String = Nothing
            For posi As Integer = 0 To dataRow.Cells.Count - 1
                ' The length test runs on the untrimmed text, so a cell holding only spaces passes
                ' and hands an empty string to the handlers below.
                If dataRow.Cells(posi).Value Is Nothing = False AndAlso Len(dataRow.Cells(posi).Value.ToString) > 0 Then
                    theContent = Trim(dataRow.Cells(posi).Value.ToString)
                    theHead = dataRow.DataGridView.Columns(posi).Name
                    If Len(theHead) <= 0 Then theHead = dataRow.DataGridView.Columns(posi).HeaderText
                    ' Each Case value is a string concatenation such as "Column" & 1, so a column
                    ' must be named exactly Column1, Column2 and so on to be recognised.
                    Select Case theHead
                        ' The constructors always create theCategory, so normally the row's value
                        ' is added to the selected categories, of which it becomes the main one.
                        Case "Column" & 1
                            '"Category",
                            If theCategory Is Nothing Then
                                ' Reached only when theCategory is Nothing, for example after
                                ' SetFromContact was given a contact without a category. The cell
                                ' text then becomes the category name instead of a selected entry.
                                theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, theContent)
                            Else
                                If theCategory.CategorySelected Is Nothing Then theCategory.CategorySelected = New List(Of String)
                                If theCategory.CategorySelected Is Nothing = False Then
                                    theCategory.CategorySelected.Add(theContent)
                                End If
                            End If
                        ' Created is set only when the text parses as a date; any other text
                        ' leaves Created unchanged.
                        Case "Column" & 2
                            '"Date",
                            If IsDate(theContent) Then Created = theContent
                        ' The text is converted to Boolean implicitly. "True", "False" and numeric
                        ' text convert, with any non-zero number giving True. Other words raise an
                        ' exception, which ends the whole row import in the catch with False.
                        Case "Column" & 3
                            '"Personal",
                            Personal = theContent
                        Case "Column" & 4
                            '"Reminder",
                            Reminder = theContent
                        Case "Column" & 5
                            '"Group",
                            groupName = theContent
                        Case "Column" & 6
                            '"Surname",
                            companyName = theContent
                        Case "Column" & 7
                            '"Website",
                            Web = theContent
                            If StringMgnt.StrIn(Web, "://", False, 10) = False And Len(Web) > 0 Then Web = "https://" & Web
                        Case "Column" & 8
                            If Len(theContent) > 0 Then
                                If StringMgnt.StrIn(theContent, "://", False, 10) = False Then theContent = "https://" & theContent
                                SetExternalLink(theContent, LanguageMgnt.GetClassLabel("Contact", 12, , False),
                                                LibraryGlobal.ExternalLinkMgnt.ExternalType.blog)
                            End If
                        Case "Column" & 9
                            Notes = theContent
                        Case "Column" & 10
                            '"Rank",
                            If IsNumeric(theContent) Then
                                ' IsNumeric also accepts decimals, which the Integer conversion
                                ' rounds to even: "2.6" becomes 3 and "2.5" becomes 2.
                                Rank = theContent
                            End If
                        Case "Column" & 11
                            ' Columns 11 to 22 each store one custom field named by a "Company"
                            ' label. SetCustom's defaults replace an earlier value under the same
                            ' label.
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 30, , False))
                        Case "Column" & 12
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 31, , False))
                        Case "Column" & 13
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 32, , False))
                        Case "Column" & 14
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 33, , False))
                        Case "Column" & 15
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 34, , False))
                        Case "Column" & 16
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 35, , False))
                        Case "Column" & 17
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 36, , False))
                        Case "Column" & 18
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 37, , False))
                        Case "Column" & 19
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 38, , False))
                        Case "Column" & 20
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 39, , False))
                        Case "Column" & 21
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 40, , False))
                        Case "Column" & 22
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 41, , False))
                        ' Columns 23 to 27 all write into the single entry created by
                        ' SetPrincipalStreet. Street, zipcode, city, state and country therefore
                        ' land in one default address, whatever their order in the row.
                        Case "Column" & 23
                            '"Street",
                            SetPrincipalStreet(theContent, "Street")
                        Case "Column" & 24
                            '"Zipcode",
                            SetPrincipalStreet(theContent, "Zipcode")
                        Case "Column" & 25
                            '"City",
                            SetPrincipalStreet(theContent, "City")
                        Case "Column" & 26
                            '"State",
                            SetPrincipalStreet(theContent, "State")
                        Case "Column" & 27
                            '"Country",
                            SetPrincipalStreet(theContent, "Country")
                        Case "Column" & 28
                            ' Columns 28 to 41 come in pairs: each phone label is used twice, with
                            ' the suffix " 1" and then " 2". AddPhone ignores empty content, and
                            ' the phone keys follow the order in which the cells are met.
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 1, , False) & " 1")
                        Case "Column" & 29
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 1, , False) & " 2")
                        Case "Column" & 30
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 2, , False) & " 1")
                        Case "Column" & 31
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 2, , False) & " 2")
                        Case "Column" & 32
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 3, , False) & " 1")
                        Case "Column" & 33
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 3, , False) & " 2")
                        Case "Column" & 34
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 4, , False) & " 1")
                        Case "Column" & 35
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 4, , False) & " 2")
                        Case "Column" & 36
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 5, , False) & " 1")
                        Case "Column" & 37
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 5, , False) & " 2")
                        Case "Column" & 38
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 6, , False) & " 1")
                        Case "Column" & 39
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 6, , False) & " 2")
                        Case "Column" & 40
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 7, , False) & " 1")
                        Case "Column" & 41
                            AddPhone(theContent, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 7, , False) & " 2")
                        ' Only column 42 sets Email. The next two columns keep further addresses
                        ' as custom fields suffixed " 2" and " 3".
                        Case "Column" & 42
                            '"Email",
                            Email = theContent
                        Case "Column" & 43
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Email", 3, , False) & " 2")
                        Case "Column" & 44
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Email", 3, , False) & " 3")
                        Case "Column" & 45
                            ' Columns 45 and 46 use the same "Contact" label keys that
                            ' SetFromXmlNodeV2 fills from its amount attribute and secretary node,
                            ' so both import paths meet under one custom key.
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Contact", 20, , False))
                        Case "Column" & 46
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Contact", 21, , False))
                        Case "Column" & 47
                            ' Columns 47 to 49 become external links: profiles type for the first,
                            ' web type for the other two, each named by its own "Contact" label.
                            SetExternalLink(theContent, LanguageMgnt.GetClassLabel("Contact", 22, , False),
                                            LibraryGlobal.ExternalLinkMgnt.ExternalType.profiles)
                        Case "Column" & 48
                            SetExternalLink(theContent, LanguageMgnt.GetClassLabel("Contact", 23, , False),
                                            LibraryGlobal.ExternalLinkMgnt.ExternalType.web)
                        Case "Column" & 49
                            SetExternalLink(theContent, LanguageMgnt.GetClassLabel("Contact", 24, , False),
                                            LibraryGlobal.ExternalLinkMgnt.ExternalType.web)
                        Case "Column" & 50
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Contact", 25, , False) & " 1")
                        Case "Column" & 51
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Contact", 25, , False) & " 2")
                        Case "Column" & 52
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Contact", 25, , False) & " 3")
                        Case "Column" & 53
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Contact", 25, , False) & " 4")
                        Case "Column" & 54
                            ' Columns 54 to 61 use "Company" labels 42 to 49. Most of these are
                            ' the same keys SetFromXmlNodeV2 assigns to its prospect_info
                            ' children, so both paths fill the same custom entries.
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 42, , False))
                        Case "Column" & 55
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 43, , False))
                        Case "Column" & 56
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 44, , False))
                        Case "Column" & 57
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 45, , False))
                        Case "Column" & 58
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 46, , False))
                        Case "Column" & 59
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 47, , False))
                        Case "Column" & 60
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 48, , False))
                        Case "Column" & 61
                            SetCustom(theContent, LanguageMgnt.GetClassLabel("Company", 49, , False))
                        Case "Column" & 62
                            SetExternalLink(theContent, LanguageMgnt.GetClassLabel("Contact", 26, , False) & " 1",
                                            LibraryGlobal.ExternalLinkMgnt.ExternalType.web)
                        Case "Column" & 63
                            SetExternalLink(theContent, LanguageMgnt.GetClassLabel("Contact", 26, , False) & " 2",
                                            LibraryGlobal.ExternalLinkMgnt.ExternalType.web)
                        Case "Column" & 64
                            SetExternalLink(theContent, LanguageMgnt.GetClassLabel("Contact", 26, , False) & " 3",
                                            LibraryGlobal.ExternalLinkMgnt.ExternalType.web)
                    End Select
                End If
            Next
            ' Success depends only on a name being present, not on whether every cell was stored.
            If Len(companyName) > 0 Or Len(groupName) > 0 Then Success = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- importing Company row values operation failed: " & theHead & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Loads a company from a legacy v2 node. v2Categories is shared across calls: it is created
    ''' when Nothing and collects each distinct category name met. This object's category takes the
    ''' name both as its Category and as a selected entry. With getId True, the node's id attribute
    ''' becomes Id; otherwise Id keeps its current value.
    ''' </summary>
    Function ImportV2(ByVal v2Node As System.Xml.XmlNode, ByRef v2Categories As List(Of String),
                      Optional ByVal getId As Boolean = False) As Boolean
        ' Starts as False, so each Exit Function below reports failure.
        Dim Success As Boolean
        Dim XmlTempAttrib As System.Xml.XmlAttribute = Nothing

        Try
            If v2Node Is Nothing Then Exit Function

            ' Field values are read first, and the id, the fallback name and the category come
            ' after. A failure in SetFromXmlNodeV2 therefore leaves those three untouched.
            If SetFromXmlNodeV2(v2Node) = False Then Exit Function

            If getId = True Then
                XmlTempAttrib = v2Node.Attributes.GetNamedItem("id")
                If XmlTempAttrib Is Nothing = False Then
                    ' The attribute text is converted to the Id type implicitly. Non-numeric text
                    ' raises an exception and the catch returns False.
                    Id = XmlTempAttrib.InnerText
                Else
                    logIt("Unable to set company from v2 node with empty Id: id - " & v2Node.Name)
                End If
            End If
            '-------------------------------------------------------
            If Trim(companyName).Length <= 0 Then
                ' A company without a name is named "Company " plus its id, for example "Company
                ' 42" for Id 42, so it is not left nameless.
                companyName = "Company " & Id
            End If
            '-------------------------------------------------------
            XmlTempAttrib = v2Node.Attributes.GetNamedItem("category")
            ' The category attribute is required. Without it an error is logged and the import
            ' returns False, even though the fields are already loaded.
            If XmlTempAttrib Is Nothing = False Then
                If theCategory Is Nothing Then
                    theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, Trim(XmlTempAttrib.InnerText))
                End If
                If theCategory Is Nothing = False Then
                    If v2Categories Is Nothing Then v2Categories = New List(Of String)
                    If v2Categories IsNot Nothing Then
                        ' Trimmed names are compared case-sensitively, so "A" and "a" become two
                        ' separate entries in v2Categories.
                        If v2Categories.Contains(Trim(XmlTempAttrib.InnerText)) = False Then v2Categories.Add(Trim(XmlTempAttrib.InnerText))
                    End If
                    ' The same name is also appended to CategorySelected on every call, so
                    ' importing into the same object twice lists it twice.
                    theCategory.Category = Trim(XmlTempAttrib.InnerText)
                    If theCategory.CategorySelected Is Nothing Then theCategory.CategorySelected = New List(Of String)
                    If theCategory.CategorySelected Is Nothing = False Then
                        theCategory.CategorySelected.Add(Trim(XmlTempAttrib.InnerText))
                    End If
                End If
            Else
                ErrorListMgnt.AddError(InfoLabel & "- unable to load v2 Company node with empty: id" & "|" & v2Node.Name, False, False, True, True)
                Exit Function
            End If
            '-------------------------------------------------------
            Success = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- importing v2 Company Node values operation failed." & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Builds vCard 2.1 text from the record. N and FN stay empty, and ORG carries the group and
    ''' company names joined by a space. currentField records how far the build got, so the error
    ''' message names the stage. Finally appends REV and END:VCARD in every case, so even after a
    ''' failure the caller gets a closed card containing the lines built so far.
    ''' </summary>
    Function GetBasicVCard(Optional ByVal includeImage As Boolean = False) As String
        Dim theValue = "BEGIN:VCARD" & vbCrLf & "VERSION:2.1" & vbCrLf
        Dim currentField As Integer = 0
        Dim theKeyName As String
        Dim addressType As String

        Try
            ' UID is the company Id placed after the urn:uuid: prefix.
            theValue &= "UID:urn:uuid:" & Id.ToString & vbCrLf

            theValue &= "N:" & vbCrLf

            theValue &= "FN:" & vbCrLf
            'ORG
            theValue &= "ORG;CHARSET=Windows-1252:" & Trim(groupName & " " & companyName) & ";" & vbCrLf
            'NOTE
            If Len(Notes) > 0 Then theValue &= "NOTE;CHARSET=Windows-1252;ENCODING=QUOTED-PRINTABLE:" & Library.Tool.TextConvert.EncodeQuotedPrintable(Notes) & vbCrLf
            currentField = 10
            '---------------------------------------
            'TEL
            If Phones Is Nothing = False Then
                ' The preferred TEL line uses the number GetDefaultPhone picks when no label is
                ' given. That number may appear a second time in the loop below, under its own
                ' type.
                theValue &= "TEL;PREF:" & GetDefaultPhone() & vbCrLf
                For Each thePhone In Phones.Values

                    addressType = thePhone.aType
                    ' Exact type matches are tried first. Case Else then checks, in the same
                    ' order, whether the phone's type text occurs inside each label. InStr returns
                    ' 1 for an empty search string, so a phone with an empty type is written as
                    ' TEL;HOME whenever that label is non-empty. A type that matches nothing
                    ' produces no line at all.
                    Select Case addressType
                        Case LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 1, , False)
                            theValue &= "TEL;HOME:" & thePhone.aPhone & vbCrLf
                        Case LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 2, , False)
                            theValue &= "TEL;CELL;VOICE:" & thePhone.aPhone & vbCrLf
                        Case LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 3, , False)
                            theValue &= "TEL;WORK;VOICE:" & thePhone.aPhone & vbCrLf
                        Case LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 6, , False)
                            theValue &= "TEL;WORK;FAX:" & thePhone.aPhone & vbCrLf
                        Case LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 19, , False)
                            theValue &= "X-MS-TEL;VOICE;COMPANY:" & thePhone.aPhone & vbCrLf
                        Case LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 22, , False)
                            theValue &= "X-MS-TEL;VOICE;ASSISTANT:" & thePhone.aPhone & vbCrLf
                        'ELSE
                        Case Else
                            If InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 1,
                                                                              , False), thePhone.aType) > 0 Then
                                theValue &= "TEL;HOME:" & thePhone.aPhone & vbCrLf
                            ElseIf InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 2,
                                                                                  , False), thePhone.aType) > 0 Then
                                theValue &= "TEL;CELL;VOICE:" & thePhone.aPhone & vbCrLf
                            ElseIf InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 3,
                                                                                  , False), thePhone.aType) > 0 Then
                                theValue &= "TEL;WORK;VOICE:" & thePhone.aPhone & vbCrLf
                            ElseIf InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 6,
                                                                                  , False), thePhone.aType) > 0 Then
                                theValue &= "TEL;WORK;FAX:" & thePhone.aPhone & vbCrLf
                            ElseIf InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 19,
                                                                                  , False), thePhone.aType) > 0 Then
                                theValue &= "X-MS-TEL;VOICE;COMPANY:" & thePhone.aPhone & vbCrLf
                            ElseIf InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 22,
                                                                                  , False), thePhone.aType) > 0 Then
                                theValue &= "X-MS-TEL;VOICE;ASSISTANT:" & thePhone.aPhone & vbCrLf
                            End If
                    End Select
                Next
            End If
            currentField = 20
            '---------------------------------------
            'ADDRESS
            If Streets Is Nothing = False Then
                For Each theKeyName In Streets.Keys
                    ' Each address key is tested by whether it occurs inside one of four "Street"
                    ' labels. The first hit decides the ADR type, and the third and fourth labels
                    ' both give POSTAL. Keys that match none of them are skipped.
                    If InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Street", 7,
                                                                      , False), theKeyName) > 0 Then
                        ' After the type (and PREF for the default address), the two empty leading
                        ' parts are the post-office box and the extended address, so the street
                        ' lands in the third ADR part as the vCard order requires.
                        theValue &= "ADR;HOME"
                    ElseIf InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Street", 8,
                                                                          , False), theKeyName) > 0 Then
                        theValue &= "ADR;WORK"
                    ElseIf InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Street", 9,
                                                                          , False), theKeyName) > 0 Then
                        theValue &= "ADR;POSTAL"
                    ElseIf InStr(LibraryGlobal.LanguageMgnt.GetClassLabel("Street", 11,
                                                                          , False), theKeyName) > 0 Then
                        theValue &= "ADR;POSTAL"
                    Else
                        Continue For
                    End If
                    ' After the two empty parts come street, city, state, zipcode and country.
                    ' Nothing values concatenate as empty text, so every ADR line written has
                    ' seven parts separated by six semicolons.
                    theValue &= If(Streets(theKeyName).defaultStreet, ";PREF", "") & ":;;" & '<pref-value>
                                  Streets(theKeyName).Street & ";" & ' street address
                                  Streets(theKeyName).City & ";" & ' city
                                  Streets(theKeyName).State & ";" & ' state
                                  Streets(theKeyName).Zipcode & ";" & ' zipcode
                                  Streets(theKeyName).Country & vbCrLf ' country
                    'ADR;HOME:PO Box 555;;4700 Broadway;Denver;CO;80217;USA
                Next
            End If
            currentField = 30
            '---------------------------------------
            If Len(Web) > 0 Then theValue &= "URL;WORK:" & Web & vbCrLf
            ' Only non-empty website and e-mail values produce lines, and the e-mail line is
            ' marked PREF.
            If Len(Email) > 0 Then theValue &= "EMAIL;PREF;INTERNET:" & Email & vbCrLf
            currentField = 40
            ' The first four non-empty custom values become CUSTOM1 to CUSTOM4 in enumeration
            ' order. The counter advances only for values that are written, so an empty value
            ' leaves no gap in the numbering.
            If customDetail Is Nothing = False Then
                Dim theIndex As Integer = 1
                For Each theContent In customDetail.Values
                    If Len(theContent) > 0 Then
                        theValue &= "X-MS-TEXT;CUSTOM" & theIndex & ":" & theContent & vbCrLf
                        theIndex += 1
                        If theIndex > 4 Then Exit For
                    End If
                Next
            End If
            ' The logo is emitted only when includeImage is True, as one base64 line followed by
            ' an extra blank line.
            currentField = 50
            'PHOTO
            If includeImage And Photo Is Nothing = False Then theValue &= "PHOTO;ENCODING=BASE64:" & vbCrLf & Convert.ToBase64String(Photo, 0,
                Photo.Length) & vbCrLf & vbCrLf
            currentField = 60
            ' Selected categories are joined with commas and the last character is cut off. For
            ' example, a selection of A and B gives "CATEGORIES:A,B".
            If theCategory Is Nothing = False AndAlso theCategory.CategorySelected Is Nothing = False Then
                theValue &= "CATEGORIES:"
                currentField = 61
                For Each theCat In theCategory.CategorySelected
                    theValue &= theCat & ","
                Next
                currentField = 62
                theValue = Microsoft.VisualBasic.Left(theValue, Len(theValue) - 1)
                currentField = 63
                theValue &= vbCrLf
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- getting vCard values from company operation failed: ERR-#" & currentField & "|" &
                                   ex.Message, False, False, True, True)
        Finally
            ' REV is built from parts of Changed. Hour, minute and second are padded to two digits
            ' by Format "00". Year, month and day are concatenated as plain numbers, so a
            ' single-digit month or day gives a shorter date part.
            theValue &= vbCrLf & "REV:" & Changed.Year & Changed.Month & Changed.Day & "Z" & Format(Changed.Hour, "00") & Format(Changed.Minute, "00") & Format(Changed.Second, "00") & "Z" & vbCrLf
            theValue &= "END:VCARD" & vbCrLf
        End Try
        Return theValue
    End Function
    ''' <summary>
    ''' Collects into a sorted list the labels of the InfoLabel ("Company"), "Phone" and "Email"
    ''' label classes for the "France" language. Each key is the label passed through
    ''' StringMgnt.ReplaceExtraChar with "_", and each value is the label itself. A key already
    ''' present, from an earlier class or from the caller's list, keeps its value. Returns True once
    ''' the list exists, even if no label was found.
    ''' </summary>
    Function GetHeader(ByRef theList As SortedDictionary(Of String, String)) As Boolean
        Dim Success As Boolean
        Try
            If theList Is Nothing Then theList = New SortedDictionary(Of String, String)
            If theList IsNot Nothing Then
                Dim theBase = String.Empty
                Dim theKey = String.Empty
                Dim theCount As Integer = 0

                theCount = LibraryGlobal.LanguageMgnt.GetClassLabelCount(InfoLabel, "France")
                If theCount > 0 Then
                    For posi As Integer = 1 To theCount
                        theBase = LibraryGlobal.LanguageMgnt.GetClassLabel(InfoLabel, posi, "France", False)
                        If Len(theBase) > 0 Then
                            theKey = StringMgnt.ReplaceExtraChar(theBase, "_")
                            If theList.ContainsKey(theKey) = False Then theList.Add(theKey, LibraryGlobal.LanguageMgnt.GetClassLabel(InfoLabel, posi, "France", False))
                        End If
                    Next
                End If

                theCount = LibraryGlobal.LanguageMgnt.GetClassLabelCount("Phone", "France")
                If theCount > 0 Then
                    For posi As Integer = 1 To theCount
                        theBase = LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", posi, "France", False)
                        If Len(theBase) > 0 Then
                            theKey = StringMgnt.ReplaceExtraChar(theBase, "_")
                            If theList.ContainsKey(theKey) = False Then theList.Add(theKey, LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", posi, "France", False))
                        End If
                    Next
                End If

                theCount = LibraryGlobal.LanguageMgnt.GetClassLabelCount("Email", "France")
                If theCount > 0 Then
                    For posi As Integer = 1 To theCount
                        theBase = LibraryGlobal.LanguageMgnt.GetClassLabel("Email", posi, "France", False)
                        If Len(theBase) > 0 Then
                            theKey = StringMgnt.ReplaceExtraChar(theBase, "_")
                            If theList.ContainsKey(theKey) = False Then theList.Add(theKey, LibraryGlobal.LanguageMgnt.GetClassLabel("Email", posi, "France", False))
                        End If
                    Next
                End If

                Success = True
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- getting company import header list operation failed." & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Writes one field of the principal address, stored under the key given by "Contact" label 40
    ''' and created with defaultStreet True on first use. theField must be Street, Zipcode, City,
    ''' State or Country; any other name changes nothing but still returns True. An empty label
    ''' returns False without adding an entry.
    ''' </summary>
    Private Function SetPrincipalStreet(theContent As String, theField As String) As Boolean
        Dim Success = False
        Try
            If Streets Is Nothing Then Streets = New Dictionary(Of String, ClassPersonMgnt.ClassStreetView)
            If Streets IsNot Nothing Then
                Dim adressKey = LibraryGlobal.LanguageMgnt.GetClassLabel("Contact", 40, , False)
                If Len(adressKey) <= 0 Then Exit Function
                ' Only a newly created entry is marked default; an entry that already exists under
                ' this key keeps its flag.
                If Streets.ContainsKey(adressKey) = False Then Streets.Add(adressKey, New ClassPersonMgnt.ClassStreetView(logActivity, False) With {.defaultStreet = True})
                If Streets.ContainsKey(adressKey) Then
                    Select Case theField
                        Case "Street"
                            Streets(adressKey).Street = theContent
                        Case "Zipcode"
                            Streets(adressKey).Zipcode = theContent
                        Case "City"
                            Streets(adressKey).City = theContent
                        Case "State"
                            Streets(adressKey).State = theContent
                        Case "Country"
                            Streets(adressKey).Country = theContent
                    End Select
                    Success = True
                End If
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- setting address field operation failed: " & theField & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Creates or updates the address stored under theType and returns True on success. Street and
    ''' otherDetails are overwritten even with Nothing. Postal code, city, state and country change
    ''' only when non-empty, and they are stored upper-cased: a city "abc" becomes "ABC", while an
    ''' omitted city keeps its old value. An empty theType returns False.
    ''' </summary>
    Function SetAddress(theType As String, Optional theStreet As String = Nothing, Optional thePostalCode As String = Nothing, Optional theCity As String = Nothing, Optional theState As String = Nothing,
                        Optional theCountry As String = Nothing, Optional theOther As String = Nothing) As Boolean
        Dim Success = False
        Try
            If Len(theType) <= 0 Then Exit Function
            If Streets Is Nothing Then Streets = New Dictionary(Of String, ClassPersonMgnt.ClassStreetView)
            If Streets Is Nothing Then
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- allocating addresses list operation failed." & "|" & theType, False, False, True, True)
                Exit Function
            End If
            Dim theStreetView As ClassPersonMgnt.ClassStreetView = Nothing
            If Streets.ContainsKey(theType) Then theStreetView = Streets(theType) Else theStreetView = New ClassPersonMgnt.ClassStreetView(logActivity, False)
            If theStreetView Is Nothing = False Then
                theStreetView.Street = theStreet
                If Len(thePostalCode) > 0 Then theStreetView.Zipcode = thePostalCode.ToUpperInvariant
                If Len(theCity) > 0 Then theStreetView.City = theCity.ToUpperInvariant
                If Len(theState) > 0 Then theStreetView.State = theState.ToUpperInvariant
                If Len(theCountry) > 0 Then theStreetView.Country = theCountry.ToUpperInvariant
                theStreetView.otherDetails = theOther
                ' Only a newly built view is added here; a key that is already present is not
                ' added again.
                If Streets.ContainsKey(theType) = False Then Streets.Add(theType, theStreetView)
                Success = True
                Return Success
            Else
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- setting address values operation failed." & "|" & theType, False, False, True, True)
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- setting Contact address operation failed: " & theType & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Adds a copy of each address to theNewStreet, creating that dictionary if it is Nothing;
    ''' copyTo fills each new view. Adding a key that theNewStreet already holds raises an
    ''' exception. The copy then stops, the entries added so far stay, and False is returned. With
    ''' no addresses it returns False and leaves theNewStreet as it was.
    ''' </summary>
    Function CopyStreetTo(ByRef theNewStreet As Dictionary(Of String, ClassPersonMgnt.ClassStreetView)) As Boolean
        Dim Success = False

        Try
            If Streets Is Nothing Then Exit Function
            If theNewStreet Is Nothing Then theNewStreet = New Dictionary(Of String, ClassPersonMgnt.ClassStreetView)
            For Each theKey In Streets.Keys
                theNewStreet.Add(theKey, New ClassPersonMgnt.ClassStreetView(False))
                Streets(theKey).copyTo(theNewStreet(theKey))
            Next
            Success = True
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- streets list copy failed." & "|" & ex.Message, False, False, True, True)
        End Try

        Return Success
    End Function

    ''' <summary>
    ''' Returns the address keys in a VB Collection, whose items are numbered from 1. The result is
    ''' Nothing when Streets is Nothing, and an empty Collection when Streets exists but holds no
    ''' entry.
    ''' </summary>
    Function GetAddressList() As Collection
        Dim theList As Collection = Nothing

        Try
            If Streets Is Nothing Then Exit Function
            theList = New Collection
            If theList IsNot Nothing Then
                For Each theKey In Streets.Keys
                    theList.Add(theKey)
                Next
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- getting address list from Company DB operation failed." & "|" & ex.Message, False, False, True, True)
        End Try
        Return theList
    End Function

    ''' <summary>
    ''' Returns the key of the first address marked default, or Nothing when none is marked or no
    ''' addresses exist. The GetAddressList call serves only as a non-Nothing test.
    ''' </summary>
    Function GetDefaultAddress() As String
        Dim theKeyStreet As String = Nothing

        Try
            If Streets Is Nothing Then Exit Function
            If GetAddressList() IsNot Nothing Then
                For Each theAddress In Streets.Keys
                    If Streets(theAddress).defaultStreet = True Then
                        theKeyStreet = theAddress
                        Return theKeyStreet
                    End If
                Next
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- getting default address from Company DB operation failed." & "|" & ex.Message, False, False, True, True)
        End Try
        Return theKeyStreet
    End Function

    ''' <summary>
    ''' Reads one named field (Street, Zipcode, City, State or Country) of the address stored under
    ''' theAddressKey. A missing key, an empty key or an unknown field name gives Nothing.
    ''' </summary>
    Function GetStreetValueKey(theAddressKey As String, theValue As String) As String
        Dim theContent As String = Nothing

        Try
            If Streets Is Nothing = False And Len(theAddressKey) > 0 AndAlso Streets.ContainsKey(theAddressKey) Then
                Select Case theValue
                    Case "Street"
                        theContent = Streets(theAddressKey).Street
                    Case "Zipcode"
                        theContent = Streets(theAddressKey).Zipcode
                    Case "City"
                        theContent = Streets(theAddressKey).City
                    Case "State"
                        theContent = Streets(theAddressKey).State
                    Case "Country"
                        theContent = Streets(theAddressKey).Country
                End Select
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- getting value address from key operation failed: " & theAddressKey & "|" & ex.Message, False, False, True, True)
        End Try
        Return theContent
    End Function

    ''' <summary>
    ''' Works like GetStreetValueKey, except that a key not present falls back to the default
    ''' address: asking for "City" under an unknown key returns the default address's city. An empty
    ''' key or a missing address list gives Nothing, with no fallback.
    ''' </summary>
    Function GetStreetValue(theAddressKey As String, theValue As String) As String
        Dim theContent As String = Nothing

        Try
            If Streets Is Nothing = False And Len(theAddressKey) > 0 Then
                If Streets.ContainsKey(theAddressKey) = False Then
                    theContent = GetDefaultStreetValue(theValue)
                    Return theContent
                Else
                    theContent = GetStreetValueKey(theAddressKey, theValue)
                End If
            End If
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- getting value address operation failed: " & theValue & "|" & ex.Message, False, False, True, True)
        End Try
        Return theContent
    End Function

    ''' <summary>
    ''' Returns the named field of the first address flagged defaultStreet, or Nothing when no
    ''' address is flagged.
    ''' </summary>
    Function GetDefaultStreetValue(theValue As String) As String
        Dim theContent As String = Nothing

        Try
            If Streets Is Nothing Then Exit Function
            For Each theKey In Streets.Keys
                If Streets(theKey).defaultStreet Then
                    theContent = GetStreetValueKey(theKey, theValue)
                    Return theContent
                End If
            Next
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to get default value: " & theValue & "|" & ex.Message, False, False, True, True)
        End Try

        Return theContent
    End Function

    ''' <summary>
    ''' Shortcut for the default address's city; Nothing when no address is flagged default.
    ''' </summary>
    Function GetDefaultCity() As String
        Dim theContent As String = Nothing

        Try
            theContent = GetDefaultStreetValue("City")
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to get default city: Country" & "|" & ex.Message, False, False, True, True)
        End Try

        Return theContent
    End Function

    ''' <summary>
    ''' Appends a phone, with trimmed number and type, under the key Phones.Count: 0 for the first
    ''' phone, 1 for the second. Empty content is refused with False, and the dictionary is created
    ''' on first use.
    ''' </summary>
    Function AddPhone(theContent As String, theType As String) As Boolean
        Dim Success = False
        Try
            If Len(theContent) <= 0 Then Exit Function
            If Phones Is Nothing Then Phones = New Dictionary(Of Integer, ClassPersonMgnt.ClassPhoneView)
            If Phones IsNot Nothing Then
                Dim aPhone As New ClassPersonMgnt.ClassPhoneView(logActivity, False)
                If aPhone Is Nothing = False Then
                    aPhone.aPhone = Trim(theContent)
                    aPhone.aType = Trim(theType)
                    Phones.Add(Phones.Count, aPhone)
                    Success = True
                    Return Success
                End If
                ErrorListMgnt.AddError(InfoLabel & "- allocating phone object operation failed." & "|" & theType, False, False, True, True)
            Else
                ErrorListMgnt.AddError(InfoLabel & "- allocating phones list operation failed." & "|" & theType, False, False, True, True)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- adding phone field operation failed: " & theType & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Picks one phone number. A phone whose type equals theLabel exactly is returned at once. With
    ''' theLabel Nothing this matches a type of Nothing or "", because VB string comparison treats
    ''' Nothing as empty. Otherwise the result is the first number, replaced by each later phone
    ''' typed "principal" in any letter case. Example: (A, "Work") then (B, "Principal") with no
    ''' label returns B. Returns Nothing when there are no phones.
    ''' </summary>
    Function GetDefaultPhone(Optional ByVal theLabel As String = Nothing) As String
        Dim thePhone As String = Nothing

        Try
            If Phones Is Nothing Then Exit Function
            Dim thePrincipal As String = Nothing
            For Each theId In Phones.Keys
                ' thePrincipal = Nothing is also True for an empty string, so an empty first
                ' number is replaced by the next phone's number.
                If thePrincipal = Nothing Or LCase(Phones(theId).aType) = "principal" Then
                    thePrincipal = Phones(theId).aPhone
                End If
                If Phones(theId).aType = theLabel Then
                    thePhone = Phones(theId).aPhone
                    Return thePhone
                End If
            Next
            If thePhone = Nothing Then thePhone = thePrincipal
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to get phone value: " & "|" & ex.Message, False, False, True, True)
        End Try
        Return thePhone
    End Function

    ''' <summary>
    ''' Returns the Company element under /Root/theRoot whose id attribute equals idCompany. It
    ''' returns Nothing when isPathExist reports the root below 0 or reports no Company child, or
    ''' when FindElement finds no match.
    ''' </summary>
    Function XmlCompanyExists(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, idCompany As Long, Optional theRoot As String = "Companies") As System.Xml.XmlNode
        Dim theNode As System.Xml.XmlNode = Nothing

        Try
            Dim theValue = "/Root/" & theRoot
            'Check for node modification date
            If theXml.isPathExist(theValue) >= 0 Then
                logIt("Xml node exist: " & theValue)
                If theXml.isPathExist(theValue & "/Company", False) > 0 Then
                    logIt("Xml Company node exist: Company")
                    theNode = theXml.FindElement(theValue, "Company", "id", idCompany.ToString)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- checking Company Node exist operation failed: " & idCompany & "|" & ex.Message, False, False, True, True)
        End Try
        Return theNode
    End Function

    ''' <summary>
    ''' Removes this object's Company element, found by Id, from /Root/theRoot; addIt is passed on
    ''' to isPathExist along with the root path. Success is True whenever the Company path is
    ''' reported, even if DeleteElement found nothing to delete. When the Company path is not
    ''' reported, success requires errorNonExisting False and an existing root path, so an empty
    ''' store counts as already deleted.
    ''' </summary>
    Function DeleteXmlNode(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, Optional ByVal theRoot As String = "Companies",
                           Optional errorNonExisting As Boolean = False, Optional addIt As Boolean = True) As Boolean
        Dim Success = False
        If theXml Is Nothing = False Then
            Dim theLoading = theXml.AutoFileLoading
            Dim theSaving = theXml.AutoFileSaving
            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                Dim theValue = "/Root/" & theRoot
                If theXml.isPathExist(theValue & "/Company", addIt, theValue) > 0 Then
                    If theXml.DeleteElement(theValue, "Company", "id", Id.ToString) Then
                        logIt("Xml Company node is deleted: " & Id.ToString)
                    Else
                        logIt("Xml Company node is not deleted: " & Id.ToString)
                    End If
                    Success = True
                Else
                    logIt("Unable to delete Xml Company Node (" & addIt & "), main path does not exist: " & theValue)
                    If errorNonExisting = False And theXml.isPathExist(theValue) >= 0 Then Success = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- data deleting to Xml Doc failed" & "|" & ex.Message, False, False, True, True)
            Finally
                theXml.AutoFileLoading = theLoading
                theXml.AutoFileSaving = theSaving
            End Try
        End If
        Return Success
    End Function

    ''' <summary>
    ''' Writes the whole record as a new Company element under /Root/theRoot. Unless
    ''' dontDeletePrevious is True, the element with the same Id is removed first, so saving again
    ''' replaces it instead of adding a second one. The element is filled with attributes and
    ''' children, then attached with AddNode at the end. The result is only what AddNode returns:
    ''' failures in sub-sections are logged and do not change it.
    ''' </summary>
    Function PushToXml(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, Optional ByVal dontDeletePrevious As Boolean = False, Optional ByVal theRoot As String = "Companies") As Boolean
        Dim Success As Boolean

        If theXml Is Nothing = False Then
            Dim theLoading = theXml.AutoFileLoading
            Dim theSaving = theXml.AutoFileSaving
            Dim theNode1 As System.Xml.XmlNode = Nothing
            Dim theNode2 As System.Xml.XmlNode = Nothing

            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                Dim theValue = "/Root/" & theRoot

                'Delete previous node content
                If dontDeletePrevious = False Then
                    ' If the delete fails, nothing is written. Exit Function still runs the
                    ' Finally block, so the auto flags are restored.
                    If DeleteXmlNode(theXml, theRoot) = False Then
                        AddError(InfoLabel & "- unable to push values to Xml Company database" & "|deleting operation failed from: " & theValue, False, False, True, True)
                        Exit Function
                    End If
                Else
                    theXml.isPathExist(theValue & "/Company", True, theValue)
                End If
                'Create new one
                theNode1 = theXml.CreateNode(theValue, "Company")
                If theNode1 Is Nothing Then
                    AddError(InfoLabel & "- unable to add company node." & "|" & theValue & "/Company", False, False, True, True)
                    Exit Function
                End If
                'Add attributes
                theValue &= "/Company"
                ' Dates and Booleans are written with ToString, so the date text follows the
                ' current culture. SetFromXmlNode reads them back through IsDate and implicit
                ' Boolean conversion.
                theXml.SetAttribute(theNode1, theXml.CreateAttribute("id", Id.ToString))
                theXml.SetAttribute(theNode1, theXml.CreateAttribute("created", Created.ToString))
                theXml.SetAttribute(theNode1, theXml.CreateAttribute("changed", Changed.ToString))
                theXml.SetAttribute(theNode1, theXml.CreateAttribute("Personal", Personal.ToString))
                theXml.SetAttribute(theNode1, theXml.CreateAttribute("Reminder", Reminder.ToString))
                'Add sub nodes
                If Len(groupName) > 0 Then
                    Dim theNewNode As System.Xml.XmlNode = Nothing
                    ' AddElement returns the new element through theNewNode, and only then is the
                    ' group id attached to it as its id attribute.
                    If theXml.AddElement(theNode1, "GroupName", groupName, theNewNode,, "id") Then
                        theXml.SetAttribute(theNewNode, theXml.CreateAttribute("id", groupId.ToString))
                    End If
                End If
                If Len(companyName) > 0 Then theXml.AddElement(theNode1, "CompanyName", companyName,, "id")

                'Outlook link data
                If Len(OutlookEntryID) > 0 Or Len(OutlookStoreID) > 0 Then
                    theNode2 = theXml.CreateNode(theValue, "Outlook")
                    If theNode2 IsNot Nothing Then
                        If theNode1.AppendChild(theNode2) Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- unable to add sub node." & "|Outlook", False, False, True, True)
                        Else
                            theXml.AddElement(theNode2, "StoreID", OutlookStoreID,, "id")
                            theXml.AddElement(theNode2, "EntryID", OutlookEntryID,, "id")
                            theXml.AddElement(theNode2, "OutlookDateSync", OutlookDateSync,, "id")
                        End If
                    End If
                End If
                ' Sub-objects receive the path without the "/Root/" prefix: with the default root
                ' this is "Companies/Company".
                If theCategory Is Nothing = False AndAlso
            theCategory.PushToXml(theXml, theValue.Replace("/Root/", ""), theNode1) = False Then logIt("Unable to save Category data to Xml.")

                '-------------------------------------------------------------
                'PushAddresses
                If Streets Is Nothing = False Then
                    theNode2 = theXml.CreateNode(theValue, "Addresses")
                    If theNode2 IsNot Nothing Then
                        If theNode1.AppendChild(theNode2) Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- unable to add sub node." & "|Addresses", False, False, True, True)
                        Else
                            For Each theKey In Streets.Keys
                                ' Each address writes itself under Addresses and is given its
                                ' dictionary key. SetFromXmlNode later reads each address's key
                                ' attribute and uses "Unknown" when it is absent.
                                If Streets(theKey).PushToXml(theXml, theNode2, theValue, theKey) = False Then logIt(InfoLabel & "- unable to add company address content node." & "|" & theValue & "/Addresses/Address")
                            Next
                        End If
                    End If
                End If

                '-------------------------------------------------------------
                'PushLogo
                If Photo Is Nothing = False Then theXml.AddElement(theNode1, "Logo", Convert.ToBase64String(Photo, 0, Photo.Length),, "id")
                ' Rank is written even when it is 0, unlike the text elements around it, which are
                ' skipped when empty.
                theXml.AddElement(theNode1, "Rank", Rank,, "id")
                If Len(Notes) > 0 Then theXml.AddElement(theNode1, "Notes", Notes,, "id")
                ' acceptEmailing is stored as the Emailing attribute of the Email element, so it
                ' is saved only when an e-mail is present.
                If Len(Email) > 0 Then theXml.AddElement(theNode1, "Email", Email, acceptEmailing.ToString, "Emailing")
                If Len(Web) > 0 Then theXml.AddElement(theNode1, "Web", Web,, "id")
                If Len(Tags) > 0 Then theXml.AddElement(theNode1, "Tags", Tags,, "id")
                If externalLinks Is Nothing = False AndAlso externalLinks.PushToXml(theXml, theValue, theNode1, logActivity) =
            False Then logIt("Unable to save company External links list.")
                '-------------------------------------------------------------
                'PushPhones
                If Phones Is Nothing = False Then
                    ' Each phone becomes a Phone element with Data and Type children. The
                    ' dictionary keys are not stored, so SetFromXmlNode renumbers the phones from
                    ' 1.
                    theNode2 = theXml.CreateNode(theValue, "Phones")
                    If theNode2 IsNot Nothing Then
                        If theNode1.AppendChild(theNode2) Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- unable to add phone sub node." & "|Phones", False, False, True, True)
                        Else
                            For Each theNum In Phones.Keys
                                Dim theNode4 = theXml.CreateNode(theValue & "/Phones", "Phone")
                                If theNode4 IsNot Nothing Then
                                    theXml.AddElement(theNode4, "Data", Phones(theNum).aPhone,, "id")
                                    theXml.AddElement(theNode4, "Type", Phones(theNum).aType,, "id")
                                Else
                                    ErrorListMgnt.AddError(InfoLabel & "- unable to add phone node." & "|" & theValue & "/Phones/Phone",
                                                           False, False, True, True)
                                End If
                                If theNode2.AppendChild(theNode4) Is Nothing Then
                                    ErrorListMgnt.AddError(InfoLabel & "- unable to add phone child node." & "|Phone", False, False, True, True)
                                End If
                            Next
                        End If
                    Else
                        ErrorListMgnt.AddError(InfoLabel & "- unable to allocate phones node." & "|Phones", False, False, True, True)
                    End If
                Else
                    logIt("Phones list is empty.")
                End If
                '---------------------------------------
                'PushColleague
                If RelationShip Is Nothing = False Then
                    ' An empty colleague dictionary writes no Colleagues element. Otherwise each
                    ' entry becomes a Colleague element with the id as an attribute and, when
                    ' non-empty, the joined text as content.
                    If RelationShip.Keys.Count <= 0 Then
                        logIt("Unable to add empty Xml list: Colleagues")
                    Else
                        theNode2 = theXml.CreateNode(theValue, "Colleagues")
                        If theNode2 IsNot Nothing Then
                            If theNode1.AppendChild(theNode2) Is Nothing Then
                                ErrorListMgnt.AddError(InfoLabel & "- unable to add Xml sub nodes." & "|Colleagues", False, False, True, True)
                            Else
                                Dim theNode4 As System.Xml.XmlNode = Nothing
                                For Each theKey In RelationShip.Keys
                                    theNode4 = theXml.CreateNode(theValue & "/Colleagues", "Colleague")
                                    If theNode4 IsNot Nothing Then
                                        If theNode2.AppendChild(theNode4) Is Nothing Then
                                            ErrorListMgnt.AddError(InfoLabel & "- unable to add Xml child sub nodes: " & theKey & "|Colleague",
                                                                   False, False, True, True)
                                        Else
                                            theXml.SetAttribute(theNode4, theXml.CreateAttribute("id", theKey.ToString))
                                            If Len(RelationShip(theKey)) > 0 Then theNode4.InnerText = RelationShip(theKey)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
                '-------------------------------------------------------------
                'PushCustoms
                If theXml.XmlPushDictionaryList(theNode1, theValue, customDetail) = False Then logIt("Customs list is empty.")
                '-------------------------------------------------------------
                'PushHistorical Data
                If Histories Is Nothing = False AndAlso Histories.PushToXml(theXml, theValue.Replace("/Root/", ""),
                                    theNode1) = False Then logIt("Unable to push Xml Historical data: " & theValue)
                '---------------------------------------
                Success = theXml.AddNode("/Root/" & theRoot, theNode1)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- Company data pushing to Xml Doc failed." & "|" & ex.Message, False, False, True, True)
            Finally
                theXml.AutoFileLoading = theLoading
                theXml.AutoFileSaving = theSaving
            End Try
        End If
        Return Success
    End Function

    ''' <summary>
    ''' Writes the stored Company element with id idCompany to theFile through
    ''' XmlDataMgnt.WriteNodeToFile. An id of 0 or below, or an empty file name, returns False
    ''' before anything else. When displayPrivate is False, a Personal attribute that converts to
    ''' True blocks the write and returns False.
    ''' </summary>
    Function WriteXmlNodeToFile(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, idCompany As Long,
    theFile As String, Optional theRoot As String = "Companies", Optional ByVal displayPrivate As Boolean = True) As Boolean
        Dim Success As Boolean
        If theXml Is Nothing Or idCompany <= 0 Then Exit Function
        If Len(theFile) <= 0 Then Exit Function

        Dim theLoading = theXml.AutoFileLoading
        Dim theSaving = theXml.AutoFileSaving
        Try
            theXml.AutoFileLoading = False
            theXml.AutoFileSaving = False
            Dim theNode As System.Xml.XmlNode = XmlCompanyExists(theXml, idCompany, theRoot)
            Dim theAttrib As System.Xml.XmlAttribute = Nothing
            '----------------------------------------------------------
            theAttrib = theNode.Attributes.GetNamedItem("Personal")
            ' Operator precedence makes this InnerText And (displayPrivate = False), and the
            ' attribute text "True" or "False" is converted to Boolean first.
            If theAttrib IsNot Nothing AndAlso theAttrib.InnerText And displayPrivate = False Then
                logIt("Xml Company node witing is stopped. Private record is not authorized.")
                Exit Function
            End If
            '----------------------------------------------------------
            Success = LibraryGlobal.XmlDataMgnt.WriteNodeToFile(theNode, theFile)
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- writing Xml node to file failed: " & idCompany & "|" & ex.Message, False, False, True, True)
        Finally
            theXml.AutoFileLoading = theLoading
            theXml.AutoFileSaving = theSaving
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Loads the record stored under idCompany. When setId is positive, the object then takes setId
    ''' as its Id. For example, loading id 3 with setId 7 gives id 3's data under Id 7, which a
    ''' later PushToXml writes as a separate element. Returns False when a path is missing, no
    ''' element matches or the load fails.
    ''' </summary>
    Function SetFromXml(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, idCompany As Long, Optional theRoot As String = "Companies", Optional setId As Long = 0) As Boolean
        Dim Success As Boolean
        If theXml Is Nothing Or idCompany <= 0 Then Exit Function

        Dim theLoading = theXml.AutoFileLoading
        Dim theSaving = theXml.AutoFileSaving
        Try
            theXml.AutoFileLoading = False
            theXml.AutoFileSaving = False
            Dim theValue = "/Root/" & theRoot
            If theXml.isPathExist(theValue) >= 0 Then
                logIt("Xml node exist: " & theValue)
                If theXml.isPathExist(theValue & "/Company", False) > 0 Then
                    logIt("Xml company node exist: Company")
                    If SetFromXmlNode(theXml, theXml.FindElement(theValue, "Company", "id", idCompany.ToString)) Then
                        logIt("Xml company node is found and setted: " & idCompany.ToString)
                        'Change Id value
                        If setId > 0 Then
                            logIt("Set Id to another: [" & Me.Id & "][" & setId & "]")
                            Me.Id = setId
                        End If

                        Success = True
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- data seting from id failed: " & idCompany & "|" & ex.Message, False, False, True, True)
        Finally
            theXml.AutoFileLoading = theLoading
            theXml.AutoFileSaving = theSaving
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Fills the object from a current-format Company element. theValue records the section reached
    ''' so the error can report it as ERR-#. A section whose element is missing leaves its property
    ''' as it was, while present Addresses, Phones and Colleagues sections replace the whole
    ''' collection. An exception stops the load with False but keeps the values already read.
    ''' </summary>
    Function SetFromXmlNode(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, theNode As System.Xml.XmlNode) As Boolean
        Dim Success As Boolean
        Dim theValue As Integer = 0

        Try
            If theNode Is Nothing Then Exit Function
            Dim XmlTempAttrib As System.Xml.XmlAttribute = Nothing
            Dim XmlTempNode As System.Xml.XmlNode = Nothing
            '-------------------------------------------------------
            XmlTempAttrib = theNode.Attributes.GetNamedItem("id")
            If XmlTempAttrib Is Nothing = False Then
                Id = XmlTempAttrib.InnerText
            Else
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to load Company node with empty: id" & "|" & theNode.Name, False, False, True, True)
                ' An element without an id attribute is rejected before any field changes.
                Exit Function
            End If
            '---------------------------------------
            theValue = 10
            ' Created and Changed default to the load time when their attribute is missing or is
            ' not a date.
            Created = Now
            XmlTempAttrib = theNode.Attributes.GetNamedItem("created")
            If XmlTempAttrib Is Nothing = False AndAlso IsDate(XmlTempAttrib.InnerText) Then Created = XmlTempAttrib.InnerText
            '---------------------------------------
            Changed = Now
            XmlTempAttrib = theNode.Attributes.GetNamedItem("changed")
            If XmlTempAttrib Is Nothing = False AndAlso IsDate(XmlTempAttrib.InnerText) Then Changed = XmlTempAttrib.InnerText
            '-------------------------------------------------------
            XmlTempAttrib = theNode.Attributes.GetNamedItem("Personal")
            ' Implicit Boolean conversion: "True" and "False", as written by PushToXml, convert;
            ' other text raises an exception, which is handled by the catch below.
            If XmlTempAttrib Is Nothing = False Then Personal = XmlTempAttrib.InnerText
            XmlTempAttrib = theNode.Attributes.GetNamedItem("Reminder")
            If XmlTempAttrib Is Nothing = False Then Reminder = XmlTempAttrib.InnerText
            '-------------------------------------------------------
            theValue = 20
            XmlTempNode = theNode.SelectSingleNode("GroupName")
            If XmlTempNode Is Nothing = False Then
                groupName = Trim(XmlTempNode.InnerText)
                XmlTempAttrib = XmlTempNode.Attributes.GetNamedItem("id")
                If XmlTempAttrib Is Nothing = False Then groupId = XmlTempAttrib.InnerText
            End If
            XmlTempNode = theNode.SelectSingleNode("CompanyName")
            If XmlTempNode Is Nothing = False Then companyName = Trim(XmlTempNode.InnerText)
            '-------------------------------------------------------
            theValue = 30
            'Get Outlook
            XmlTempNode = theNode.SelectSingleNode("Outlook")
            If XmlTempNode IsNot Nothing Then
                Dim XmlOutlook = XmlTempNode.SelectSingleNode("StoreID")
                If XmlOutlook Is Nothing = False Then OutlookStoreID = XmlOutlook.InnerText.Trim
                XmlOutlook = XmlTempNode.SelectSingleNode("EntryID")
                If XmlOutlook Is Nothing = False Then OutlookEntryID = XmlOutlook.InnerText.Trim
                XmlOutlook = XmlTempNode.SelectSingleNode("OutlookDateSync")
                If XmlOutlook Is Nothing = False Then OutlookDateSync = XmlOutlook.InnerText.Trim
            End If
            '---------------------------------------
            theValue = 40
            ' theCategory reads its own data from the Company element, so it must already exist;
            ' the constructors create it.
            If theCategory.SetFromXmlNode(theXml, theNode) = False Then
                logIt("Unable to set category data from Xml database.")
            End If
            '-------------------------------------------------------
            theValue = 50
            XmlTempNode = theNode.SelectSingleNode("Addresses")
            If XmlTempNode Is Nothing = False Then
                logIt("Loading addresses list: Addresses")
                Dim theAddressNodes As System.Xml.XmlNode = Nothing
                Dim theAddress As ClassPersonMgnt.ClassStreetView = Nothing
                Dim theAddressKey As String = Nothing
                ' The old addresses are dropped only when an Addresses element exists.
                Streets = Nothing
                Streets = New Dictionary(Of String, ClassPersonMgnt.ClassStreetView)
                If Streets Is Nothing Then
                    logIt("Unable to load Xml streets list information in null object.")
                Else
                    For Each theAddressNodes In XmlTempNode.ChildNodes
                        theAddress = New ClassPersonMgnt.ClassStreetView(logActivity, False)
                        If theAddressNodes.SelectSingleNode("Street") Is Nothing = False Then theAddress.Street = theAddressNodes.SelectSingleNode("Street").InnerText
                        If theAddressNodes.SelectSingleNode("Zipcode") Is Nothing = False Then theAddress.Zipcode = theAddressNodes.SelectSingleNode("Zipcode").InnerText
                        If theAddressNodes.SelectSingleNode("City") Is Nothing = False Then theAddress.City = theAddressNodes.SelectSingleNode("City").InnerText
                        If theAddressNodes.SelectSingleNode("State") Is Nothing = False Then theAddress.State = theAddressNodes.SelectSingleNode("State").InnerText
                        If theAddressNodes.SelectSingleNode("Country") Is Nothing = False Then theAddress.Country = theAddressNodes.SelectSingleNode("Country").InnerText
                        ' The default attribute text is converted to Boolean implicitly.
                        If theAddressNodes.Attributes.GetNamedItem("default") Is Nothing = False Then theAddress.defaultStreet = theAddressNodes.Attributes.GetNamedItem("default").InnerText
                        ' An address without a key attribute is stored as "Unknown". A later
                        ' address with the same key is logged and dropped, so the first one wins.
                        theAddressKey = "Unknown"
                        If theAddressNodes.Attributes.GetNamedItem("key") Is Nothing = False Then theAddressKey = theAddressNodes.Attributes.GetNamedItem("key").InnerText
                        If Streets.ContainsKey(theAddressKey) = False Then
                            Streets.Add(theAddressKey, theAddress)
                        Else
                            logIt("Unable to add address in object list with duplicate key: " & theAddressKey)
                        End If
                    Next
                End If
            End If
            theValue = 60
            '-------------------------------------------------------
            XmlTempNode = theNode.SelectSingleNode("Rank")
            ' Non-numeric Rank text is ignored and the previous rank stays.
            If XmlTempNode IsNot Nothing AndAlso IsNumeric(XmlTempNode.InnerText) = True Then Rank = XmlTempNode.InnerText
            theValue = 70
            XmlTempNode = theNode.SelectSingleNode("Logo")
            ' Logo text that is not valid base64 raises an exception, which ends the load in the
            ' catch with the earlier sections already applied.
            If XmlTempNode IsNot Nothing Then Photo = Convert.FromBase64String(XmlTempNode.InnerText)
            theValue = 80
            '-------------------------------------------------------
            XmlTempNode = theNode.SelectSingleNode("Notes")
            If XmlTempNode Is Nothing = False Then Notes = Trim(XmlTempNode.InnerText)
            theValue = 90
            '-------------------------------------------------------
            XmlTempNode = theNode.SelectSingleNode("Email")
            If XmlTempNode Is Nothing = False Then
                Email = Trim(XmlTempNode.InnerText)
                XmlTempAttrib = XmlTempNode.Attributes.GetNamedItem("Emailing")
                If XmlTempAttrib Is Nothing = False Then acceptEmailing = XmlTempAttrib.InnerText
            End If
            XmlTempNode = theNode.SelectSingleNode("Web")
            If XmlTempNode Is Nothing = False Then
                Web = Trim(XmlTempNode.InnerText)
                If StringMgnt.StrIn(Web, "://", False, 10) = False And Len(Web) > 0 Then Web = "https://" & Web
            End If
            theValue = 100
            XmlTempNode = theNode.SelectSingleNode("Tags")
            If XmlTempNode Is Nothing = False Then Tags = XmlTempNode.InnerText
            XmlTempNode = theNode.SelectSingleNode("ExternalLinks")
            If XmlTempNode IsNot Nothing Then
                If externalLinks Is Nothing Then externalLinks = New LibraryGlobal.ExternalLinkMgnt.ClassExternalLinkList(logActivity)
                If externalLinks Is Nothing = False AndAlso externalLinks.SetFromXmlNode(XmlTempNode) = False Then _
            logIt("Unable to load Company external links from Xml object: ExternalLinks")
            End If
            theValue = 110
            '-------------------------------------------------------
            XmlTempNode = theNode.SelectSingleNode("Phones")
            If XmlTempNode IsNot Nothing Then
                logIt("Loading phones list: Phones")
                '---------------------------------------
                Dim posiPhone As Integer = 1, thePhone As ClassPersonMgnt.ClassPhoneView = Nothing
                Dim XmlNode2 As System.Xml.XmlNode = Nothing

                ' Phones are renumbered from 1 in document order, replacing any phones held
                ' before.
                Phones = Nothing
                Phones = New Dictionary(Of Integer, ClassPersonMgnt.ClassPhoneView)

                If Phones Is Nothing Then
                    logIt("Unable to load Xml phones list information in null object.")
                Else
                    For Each XmlNode2 In XmlTempNode.ChildNodes
                        thePhone = New ClassPersonMgnt.ClassPhoneView(logActivity, False)
                        If XmlNode2.SelectSingleNode("Data") Is Nothing = False Then thePhone.aPhone = Trim(XmlNode2.SelectSingleNode("Data").InnerText)
                        If XmlNode2.SelectSingleNode("Type") Is Nothing = False Then thePhone.aType = Trim(XmlNode2.SelectSingleNode("Type").InnerText)
                        If Phones.ContainsKey(posiPhone) = False Then
                            Phones.Add(posiPhone, thePhone)
                            posiPhone += 1
                        Else
                            logIt("Unable to add phone in object list with duplicate key: " & posiPhone)
                        End If
                    Next
                End If
            End If
            '---------------------------------------
            theValue = 120
            'Colleagues
            XmlTempNode = theNode.SelectSingleNode("Colleagues")
            If XmlTempNode IsNot Nothing Then
                logIt("Loading relationship list: Colleagues")
                Dim colleagueId As Long = Nothing
                Dim XmlNode2 As System.Xml.XmlNode = Nothing
                ' Colleague ids are converted to Long implicitly; for a repeated id the first
                ' entry is kept.
                RelationShip = New Dictionary(Of Long, String)
                For Each XmlNode2 In XmlTempNode.ChildNodes
                    XmlTempAttrib = XmlNode2.Attributes.GetNamedItem("id")
                    If XmlTempAttrib IsNot Nothing Then
                        colleagueId = XmlTempAttrib.InnerText
                        If RelationShip.ContainsKey(colleagueId) = False Then RelationShip.Add(colleagueId, XmlNode2.InnerText)
                    End If
                Next
            End If
            '-------------------------------------------------------
            theValue = 130
            'XmlGetCustoms
            If theXml.XmlSetDictionaryList(theNode.SelectSingleNode("Customs"), customDetail) = False Then logIt("Unable to load Xml customs list.")
            '-------------------------------------------------------
            XmlTempNode = theNode.SelectSingleNode("Historical")
            If XmlTempNode IsNot Nothing Then
                ' A Historical element replaces Histories with a newly loaded list.
                Histories = New LibraryGlobal.HistoryView.ClassHistoryList(logActivity, False)
                If Histories Is Nothing Then
                    logIt("Unable to load Xml Historical, information in null object: " & Id)
                ElseIf Histories.SetFromXmlNode(XmlTempNode, True) = False Then
                    logIt("Unable to set from Xml Historical data of Company object: " & Id)
                End If
            End If
            '-------------------------------------------------------
            Success = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting Company object from Xml Node failed: ERR-#" & theValue & "|" & ex.Message, False, False,
                                   True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Reads the legacy v2 layout. Attributes give Reminder, Personal and an amount, and main_info
    ''' gives the dates, the company name, several custom fields and the addresses. Further sections
    ''' give phones, e-mails, web, multimedia, notes, colleagues, customs, prospect data and
    ''' external links; many are handed to AddressBookMgnt helpers together with the property they
    ''' concern. Most secondary values end up in customDetail under language labels.
    ''' </summary>
    Function SetFromXmlNodeV2(ByVal theNode As System.Xml.XmlNode) As Boolean
        Dim Success As Boolean
        Dim XmlTempNode As System.Xml.XmlNode = Nothing
        Dim XmlTempAttrib As System.Xml.XmlAttribute = Nothing
        Dim theValue As String

        Try
            If theNode Is Nothing Then Exit Function
            logIt("Setting Company object values from Xml v2 node: " & theNode.Name)

            ' The parent node is read for properties shared by the whole v2 book. theGlobalCustoms
            ' starts as Nothing, and the customs section below is used only if it is no longer
            ' Nothing after this call.
            XmlTempNode = theNode.ParentNode
            Dim theGlobalCustoms As SortedList(Of Integer, String) = Nothing

            'Get Contact Global properties
            AddressBookMgnt.SetPropertiesV2(XmlTempNode, theGlobalCustoms)
            '-------------------------------------------------------
            'Category? No more used!
            '-------------------------------------------------------
            'Call Reminder
            XmlTempAttrib = theNode.Attributes.GetNamedItem("inter_category")
            ' Only the numeric value 1 sets True and any other number sets False. A missing or
            ' non-numeric attribute leaves the flag unchanged.
            If XmlTempAttrib IsNot Nothing AndAlso IsNumeric(XmlTempAttrib.InnerText) Then Reminder = CBool(CInt(XmlTempAttrib.InnerText) = 1)

            'Private
            XmlTempAttrib = theNode.Attributes.GetNamedItem("private")
            If XmlTempAttrib IsNot Nothing AndAlso IsNumeric(XmlTempAttrib.InnerText) Then Personal = CBool(CInt(XmlTempAttrib.InnerText) = 1)

            'Amount?
            XmlTempAttrib = theNode.Attributes.GetNamedItem("amount")
            If XmlTempAttrib IsNot Nothing AndAlso IsNumeric(XmlTempAttrib.InnerText) Then
                ' The amount is stored only when non-blank and not already present, since
                ' replaceIfExist is False.
                If SetCustom(Trim(XmlTempAttrib.InnerText), LanguageMgnt.GetClassLabel("Contact", 20, , False), False, False) = False Then logIt("Unable to add Amount field in object list.")
            End If
            '-------------------------------------------------------
            'GetContactPersonal
            '-------------------------------------------------------
            'main_info
            XmlTempNode = theNode.SelectSingleNode("main_info")
            If XmlTempNode IsNot Nothing Then
                'Creation date
                Dim XmlInfoNode As System.Xml.XmlNode = Nothing
                XmlInfoNode = XmlTempNode.SelectSingleNode("date_created")
                If XmlInfoNode IsNot Nothing AndAlso IsDate(XmlInfoNode.InnerText) Then Created = XmlInfoNode.InnerText
                'Change date
                XmlInfoNode = XmlTempNode.SelectSingleNode("date_changed")
                If XmlInfoNode IsNot Nothing AndAlso IsDate(XmlInfoNode.InnerText) Then Changed = XmlInfoNode.InnerText
                '---------------------------------------
                'Job
                XmlInfoNode = XmlTempNode.SelectSingleNode("job")
                ' These main_info children go to custom fields that may be replaced but refuse
                ' blank text, so an empty child keeps an earlier value.
                If XmlInfoNode IsNot Nothing Then SetCustom(XmlInfoNode.InnerText, LanguageMgnt.GetClassLabel("Contact", 14, , False), True, False)
                '---------------------------------------
                'Company
                XmlInfoNode = XmlTempNode.SelectSingleNode("company")
                ' companyName comes from the company child. If it is still blank afterwards,
                ' ImportV2 names the record "Company " plus its Id.
                If XmlInfoNode IsNot Nothing Then companyName = Trim(XmlInfoNode.InnerText)
                '---------------------------------------
                'Department
                XmlInfoNode = XmlTempNode.SelectSingleNode("company_service")
                If XmlInfoNode IsNot Nothing Then SetCustom(XmlInfoNode.InnerText, LanguageMgnt.GetClassLabel("Contact", 45, , False), True, False)
                'Function now in Contact
                XmlInfoNode = XmlTempNode.SelectSingleNode("company_dept")
                If XmlInfoNode IsNot Nothing Then SetCustom(XmlInfoNode.InnerText, LanguageMgnt.GetClassLabel("Contact", 46, , False), True, False)
                '---------------------------------------
                'Secretary
                XmlInfoNode = XmlTempNode.SelectSingleNode("secretary")
                If XmlInfoNode IsNot Nothing Then SetCustom(XmlInfoNode.InnerText, LanguageMgnt.GetClassLabel("Contact", 21, , False), True, False)
                '-------------------------------------------------------
                'Surname -
                XmlInfoNode = XmlTempNode.SelectSingleNode("surname")
                If XmlInfoNode IsNot Nothing Then SetCustom(XmlInfoNode.InnerText, LanguageMgnt.GetClassLabel("Contact", 5, , False), True, False)
                '---------------------------------------
                'Country
                XmlInfoNode = XmlTempNode.SelectSingleNode("nationality")
                If XmlInfoNode IsNot Nothing Then SetCustom(XmlInfoNode.InnerText, LanguageMgnt.GetClassLabel("Company", 10, , False), True, False)
                '---------------------------------------
                'Reminder
                XmlInfoNode = XmlTempNode.SelectSingleNode("birthday")
                If XmlInfoNode IsNot Nothing Then
                    theValue = XmlInfoNode.InnerText
                    XmlTempAttrib = XmlInfoNode.Attributes.GetNamedItem("remindit")
                    ' The birthday is kept only when the remindit attribute, upper-cased, equals
                    ' "VRAI" and the text is a date. Once set, this custom value is not replaced.
                    If XmlTempAttrib IsNot Nothing AndAlso XmlTempAttrib.InnerText.ToUpper = "VRAI" And IsDate(theValue) Then _
                        If SetCustom(theValue, LanguageMgnt.GetClassLabel("Contact", 8, , False), False, False) = False Then logIt("Unable to add v2 Birthday celebration in object list: " & theValue)
                End If
                '-------------------------------------------------------
                'Set addresses
                AddressBookMgnt.SetAddressesV2(XmlTempNode, Streets, logActivity)
            End If
            '-------------------------------------------------------
            'Set Phones
            AddressBookMgnt.SetPhonesV2(theNode, Phones, logActivity)
            '-------------------------------------------------------
            'Standard properties
            XmlTempNode = theNode.SelectSingleNode("internet_info")
            If XmlTempNode IsNot Nothing Then
                'Email list
                Dim XmlEmailNode = XmlTempNode.SelectSingleNode("email_list")
                ' Non-blank addresses are numbered in order: the second non-blank one is stored
                ' under the "Email" label followed by " #2". Blank children use up no number, and
                ' Email itself is not set here.
                If XmlEmailNode IsNot Nothing Then
                    Dim posi As Integer = 0
                    Dim theLabel = LanguageMgnt.GetClassLabel("Email", 3, , False)

                    For Each XmlNode2 As System.Xml.XmlNode In XmlEmailNode.ChildNodes
                        If Len(Trim(XmlNode2.InnerText)) > 0 Then
                            posi += 1
                            If SetCustom(XmlNode2.InnerText, theLabel & " #" & posi, False, False) = False Then _
                                logIt("Unable to add v2 Email in object list: " & XmlNode2.InnerText)
                        End If
                    Next
                End If
                '---------------------------------------
                'Set Web
                AddressBookMgnt.SetWebListV2(XmlTempNode, Web, externalLinks, logActivity)
            End If
            '---------------------------------------
            'Set Multimedia
            AddressBookMgnt.SetMultimediaV2(theNode, externalLinks, Photo, logActivity)

            '-------------------------------------------------------
            'GetNote
            XmlTempNode = theNode.SelectSingleNode("note")
            If XmlTempNode IsNot Nothing Then
                Notes = XmlTempNode.InnerText
                ' A note starting with "]|[" points to a file, whose path is the part after the
                ' first separator. If that file is missing, the path itself becomes the note. An
                ' existing file is loaded through a RichTextBox, and its line feeds are turned
                ' into CR LF pairs.
                If Microsoft.VisualBasic.Left(Notes, Len("]|[")) = "]|[" Then
                    Dim theArray = Split(Notes, "]|[")
                    Dim theFile = theArray(1)
                    If File.Exists(theFile) = False Then
                        Notes = theFile
                    Else
                        Dim theData As RichTextBox = New RichTextBox
                        If theData IsNot Nothing Then
                            theData.LoadFile(theFile)
                            Notes = Replace(theData.Text, vbLf, vbCrLf)
                        End If
                        theData = Nothing
                    End If
                End If
            End If
            '-------------------------------------------------------
            'Get colleague
            AddressBookMgnt.SetRelationShipV2(theNode, RelationShip)
            '-------------------------------------------------------
            'XmlGetCustoms
            XmlTempNode = theNode.SelectSingleNode("customs")
            ' Customs are read only when the parent supplied the id-to-label map. Ids absent from
            ' the map share the label "Unknown", and SetCustom replaces by default, so unmapped
            ' ids 3 and 9 leave one "Unknown" entry holding the value of id 9.
            If XmlTempNode IsNot Nothing And theGlobalCustoms Is Nothing = False Then
                For Each XmlNode2 As System.Xml.XmlNode In XmlTempNode.ChildNodes
                    XmlTempAttrib = XmlNode2.Attributes.GetNamedItem("id")
                    Dim theKeyLabel As String = "Unknown"
                    Dim theContent As String = Nothing
                    If XmlTempAttrib IsNot Nothing AndAlso IsNumeric(XmlTempAttrib.InnerText) Then
                        If theGlobalCustoms.ContainsKey(XmlTempAttrib.InnerText) Then theKeyLabel = theGlobalCustoms(XmlTempAttrib.InnerText)
                        theContent = XmlNode2.InnerText
                        If SetCustom(theContent, theKeyLabel) = False Then logIt("Unable to add specific custom field in object list with duplicate key: " & theKeyLabel)
                    End If
                Next
            End If
            '-------------------------------------------------------
            'MoreControl
            XmlTempNode = theNode.SelectSingleNode("prospect_info")
            If XmlTempNode IsNot Nothing Then
                Dim theKeyLang = "Unknown"
                Dim theContent As String = Nothing
                ' Blank children are skipped. The alarm and action_list children are handled on
                ' their own and leave through Continue For before the common SetCustom. Every
                ' other child becomes a custom field; children with unlisted names all share
                ' "Unknown", so the last one wins.
                For Each XmlNode2 As System.Xml.XmlNode In XmlTempNode.ChildNodes
                    If Len(Trim(XmlNode2.InnerText)) > 0 Then
                        Select Case XmlNode2.Name
                            Case "alarm" 'kExchangeUserItem[alarm]
                                theKeyLang = LanguageMgnt.GetClassLabel("Company", 42, , False)
                                theContent = XmlNode2.InnerText
                                XmlTempAttrib = XmlNode2.Attributes.GetNamedItem("remindit")
                                ' The alarm is stored only when Val of remindit equals 1 and the
                                ' text is a date, and it does not replace an existing value.
                                If XmlTempAttrib IsNot Nothing AndAlso Val(XmlTempAttrib.InnerText) = 1 And IsDate(theContent) Then
                                    If SetCustom(theContent, theKeyLang, False, False) = False Then logIt("Unable to add v2 reminder date in object list: " & theContent)
                                End If
                                Continue For
                            Case "customer_id" 'kExchangeUserItem[customer_id]
                                theKeyLang = LanguageMgnt.GetClassLabel("Company", 43, , False)
                                theContent = XmlNode2.InnerText
                            Case "folder" 'kExchangeUserItem[folder]
                                theKeyLang = LanguageMgnt.GetClassLabel("Company", 44, , False)
                                theContent = XmlNode2.InnerText
                            Case "activity" 'kExchangeUserItem[activity]
                                theKeyLang = LanguageMgnt.GetClassLabel("Company", 30, , False)
                                theContent = XmlNode2.InnerText
                            Case "service" 'kExchangeUserItem[service]
                                theKeyLang = LanguageMgnt.GetClassLabel("Company", 45, , False)
                                theContent = XmlNode2.InnerText
                            Case "condition" 'kExchangeUserItem[condition]
                                theKeyLang = LanguageMgnt.GetClassLabel("Company", 46, , False)
                                theContent = XmlNode2.InnerText
                            Case "type" 'kExchangeUserItem[type]
                                theKeyLang = LanguageMgnt.GetClassLabel("Company", 47, , False)
                                theContent = XmlNode2.InnerText
                            Case "deliver" 'kExchangeUserItem[deliver]
                                theKeyLang = LanguageMgnt.GetClassLabel("Company", 48, , False)
                                theContent = XmlNode2.InnerText
                            ' Action lists are handed, together with Histories, to
                            ' AddressBookMgnt.SetHistoricV2 instead of being stored as text.
                            Case "action_list" 'kExchangeUserItem[action_list]
                                'Historical data
                                AddressBookMgnt.SetHistoricV2(XmlNode2, Histories, logActivity)
                                Continue For
                            Case Else
                                theKeyLang = "Unknown"
                                theContent = XmlNode2.InnerText
                        End Select
                        If SetCustom(theContent, theKeyLang) = False Then logIt("Unable to add custom field in object list with duplicate key: " & theKeyLang)
                    End If
                Next
            End If
            '-------------------------------------------------------
            'Set LiberOffice Links
            AddressBookMgnt.SetExternalLinksV2(theNode, externalLinks, logActivity)

            '-------------------------------------------------------
            Success = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting v2 Company object from Xml Node failed." & "|" & ex.Message,
                                   False, False, True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Rebuilds theList as a two-column view of the record: the value in the first column, the
    ''' language label in the second. The label sub-item's Tag names the source field: GroupName,
    ''' Company, Email, Web, Phone, Street, Zipcode, City, State, Country or Custom. Rows are placed
    ''' in four groups: identity, communication, address and more information.
    ''' </summary>
    Function PushToListView(theList As ListView, theAddressKey As String, Optional ByVal concatenateValues As Boolean = False,
                            Optional ByVal addCustomValues As Boolean = True) As Boolean
        Dim Success = False

        Try
            If theList Is Nothing Then
                logIt("Unable to set company address to list, destination is nul.")
                Exit Function
            End If
            '------------------------------
            If theList.Items Is Nothing = False Then theList.Items.Clear()
            If theList.Groups Is Nothing = False Then theList.Groups.Clear()
            If theList.Columns Is Nothing = False Then theList.Columns.Clear()
            '------------------------------
            Dim theColumn = theList.Columns.Add("Information")
            theColumn.Width = 200
            theColumn.Name = "Information"
            theColumn = theList.Columns.Add("Label")
            theColumn.Width = 100
            theColumn.Name = "Label"
            '------------------------------
            Dim ListIdentity As New ListViewGroup()
            ListIdentity.Header = LanguageMgnt.GetClassLabel("Company", 6)
            ListIdentity.Name = "Identity"
            theList.Groups.Add(ListIdentity)
            Dim ListCommunication As New ListViewGroup()
            ListCommunication.Header = LanguageMgnt.GetClassLabel("Company", 7)
            ListCommunication.Name = "Communication"
            theList.Groups.Add(ListCommunication)
            Dim ListAddress As New ListViewGroup()
            ListAddress.Header = LanguageMgnt.GetClassLabel("Company", 8)
            ListAddress.Name = "Address"
            theList.Groups.Add(ListAddress)
            Dim ListMore As New ListViewGroup()
            ListMore.Header = LanguageMgnt.GetClassLabel("Company", 9)
            ListMore.Name = "Information"
            theList.Groups.Add(ListMore)
            '------------------------------
            Dim theItem As ListViewItem = Nothing
            'Groupe i ,0,Identity,,,,,,0,i
            theItem = theList.Items.Add(groupName)
            theItem.Group = ListIdentity
            theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Company", 1))
            theItem.SubItems.Item(1).Tag = "GroupName"
            '-------------------------------------------------------------------------------
            theItem = theList.Items.Add(companyName)
            theItem.Group = ListIdentity
            theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Company", 2))
            theItem.SubItems.Item(1).Tag = "Company"
            '--------------------------
            'Groupe i ,0,Communication ,,,,,,0,i
            theItem = theList.Items.Add(Email)
            theItem.Group = ListCommunication
            theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Email", 3))
            theItem.SubItems.Item(1).Tag = "Email"
            '-------------------------------------------------------------------------------
            theItem = theList.Items.Add(Web)
            theItem.Group = ListCommunication
            theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Company", 3))
            theItem.SubItems.Item(1).Tag = "Web"
            '-------------------------------------------------------------------------------
            theItem = theList.Items.Add(GetDefaultPhone())
            theItem.Group = ListCommunication
            theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Company", 10))
            theItem.SubItems.Item(1).Tag = "Phone"
            '--------------------------
            'Groupe i ,0,Address,,,,,,0,i
            If Len(theAddressKey) <= 0 Then
                logIt("Unable to set company address to list, address label is empty.")
            Else
                theItem = theList.Items.Add(GetStreetValue(theAddressKey, "Street"))
                theItem.Group = ListAddress
                theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Street", 1))
                theItem.SubItems.Item(1).Tag = "Street"
                '-------------------------------------------------------------------------------
                theItem = theList.Items.Add(GetStreetValue(theAddressKey, "Zipcode"))
                theItem.Group = ListAddress
                theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Street", 2))
                theItem.SubItems.Item(1).Tag = "Zipcode"
                'Concatenate Zipcode value + City value + City field
                If concatenateValues = True Then
                    theItem.Text &= " " & GetStreetValue(theAddressKey, "City")
                    theItem.SubItems.Item(1).Text &= " " & LanguageMgnt.GetClassLabel("Street", 3)
                    theItem.SubItems.Item(1).Tag = theItem.SubItems.Item(1).Tag.ToString & "]|[City"
                Else
                    theItem = theList.Items.Add(GetStreetValue(theAddressKey, "City"))
                    theItem.Group = ListAddress
                    theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Street", 3))
                    theItem.SubItems.Item(1).Tag = "City"
                End If
                '-------------------------------------------------------------------------------
                theItem = theList.Items.Add(GetStreetValue(theAddressKey, "State"))
                theItem.Group = ListAddress
                theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Street", 4))
                theItem.SubItems.Item(1).Tag = "State"
                '-------------------------------------------------------------------------------
                theItem = theList.Items.Add(GetStreetValue(theAddressKey, "Country"))
                theItem.Group = ListAddress
                theItem.SubItems.Add(LanguageMgnt.GetClassLabel("Street", 5))
                theItem.SubItems.Item(1).Tag = "Country"
            End If
            '-------------------------------------------------------------------------------
            ''Tags,0,More,,,,,,0,i
            If addCustomValues = True Then
                ' Custom rows come from GetCustomValues, a copy of customDetail, and each row's
                ' label is the custom key.
                Dim theCustomList As Dictionary(Of String, String) = GetCustomValues()
                If theCustomList Is Nothing = False Then
                    For Each theKey In theCustomList.Keys
                        theItem = theList.Items.Add(theCustomList(theKey))
                        theItem.Group = ListMore
                        theItem.SubItems.Add(theKey)
                        theItem.SubItems.Item(1).Tag = "Custom"
                    Next
                End If
            End If
            Success = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting ListView from Company operation failed: " & concatenateValues & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Copies the record into the CompanyDialog controls and the dialog's working collections. With
    ''' initializeBefore True those collections and grids are cleared first; otherwise entries are
    ''' added to what the dialog already holds. SetFromWindow reads the values back, including the
    ''' group id in TextGroup.Tag and the dates in the date labels' Tags.
    ''' </summary>
    Function PushToWindow(ByVal theWindow As CompanyDialog, Optional ByVal initializeBefore As Boolean = False) As Boolean
        Dim Success = False
        Try
            If theWindow Is Nothing Then Exit Function
            logIt("Push Company object to Window fields...")

            ' Three slots for phone rows; the array is resized later to the colleague grid's
            ' column count.
            Dim theItems(2) As String
            '-------------------------------------------------------
            theWindow.TextGroup.Tag = groupId.ToString
            theWindow.TextGroup.Text = groupName
            theWindow.TextCompany.Text = companyName
            '---------------------------------------
            theWindow.LabelDateCreate.Text = Format(Created, LanguageMgnt.GetMessage(29))
            theWindow.LabelDateCreate.Tag = Created
            theWindow.LabelDateChange.Text = Format(Changed, LanguageMgnt.GetMessage(29))
            ' The change label's Tag receives the current time, not Changed. SetFromWindow
            ' therefore stores the moment the dialog was filled as the new change date.
            theWindow.LabelDateChange.Tag = Now
            '---------------------------------------
            If initializeBefore = True Then theWindow.OutlookValues.Clear()
            If theWindow.OutlookValues.Keys.Contains("StoreID") = False Then
                theWindow.OutlookValues.Add("StoreID", OutlookStoreID)
            Else
                theWindow.OutlookValues.Item("StoreID") = OutlookStoreID
            End If
            If theWindow.OutlookValues.Keys.Contains("EntryID") = False Then
                theWindow.OutlookValues.Add("EntryID", OutlookEntryID)
            Else
                theWindow.OutlookValues.Item("EntryID") = OutlookEntryID
            End If
            If theWindow.OutlookValues.Keys.Contains("OutlookDateSync") = False Then
                theWindow.OutlookValues.Add("OutlookDateSync", OutlookDateSync)
            Else
                theWindow.OutlookValues.Item("OutlookDateSync") = OutlookDateSync
            End If
            '---------------------------------------
            Dim IsOutlookActivate = OutlookLib.IsMsOutlookAccess()
            theWindow.OutlookLinked.Enabled = IsOutlookActivate
            If IsOutlookActivate = True Then
                theWindow.OutlookLinkedDisplay.Enabled = (Len(OutlookEntryID) > 0)
                theWindow.OutlookLinkedSynchronize.Enabled = (Len(OutlookEntryID) > 0)
                theWindow.OutlookLinkedImport.Enabled = True
                theWindow.OutlookLinkedExport.Enabled = True
            End If
            '----------------------------------
            If initializeBefore = True Then
                theWindow.addressList.Clear()
                theWindow.ComboAddressType.Items.Clear()
            End If
            If Streets Is Nothing = False Then
                ' thePosi starts at 0, so with no default address the first combo entry is
                ' selected. Otherwise it holds the position GetPositionValue reports for the
                ' default address.
                Dim thePosi = 0
                If theWindow.addressList Is Nothing Then theWindow.addressList = New Dictionary(Of String, ClassPersonMgnt.ClassStreetView)
                For Each theAddress In Streets.Keys
                    If Len(theAddress) > 0 Then
                        If theWindow.ComboAddressType.Items.Contains(theAddress) = False Then theWindow.ComboAddressType.Items.Add(theAddress)
                        ' Each address is copied into the dialog's own list, so edits in the
                        ' dialog reach Streets only through SetFromWindow.
                        theWindow.addressList.Add(theAddress, New ClassPersonMgnt.ClassStreetView(logActivity, False))
                        Streets(theAddress).copyTo(theWindow.addressList(theAddress))
                        If Streets(theAddress).defaultStreet Then thePosi = LibraryGlobal.VbGUImgnt.GetPositionValue(theWindow.ComboAddressType, theAddress)
                    End If
                Next
                If theWindow.ComboAddressType.Items.Count > 0 And thePosi >= 0 Then
                    theWindow.ComboAddressType.SelectedIndex = thePosi
                    ' The text boxes are filled from Streets through the selected combo text,
                    ' which is the key just selected.
                    theWindow.TextStreet.Text = Streets(theWindow.ComboAddressType.Text).Street
                    theWindow.TextZipCode.Text = Streets(theWindow.ComboAddressType.Text).Zipcode
                    theWindow.TextCity.Text = Streets(theWindow.ComboAddressType.Text).City
                    theWindow.ComboState.Text = Streets(theWindow.ComboAddressType.Text).State
                    theWindow.ComboCountry.Text = Streets(theWindow.ComboAddressType.Text).Country
                End If
            End If
            '----------------------------------
            If initializeBefore = True Then theWindow.ComboCategory.Items.Clear()
            '----------------------------------
            If theCategory Is Nothing = False AndAlso theCategory.PushSelectedToStripCombo(theWindow.ComboCategory) = False Then logIt("Unable to set Company category list.")
            '----------------------------------
            theWindow.ButtonStar1.ImageIndex = 1
            theWindow.ButtonStar2.ImageIndex = 1
            theWindow.ButtonStar3.ImageIndex = 1
            theWindow.ButtonStar4.ImageIndex = 1
            ' All stars start lit (image 1) and are switched off from the top, so star k stays lit
            ' only when Rank is at least k. Rank 2 lights stars 1 and 2 and darkens stars 3 and 4.
            If Rank <= 3 Then theWindow.ButtonStar4.ImageIndex = 0
            If Rank <= 2 Then theWindow.ButtonStar3.ImageIndex = 0
            If Rank <= 1 Then theWindow.ButtonStar2.ImageIndex = 0
            If Rank <= 0 Then theWindow.ButtonStar1.ImageIndex = 0
            '-------------------------------------------------------
            If initializeBefore = True Then
                theWindow.PictureLogo.Image = Nothing
                theWindow.PictureLogo.Tag = Nothing
            End If
            If LibraryGlobal.GraphicsMgnt.SetImageFromByte(theWindow.PictureLogo, Photo) Then logIt("Display Company logo is a success.")
            theWindow.CheckPersonal.Checked = Personal
            theWindow.CheckReminder.Checked = Reminder
            theWindow.TextEmail.Text = Email
            theWindow.CheckEmail.Checked = acceptEmailing
            theWindow.TextWebSite.Text = Web
            theWindow.TextTags.Text = Tags
            '----------------------------------
            If initializeBefore = True Then
                theWindow.linksPro.Clear()
                theWindow.ComboLink.Items.Clear()
            End If
            If externalLinks Is Nothing = False Then
                Dim theLinkLabel As String = Nothing

                If theWindow.linksPro Is Nothing Then theWindow.linksPro = New Dictionary(Of String, LibraryGlobal.ExternalLinkMgnt.ClassExternalLink)
                ' Links are grouped by trimmed label, with "unkown" used for an empty label. Two
                ' links with the same label share one dialog entry, and the later CopyTo
                ' overwrites the earlier one.
                For Each theLinkId In externalLinks.LinkList.Keys
                    theLinkLabel = Trim(externalLinks.LinkList(theLinkId).Label)
                    If Len(theLinkLabel) <= 0 Then theLinkLabel = "unkown"
                    If theWindow.ComboLink.Items.Contains(theLinkLabel) = False Then theWindow.ComboLink.Items.Add(theLinkLabel)
                    If theWindow.linksPro.ContainsKey(theLinkLabel) = False Then theWindow.linksPro.Add(theLinkLabel, New LibraryGlobal.ExternalLinkMgnt.ClassExternalLink(logActivity, False))
                    externalLinks.LinkList(theLinkId).CopyTo(theWindow.linksPro(theLinkLabel), True)
                Next
                If theWindow.ComboLink.Items.Count > 0 Then theWindow.ComboLink.SelectedIndex = 0
            End If
            '----------------------------------
            If initializeBefore = True Then theWindow.DataGridPhone.Rows.Clear()
            If Phones Is Nothing = False Then
                For Each iduser In Phones.Keys
                    theItems(0) = Phones(iduser).aPhone
                    ' Each phone type is normalised against the type column by CheckTypeValue and
                    ' written back into Phones, so this call also changes the object itself.
                    Phones(iduser).aType = LibraryGlobal.GridViewMgnt.CheckTypeValue(theWindow.DataGridPhone.Columns(1), Phones(iduser).aType)
                    theItems(1) = Phones(iduser).aType
                    theWindow.DataGridPhone.Rows.Add(theItems)
                Next
            End If
            '----------------------------------
            theWindow.TextNotes.Text = Notes
            '----------------------------------
            If initializeBefore = True Then theWindow.DataGridColleague.Rows.Clear()
            If RelationShip Is Nothing = False Then
                ' The array gets one slot per column. Slot 0 holds the colleague id, and
                ' the "]|["-separated parts of the stored text fill the following slots.
                ReDim theItems(theWindow.DataGridColleague.Columns.Count - 1)
                Dim posiCol As Integer = 0

                For Each theKey In RelationShip.Keys
                    posiCol = 1
                    theItems(0) = theKey.ToString
                    For Each theValue In Split(RelationShip(theKey).ToString, "]|[")
                        theItems(posiCol) = theValue
                        posiCol += 1
                    Next
                    theWindow.DataGridColleague.Rows.Add(theItems)
                Next
            End If
            '-------------------------------------------------------
            LibraryGlobal.GridViewMgnt.SetGridFromList(theWindow.DataGridCustom, customDetail, initializeBefore)

            '-------------------------------------------------------
            If initializeBefore = True Then theWindow.DataGridHistory.Rows.Clear()
            If Histories Is Nothing = False Then
                ' History rows are filled using the status choices taken from the ColActionStatus
                ' combo column.
                Histories.PushToGrid(theWindow.DataGridHistory, LibraryGlobal.GridViewMgnt.GetCollFromDGVcombo(theWindow.ColActionStatus))
            End If
            '-------------------------------------------------------
            Success = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting company window operation failed." & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Reads the dialog back into the object, replacing addresses, phones, colleagues, custom
    ''' fields and external links with what the dialog holds; an empty result sets that collection
    ''' to Nothing. haveToControl records the step reached so the error can report it as ERR-#. The
    ''' address, link and phone sources are the working lists PushToWindow fills, so the two methods
    ''' work as a pair.
    ''' </summary>
    Function SetFromWindow(ByRef theWindow As CompanyDialog) As Boolean
        Dim Success As Boolean
        Dim haveToControl As Integer = 0
        Try
            If theWindow Is Nothing Then Exit Function
            Dim currentId As Integer = 0

            logIt("Set Company object from Window fields.")
            '-------------------------------------------------------
            groupId = theWindow.TextGroup.Tag.ToString
            groupName = theWindow.TextGroup.Text
            companyName = theWindow.TextCompany.Text
            '---------------------------------------
            Created = theWindow.LabelDateCreate.Tag
            ' Changed receives the Tag, which PushToWindow set to the time the dialog was filled.
            Changed = theWindow.LabelDateChange.Tag
            '---------------------------------------
            haveToControl = 10
            OutlookStoreID = theWindow.OutlookValues.Item("StoreID")
            OutlookEntryID = theWindow.OutlookValues.Item("EntryID")
            OutlookDateSync = theWindow.OutlookValues.Item("OutlookDateSync")
            '---------------------------------------
            'Personal address
            If Streets Is Nothing Then Streets = New Dictionary(Of String, ClassPersonMgnt.ClassStreetView)
            If Streets IsNot Nothing Then
                ' Addresses are rebuilt from scratch. The entry shown in the combo is first
                ' updated from the text boxes and marked default. Then every dialog entry is
                ' copied in, and every entry except the shown one is marked non-default. With Home
                ' and Work in the list and Work shown, Work becomes the default and Home does not.
                Streets.Clear()
                If theWindow.addressList IsNot Nothing Then
                    logIt("Setting Company addresses list from Window: " & theWindow.addressList.Count)
                    '---------------------------------------
                    haveToControl = 11
                    If theWindow.addressList.ContainsKey(theWindow.ComboAddressType.Text) = False Then _
                        theWindow.addressList.Add(theWindow.ComboAddressType.Text, New ClassPersonMgnt.ClassStreetView(logActivity, False))
                    theWindow.addressList(theWindow.ComboAddressType.Text).Street = theWindow.TextStreet.Text
                    theWindow.addressList(theWindow.ComboAddressType.Text).Zipcode = theWindow.TextZipCode.Text
                    theWindow.addressList(theWindow.ComboAddressType.Text).City = theWindow.TextCity.Text
                    theWindow.addressList(theWindow.ComboAddressType.Text).State = theWindow.ComboState.Text
                    theWindow.addressList(theWindow.ComboAddressType.Text).Country = theWindow.ComboCountry.Text
                    theWindow.addressList(theWindow.ComboAddressType.Text).defaultStreet = True
                    haveToControl = 12
                    For Each theAddress In theWindow.addressList.Keys
                        haveToControl = 13
                        Streets.Add(theAddress, New ClassPersonMgnt.ClassStreetView(logActivity, False))
                        theWindow.addressList(theAddress).copyTo(Streets(theAddress))
                        haveToControl = 14
                        If theAddress <> theWindow.ComboAddressType.Text Then Streets(theAddress).defaultStreet = False
                    Next
                End If
                ' An empty result is stored as Nothing, so PushToXml and GetBasicVCard skip the
                ' address section.
                If Streets.Count <= 0 Then
                    logIt("Company address list is empty.")
                    Streets = Nothing
                End If
            Else
                logIt("Unable to set Company addresses list from Window.")
            End If
            haveToControl = 20
            theCategory.SetSelectedFromStripCombo(theWindow.ComboCategory)

            '---------------------------------------
            'GetRank
            Rank = Nothing
            ' The highest lit star gives the rank: stars 1 to 3 lit give 3. With no star lit, Rank
            ' stays 0.
            If theWindow.ButtonStar1.ImageIndex = 1 Then Rank = 1
            If theWindow.ButtonStar2.ImageIndex = 1 Then Rank = 2
            If theWindow.ButtonStar3.ImageIndex = 1 Then Rank = 3
            If theWindow.ButtonStar4.ImageIndex = 1 Then Rank = 4
            '-------------------------------------------------------
            'GetLogo()
            haveToControl = 30
            ' A file chosen in the dialog takes precedence. Otherwise the logo comes from the
            ' base64 text in the picture's Tag, and only when both Tag and image are set. A Tag
            ' that is not valid base64 is logged by the inner catch and leaves Photo Nothing, so
            ' the rest of the dialog is still read.
            If File.Exists(theWindow.PictureLogo.ImageLocation) Then
                logIt("Set Company logo from file")
                haveToControl = 31
                Photo = LibraryGlobal.FileMgnt.GetFileContent(theWindow.PictureLogo.ImageLocation)
            Else
                haveToControl = 32
                Photo = Nothing
                If theWindow.PictureLogo.Tag IsNot Nothing And theWindow.PictureLogo.Image IsNot Nothing Then
                    logIt("Set Company logo from Window...")
                    Try
                        haveToControl = 33
                        Photo = Convert.FromBase64String(theWindow.PictureLogo.Tag.ToString)
                    Catch ex As Exception
                        ErrorListMgnt.AddError(InfoLabel & "- getting Logo from Window operation failed. Using default value." & "|" & ex.Message, False, False, True, True)
                    End Try
                End If
            End If
            '-------------------------------------------------------
            haveToControl = 40
            Personal = theWindow.CheckPersonal.Checked
            Reminder = theWindow.CheckReminder.Checked
            haveToControl = 41
            Email = theWindow.TextEmail.Text
            acceptEmailing = theWindow.CheckEmail.Checked
            '-------------------------------------------------------
            'GetWebNotes
            haveToControl = 50
            Web = theWindow.TextWebSite.Text
            If StringMgnt.StrIn(Web, "://", False, 10) = False And Len(Web) > 0 Then Web = "https://" & Web
            Tags = theWindow.TextTags.Text
            If externalLinks Is Nothing Then externalLinks = New LibraryGlobal.ExternalLinkMgnt.ClassExternalLinkList(logActivity)
            If externalLinks Is Nothing = False Then
                haveToControl = 51
                ' External links are replaced from the dialog's list, and an empty result is
                ' stored as Nothing.
                If externalLinks.SetLinkListFromLinkList(theWindow.linksPro, True) = False Then logIt("Unable to set Company external links list from Window.")
                If externalLinks.LinkList.Count <= 0 Then
                    logIt("Company link list is empty.")
                    externalLinks = Nothing
                End If
            End If
            '-------------------------------------------------------
            haveToControl = 60
            'GetPhones
            If Phones Is Nothing Then Phones = New Dictionary(Of Integer, ClassPersonMgnt.ClassPhoneView)
            If Phones IsNot Nothing Then
                ' Only rows with a number are taken, keyed by row index, so the keys can skip
                ' values (rows 0 and 2, for example). A missing type is first set to a single
                ' space so that ToString is not called on Nothing.
                Phones.Clear()
                If theWindow.DataGridPhone.Rows.Count > 0 Then
                    logIt("Set Company phones list from Window.")
                    For currentId = 0 To theWindow.DataGridPhone.Rows.Count - 1
                        haveToControl = 61
                        If theWindow.DataGridPhone.Rows(currentId).Cells(0).Value IsNot Nothing Then
                            haveToControl = 62
                            If theWindow.DataGridPhone.Rows(currentId).Cells(1).Value Is Nothing Then theWindow.DataGridPhone.Rows(currentId).Cells(1).Value = " "
                            Phones.Add(currentId, New ClassPersonMgnt.ClassPhoneView(logActivity, False))
                            haveToControl = 63
                            Phones.Item(currentId).aPhone = theWindow.DataGridPhone.Rows(currentId).Cells(0).Value.ToString
                            Phones.Item(currentId).aType = theWindow.DataGridPhone.Rows(currentId).Cells(1).Value.ToString
                        End If
                    Next
                End If
                If Phones.Count <= 0 Then
                    logIt("Company phones list is empty.")
                    Phones = Nothing
                End If
            End If
            '-------------------------------------------------------
            haveToControl = 70
            'GetDetails
            'Notes
            logIt("Set Company notes from Window.")
            Notes = theWindow.TextNotes.Text
            '----------------------------------
            'GetColleague
            If RelationShip Is Nothing Then RelationShip = New Dictionary(Of Long, String)
            If RelationShip IsNot Nothing Then
                ' For each row, empty visible cells are set to "" and all visible cells are joined
                ' with "]|[", after which the trailing separator is cut off. The key comes from
                ' the cell named "id", converted to Long.
                RelationShip.Clear()
                If theWindow.DataGridColleague.Rows.Count > 0 Then
                    Dim theValue As String = Nothing
                    For Each theRow As DataGridViewRow In theWindow.DataGridColleague.Rows
                        'exemple de ligne profile :   2A]|[Alter 1]|[Alter 21]|[Profile 1]|[Profile 2]|[Profile 3
                        haveToControl = 71
                        theValue = ""
                        For Each theCell As DataGridViewCell In theRow.Cells
                            haveToControl = 72
                            If theCell.Visible = True Then
                                haveToControl = 73
                                If theCell.Value Is Nothing Then theCell.Value = ""
                                theValue &= theCell.Value.ToString & "]|["
                            End If
                        Next
                        theValue = Microsoft.VisualBasic.Left(theValue, Len(theValue) - Len("]|["))
                        haveToControl = 74
                        RelationShip.Add(theRow.Cells("id").Value.ToString, theValue)
                    Next
                End If
            End If
            '----------------------------------
            If LibraryGlobal.GridViewMgnt.SetListFromTwoCols(theWindow.DataGridCustom, customDetail) = False Then
                logIt("Company customs list is empty.")
                ' When SetListFromTwoCols reports False, the custom fields are cleared to Nothing.
                customDetail = Nothing
            End If
            '-------------------------------------------------------
            haveToControl = 80
            'GetHistoricData
            If Histories Is Nothing Then Histories = New LibraryGlobal.HistoryView.ClassHistoryList(logActivity, False)
            If Histories IsNot Nothing Then
                haveToControl = 81
                ' Histories is created when missing and filled from the history grid, using the
                ' same status list that PushToWindow used.
                If Histories.SetHistoryListFromGrid(theWindow.DataGridHistory, LibraryGlobal.GridViewMgnt.GetCollFromDGVcombo(theWindow.ColActionStatus)) = False Then logIt("Unable to add the Historical data in global list from Window.")
            End If
            '-------------------------------------------------------
            Success = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- setting the company data from window operation failed: ERR-#" & haveToControl & "|" & ex.Message, False, False, True, True)
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Fills the company from a person contact. With initializeBefore True, the dates and the
    ''' target collections are cleared first, so the result follows the contact. With False, most
    ''' collections are merged, the contact's entry winning on a key clash. When the contact part is
    ''' present, the mail-client ids, name, notes, flags, rank, tags and web are overwritten in both
    ''' modes.
    ''' </summary>
    Public Function SetFromContact(theContact As ClassContactView, Optional initializeBefore As Boolean = True) As Boolean
        Dim Success As Boolean
        Try
            If theContact Is Nothing Then Exit Function

            If initializeBefore = True Then
                Created = theContact.Created
                Changed = theContact.Changed
            End If
            '-------------------------------------------------------
            If initializeBefore = True Then
                OutlookStoreID = Nothing
                OutlookEntryID = Nothing
                OutlookDateSync = Nothing
            End If
            OutlookStoreID = theContact.OutlookStoreID
            OutlookEntryID = theContact.OutlookEntryID
            OutlookDateSync = theContact.OutlookDateSync
            '---------------------------------------
            If initializeBefore = True Then theCategory = Nothing
            ' In the initializing mode, a contact without a category leaves theCategory as
            ' Nothing. Otherwise a fresh "Service" category receives the contact's selection.
            If theContact.theCategory Is Nothing = False Then
                theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(False, "Service")
                If theCategory Is Nothing = False Then
                    theCategory.SetSelectedFromListString(theContact.theCategory.CategorySelected)
                End If
            End If
            '-------------------------------------------------------
            If theContact.Contact Is Nothing = False Then
                ' Name fallback order: the professional company name, then the contact's last
                ' name, then the first name.
                If theContact.Professional Is Nothing = False Then companyName = theContact.Professional.CompanyName
                If Len(companyName) <= 0 Then
                    companyName = theContact.Contact.lastName
                    If Len(companyName) <= 0 Then companyName = theContact.Contact.firstName
                End If

                Notes = theContact.Contact.Notes

                Personal = theContact.Contact.Personal

                Reminder = theContact.Contact.Reminder
                '-------------------------------------------------------
                If initializeBefore = True Then Streets = Nothing
                If theContact.Contact.Streets Is Nothing = False Then
                    Streets = New Dictionary(Of String, ClassPersonMgnt.ClassStreetView)
                    If Streets IsNot Nothing Then
                        For Each theId In theContact.Contact.Streets.Keys
                            If initializeBefore = False AndAlso Streets.Keys.Contains(theId) Then theContact.Contact.Streets(theId) = Nothing
                            If Streets.Keys.Contains(theId) = False Then Streets.Add(theId,
                                                                                      New ClassPersonMgnt.ClassStreetView(logActivity, False))
                            theContact.Contact.Streets(theId).copyTo(Streets(theId))
                        Next
                    End If
                End If
                '----------------------------------
                If initializeBefore = True Then Photo = Nothing
                If theContact.Contact.Photo Is Nothing = False Then
                    Try
                        ' The base64 round trip produces a new byte array, so the company's logo
                        ' does not share the contact's array.
                        Photo = Convert.FromBase64String(Convert.ToBase64String(theContact.Contact.Photo, 0, theContact.Contact.Photo.Length))
                    Catch ex As Exception
                        LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- setting Logo from Logo operation failed." & "|" & ex.Message, False, False, True, True)
                    End Try
                End If
                '-------------------------------------------------------
                Rank = theContact.Contact.Rank
                '----------------------------------
                If initializeBefore = True Then Email = Nothing
                ' acceptEmailing is copied even when the contact has no e-mail.
                acceptEmailing = theContact.Contact.acceptEmailing
                ' Only the contact's first e-mail is kept. Other addresses are not carried over.
                If theContact.Contact.Emails Is Nothing = False AndAlso theContact.Contact.Emails.Count > 0 Then Email = theContact.Contact.Emails.Values.First.anEmail

                '-------------------------------------------------------
                If initializeBefore = True Then Phones = Nothing
                If theContact.Contact.Phones Is Nothing = False Then
                    ' Phones keep the contact's keys. With initializeBefore False, a phone under
                    ' the same key is overwritten and the others are kept.
                    If Phones Is Nothing Then Phones = New Dictionary(Of Integer, ClassPersonMgnt.ClassPhoneView)
                    If Phones IsNot Nothing Then
                        For Each theId In theContact.Contact.Phones.Keys
                            If Phones.Keys.Contains(theId) = False Then Phones.Add(theId, New ClassPersonMgnt.ClassPhoneView(logActivity, False))
                            Phones(theId).aPhone = theContact.Contact.Phones(theId).aPhone
                            Phones(theId).aType = theContact.Contact.Phones(theId).aType
                        Next
                    End If
                End If
                '----------------------------------
                Tags = theContact.Contact.Tags
                '----------------------------------
                Web = theContact.Contact.Web
                '-------------------------------------------------------
                If initializeBefore = True Then customDetail = Nothing
                If theContact.Contact.customDetail Is Nothing = False Then
                    ' Custom fields merge by key, and the contact's value wins on a clash.
                    If customDetail Is Nothing Then customDetail = New Dictionary(Of String, String)
                    If customDetail Is Nothing = False Then
                        For Each theKey In theContact.Contact.customDetail.Keys
                            If customDetail.Keys.Contains(theKey) = False Then
                                customDetail.Add(theKey, theContact.Contact.customDetail(theKey))
                            Else
                                customDetail(theKey) = theContact.Contact.customDetail(theKey)
                            End If
                        Next
                    End If
                End If
                '----------------------------------
                If initializeBefore = True Then externalLinks = Nothing
                If theContact.Contact.externalLinks Is Nothing = False Then
                    If externalLinks Is Nothing Then externalLinks = New LibraryGlobal.ExternalLinkMgnt.ClassExternalLinkList(logActivity)
                    If externalLinks Is Nothing = False Then
                        For Each theKey In theContact.Contact.externalLinks.LinkList.Keys
                            ' A link under a new key is added under the contact's key, while a key
                            ' already present is passed through externalLinks.Add.
                            If externalLinks.LinkList.Keys.Contains(theKey) = False Then
                                externalLinks.LinkList.Add(theKey, theContact.Contact.externalLinks.LinkList(theKey))
                            Else
                                externalLinks.Add(theContact.Contact.externalLinks.LinkList(theKey))
                            End If
                        Next
                    End If
                End If
            End If
            '-------------------------------------------------------
            If initializeBefore = True Then RelationShip = Nothing
            ' Colleague links come from the professional part of the contact and are merged by id,
            ' the contact's text winning.
            If theContact.Professional Is Nothing = False Then
                If theContact.Professional.RelationShip Is Nothing = False Then
                    If RelationShip Is Nothing Then RelationShip = New Dictionary(Of Long, String)
                    If RelationShip IsNot Nothing Then
                        For Each theKey In theContact.Professional.RelationShip.Keys
                            If RelationShip.Keys.Contains(theKey) = False Then
                                RelationShip.Add(theKey, theContact.Professional.RelationShip(theKey))
                            Else
                                RelationShip(theKey) = theContact.Professional.RelationShip(theKey)
                            End If
                        Next
                    End If
                End If
            End If
            '-------------------------------------------------------
            'GetHistoricDat
            If initializeBefore = True Then Histories = Nothing
            ' History entries merge the same way: new keys are added directly, and keys already
            ' present go through Histories.Add.
            If theContact.Histories Is Nothing = False Then
                If Histories Is Nothing Then Histories = New LibraryGlobal.HistoryView.ClassHistoryList(logActivity, False)
                If Histories Is Nothing = False Then
                    For Each theKey In theContact.Histories.HistoryList.Keys
                        If Histories.HistoryList.Keys.Contains(theKey) = False Then
                            Histories.HistoryList.Add(theKey, theContact.Histories.HistoryList(theKey))
                        Else
                            Histories.Add(theContact.Histories.HistoryList(theKey))
                        End If
                    Next
                End If
            End If
            '-------------------------------------------------------
            Success = True
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- importing Contact values operation failed." & "|" & ex.Message, False, False, True,
                                                 True)
        End Try
        Return Success
    End Function

End Class
