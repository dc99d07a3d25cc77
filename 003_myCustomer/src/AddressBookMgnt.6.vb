' Reads one contact's XML data into collections owned by the caller: phone numbers, a photo and
' media file links, related contacts, associated files, history entries and web addresses. Each
' method first looks for its own child element of the given node, except SetHistoricV2, which
' walks the children of the node it is given. Results go back through ByRef parameters.
' SetMultimediaV2, SetExternalLinksV2 and SetWebListV2 create the link list only when it is
' Nothing and otherwise append to it, so passing one variable to all three gathers their links
' together. Any exception is caught and reported through ErrorListMgnt.AddError, and whatever was
' written before the failure stays in place.
Imports System.IO
Imports System.Xml
Imports LibraryGlobal
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryGlobal.LogEventManagement

Partial Public Module AddressBookMgnt

    ''' <summary>
    ''' Builds a new phone dictionary from the "phone_list" child. The single "main", "extension"
    ''' and "pager" entries are added first, then every child of the home, office, fax, mobile and
    ''' other lists, in that order. When "phone_list" is absent, the caller's Phones is left
    ''' untouched.
    ''' </summary>
    Public Sub SetPhonesV2(theNode As XmlNode, ByRef Phones As Dictionary(Of Integer, ClassPersonMgnt.ClassPhoneView), Optional logActivity As Boolean = False)

        Try


            If theNode Is Nothing Then
                Exit Sub
            End If

            Dim PhoneNode As XmlNode = theNode.SelectSingleNode("phone_list")

            If PhoneNode IsNot Nothing Then
                Dim myNode As XmlNode = Nothing

                Dim aPhone As ClassPersonMgnt.ClassPhoneView = Nothing
                Dim aTypePhone As String = Nothing

                ' Replaces whatever dictionary the caller passed in rather than adding to it.
                ' Because the assignment happens before any parsing, a failure later still hands
                ' back the entries added so far.
                Phones = New Dictionary(Of Integer, ClassPersonMgnt.ClassPhoneView)
                If Phones IsNot Nothing Then


                    ' Main
                    myNode = PhoneNode.SelectSingleNode("main")
                    If myNode IsNot Nothing Then
                        If Len(Trim(myNode.InnerText)) > 0 Then

                            aPhone = New ClassPersonMgnt.ClassPhoneView(logActivity)
                            aPhone.aPhone = Trim(myNode.InnerText)
                            ' The type text comes from LanguageMgnt by class and index, so the
                            ' stored type depends on the active language and is not a fixed
                            ' string.
                            aPhone.aType = LanguageMgnt.GetClassLabel("Phone", 18) '"Main"
                            ' Using the current Count as the key numbers entries 0, 1, 2… in the
                            ' order they are added. For example, a main number plus two home
                            ' numbers get keys 0, 1 and 2.
                            Phones.Add(Phones.Count, aPhone)

                        End If
                    End If

                    ' Extension
                    myNode = PhoneNode.SelectSingleNode("extension")
                    If myNode IsNot Nothing Then
                        If Len(Trim(myNode.InnerText)) > 0 Then

                            aPhone = New ClassPersonMgnt.ClassPhoneView(logActivity)
                            If aPhone IsNot Nothing Then
                                aPhone.aPhone = Trim(myNode.InnerText)
                                aPhone.aType = LanguageMgnt.GetClassLabel("Phone", 4) '"Extension"
                                Phones.Add(Phones.Count, aPhone)

                            End If
                        End If
                    End If

                    ' Pager
                    myNode = PhoneNode.SelectSingleNode("pager")
                    If myNode IsNot Nothing Then
                        If Len(Trim(myNode.InnerText)) > 0 Then

                            aPhone = New ClassPersonMgnt.ClassPhoneView(logActivity)
                            If aPhone IsNot Nothing Then

                                aPhone.aPhone = Trim(myNode.InnerText)
                                aPhone.aType = LanguageMgnt.GetClassLabel("Phone", 9) '"Pager"
                                Phones.Add(Phones.Count, aPhone)

                            End If
                        End If
                    End If


                    ' Home
                    myNode = PhoneNode.SelectSingleNode("home_list")
                    If myNode IsNot Nothing Then

                        aTypePhone = LanguageMgnt.GetClassLabel("Phone", 1) '"Home"

                        ' Every child is taken whatever its element name. Blank entries are
                        ' skipped, but unlike the single entries above, the stored number is the
                        ' raw InnerText, not trimmed.
                        For Each myPhone As XmlNode In myNode.ChildNodes
                            If Len(Trim(myPhone.InnerText)) > 0 Then

                                aPhone = New ClassPersonMgnt.ClassPhoneView(logActivity)
                                If aPhone IsNot Nothing Then
                                    aPhone.aPhone = myPhone.InnerText
                                    aPhone.aType = aTypePhone
                                    Phones.Add(Phones.Count, aPhone)

                                End If
                            End If
                        Next

                    End If

                    ' Office
                    myNode = PhoneNode.SelectSingleNode("office_list")
                    If myNode IsNot Nothing Then

                        aTypePhone = LanguageMgnt.GetClassLabel("Phone", 3) '"Office"

                        For Each myPhone As XmlNode In myNode.ChildNodes
                            If Len(Trim(myPhone.InnerText)) > 0 Then

                                aPhone = New ClassPersonMgnt.ClassPhoneView(logActivity)
                                If aPhone IsNot Nothing Then
                                    aPhone.aPhone = myPhone.InnerText
                                    aPhone.aType = aTypePhone
                                    Phones.Add(Phones.Count, aPhone)

                                End If
                            End If
                        Next

                    End If

                    ' Fax
                    myNode = PhoneNode.SelectSingleNode("fax_list")
                    If myNode IsNot Nothing Then

                        aTypePhone = LanguageMgnt.GetClassLabel("Phone", 6) '"Fax"

                        For Each myPhone As XmlNode In myNode.ChildNodes
                            If Len(Trim(myPhone.InnerText)) > 0 Then

                                aPhone = New ClassPersonMgnt.ClassPhoneView(logActivity)
                                If aPhone IsNot Nothing Then
                                    aPhone.aPhone = myPhone.InnerText
                                    aPhone.aType = aTypePhone
                                    Phones.Add(Phones.Count, aPhone)

                                End If
                            End If
                        Next

                    End If


                    ' Mobile
                    myNode = PhoneNode.SelectSingleNode("mobile_list")
                    If myNode IsNot Nothing Then

                        aTypePhone = LanguageMgnt.GetClassLabel("Phone", 2) '"Mobile"

                        For Each myPhone As XmlNode In myNode.ChildNodes
                            If Len(Trim(myPhone.InnerText)) > 0 Then

                                aPhone = New ClassPersonMgnt.ClassPhoneView(logActivity)
                                If aPhone IsNot Nothing Then
                                    aPhone.aPhone = myPhone.InnerText
                                    aPhone.aType = aTypePhone
                                    Phones.Add(Phones.Count, aPhone)

                                End If
                            End If
                        Next

                    End If

                    ' Other
                    myNode = PhoneNode.SelectSingleNode("other_list")
                    If myNode IsNot Nothing Then

                        aTypePhone = LanguageMgnt.GetClassLabel("Phone", 7) '"Other"

                        For Each myPhone As XmlNode In myNode.ChildNodes
                            If Len(Trim(myPhone.InnerText)) > 0 Then

                                aPhone = New ClassPersonMgnt.ClassPhoneView(logActivity)
                                If aPhone IsNot Nothing Then
                                    aPhone.aPhone = myPhone.InnerText
                                    aPhone.aType = aTypePhone
                                    Phones.Add(Phones.Count, aPhone)

                                End If
                            End If
                        Next

                    End If

                End If
            End If

        Catch ex As Exception
            ' The error is reported instead of rethrown, so the caller cannot tell a failed import
            ' from a short phone list.
            ErrorListMgnt.AddError("IMPORT old release - setting phones object list from Xml Node failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Exit Sub
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Reads the children of "multimedia_file". A "picture" that names an existing file becomes the
    ''' photo bytes, and other pictures, sounds and movies are added as links to externalLinks.
    ''' </summary>
    Public Sub SetMultimediaV2(theNode As XmlNode, ByRef externalLinks As ClassExternalLinkList, ByRef Photo() As Byte, Optional logActivity As Boolean = False)

        Try
            If theNode Is Nothing Then
                Exit Sub
            End If

            Dim theNodeWanted As XmlNode = theNode.SelectSingleNode("multimedia_file")
            If theNodeWanted IsNot Nothing Then

                ' An existing list is kept and appended to, so links from other imports of the
                ' same contact are preserved.
                If externalLinks Is Nothing Then
                    externalLinks = New ClassExternalLinkList(logActivity)
                End If

                If externalLinks IsNot Nothing Then

                    For Each myMultimediaFile As XmlNode In theNodeWanted.ChildNodes
                        If Len(Trim(myMultimediaFile.InnerText)) > 0 Then

                            ' Only "picture", "sound" and "movie" children are handled; any other
                            ' element name is ignored.
                            Select Case myMultimediaFile.Name

                                Case "picture"
                                    ' The untrimmed text is used as the path. If several pictures
                                    ' name existing files, each read overwrites Photo and the last
                                    ' one wins.
                                    If File.Exists(myMultimediaFile.InnerText) Then
                                        Photo = FileMgnt.GetFileContent(myMultimediaFile.InnerText)
                                    Else
                                        ' A picture whose text is not an existing file is stored
                                        ' as a link under the Contact label 22 instead of as photo
                                        ' data.
                                        externalLinks.AddLinkValue(LanguageMgnt.GetClassLabel("Contact", 22), myMultimediaFile.InnerText, If(File.Exists(myMultimediaFile.InnerText), ExternalType.ItFile, ExternalType.Web))
                                    End If

                                Case "sound"
                                    ' File existence decides the link type: an existing local file
                                    ' is marked ItIsExecuted, anything else Web.
                                    externalLinks.AddLinkValue(LanguageMgnt.GetClassLabel("Contact", 23), myMultimediaFile.InnerText, If(File.Exists(myMultimediaFile.InnerText), ExternalType.ItIsExecuted, ExternalType.Web)) '"Sound file link"

                                Case "movie"
                                    externalLinks.AddLinkValue(LanguageMgnt.GetClassLabel("Contact", 24), myMultimediaFile.InnerText, If(File.Exists(myMultimediaFile.InnerText), ExternalType.ItIsExecuted, ExternalType.Web)) '"Movie file link"

                            End Select

                        End If
                    Next

                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("IMPORT old release - setting multimedia values from Xml Node failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new dictionary that maps a contact id, taken from each "relationship_list" child's
    ''' "id" attribute, to a display text joined from that child's company, first name and last
    ''' name.
    ''' </summary>
    Public Sub SetRelationShipV2(theNode As XmlNode, ByRef RelationShip As Dictionary(Of Long, String))

        Try

            If theNode Is Nothing Then
                Exit Sub
            End If

            Dim theNodeWanted As XmlNode = theNode.SelectSingleNode("relationship_list")

            If theNodeWanted IsNot Nothing Then
                Dim attribs As XmlAttribute = Nothing

                ' As with phones, the caller's dictionary is replaced and not merged, but only
                ' when "relationship_list" exists.
                RelationShip = New Dictionary(Of Long, String)
                If RelationShip IsNot Nothing Then

                    For Each PersonNode As XmlNode In theNodeWanted.ChildNodes

                        attribs = PersonNode.Attributes.GetNamedItem("id")
                        If attribs IsNot Nothing Then
                            Dim aRelationShip As String = ""
                            ' The attribute text is converted to Long implicitly. Text that does
                            ' not convert raises an exception, which the Catch below reports, and
                            ' the remaining people are not read.
                            Dim keyContact As Long = attribs.InnerText

                            For Each RelNode As XmlNode In PersonNode.ChildNodes

                                If Len(RelNode.InnerText) > 0 Then
                                    ' Only company, firstname and lastname contribute, in document
                                    ' order, each followed by a space. For example, firstname "X",
                                    ' lastname "Y" and then company "Z" give "X Y Z". The other
                                    ' listed names add nothing.
                                    Select Case RelNode.Name
                                        Case "company"
                                            aRelationShip &= RelNode.InnerText & " "

                                        Case "job"
                                        Case "nationality"
                                        Case "title"

                                        Case "firstname"
                                            aRelationShip &= RelNode.InnerText & " "

                                        Case "lastname"
                                            aRelationShip &= RelNode.InnerText & " "

                                        Case "surname"
                                        Case "phone"

                                    End Select
                                End If
                            Next

                            ' The trailing space is trimmed away. An entry whose parts were all
                            ' empty is not stored, and when an id repeats, the first entry wins.
                            If Not RelationShip.ContainsKey(keyContact) And Len(Trim(aRelationShip)) > 0 Then
                                RelationShip.Add(keyContact, Trim(aRelationShip))
                            End If
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("IMPORT old release - setting relationship object list from Xml Node failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Exit Sub
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Adds each non-blank child of "associated_file" to externalLinks under one localized label.
    ''' It creates the list if the caller passed Nothing.
    ''' </summary>
    Public Sub SetExternalLinksV2(theNode As XmlNode, ByRef externalLinks As ClassExternalLinkList, Optional logActivity As Boolean = False)

        Try

            If theNode Is Nothing Then
                Exit Sub
            End If

            Dim theNodeWanted As XmlNode = theNode.SelectSingleNode("associated_file")
            If theNodeWanted IsNot Nothing Then

                If externalLinks Is Nothing Then
                    externalLinks = New ClassExternalLinkList(logActivity)
                End If

                If externalLinks IsNot Nothing Then

                    ' The label is looked up once and shared by every link added in the loop.
                    Dim preLabel As String = LanguageMgnt.GetClassLabel("Contact", 26) '"Associated external file"

                    For Each aFileView As XmlNode In theNodeWanted.ChildNodes
                        If Len(Trim(aFileView.InnerText)) > 0 Then

                            ' Child element names are not checked; any non-blank child becomes a
                            ' link, marked ItIsExecuted when its text is an existing file and Web
                            ' otherwise.
                            externalLinks.AddLinkValue(preLabel, aFileView.InnerText, If(File.Exists(aFileView.InnerText), ExternalType.ItIsExecuted, ExternalType.Web))

                        End If
                    Next

                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("IMPORT old release - setting external links values from Xml Node failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Exit Sub
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Unlike the other methods here, aNode must be the history list element itself; each non-blank
    ''' child becomes one history entry with optional "date" and "status" attributes.
    ''' </summary>
    Public Sub SetHistoricV2(aNode As XmlNode, ByRef theHistory As HistoryView.ClassHistoryList, Optional logActivity As Boolean = False)

        Try
            If aNode Is Nothing Then
                Exit Sub
            End If

            For Each itemNode As XmlNode In aNode.ChildNodes
                If Len(Trim(itemNode.InnerText)) > 0 Then

                    ' The list is created only when the first non-blank item is found, so if there
                    ' are none, theHistory stays Nothing rather than an empty list.
                    If theHistory Is Nothing Then
                        theHistory = New HistoryView.ClassHistoryList(logActivity)
                    End If

                    If theHistory IsNot Nothing Then

                        Dim theHistoricValue As New HistoryView.ClassHistoryView(logActivity)
                        If theHistoricValue IsNot Nothing Then

                            ' Information is trimmed here, while the date and status come from the
                            ' attributes below.
                            theHistoricValue.Information = Trim(itemNode.InnerText)

                            Dim attribs As XmlAttribute = itemNode.Attributes.GetNamedItem("date")
                            If attribs IsNot Nothing Then
                                ' IsDate and CDate parse using the current culture. An unparsable
                                ' or missing date leaves whatever date the new history view was
                                ' given at construction.
                                If IsDate(attribs.InnerText) Then
                                    theHistoricValue.aDate = CDate(attribs.InnerText)
                                End If
                            End If

                            attribs = itemNode.Attributes.GetNamedItem("status")
                            If attribs IsNot Nothing Then
                                ' Val reads the leading number of the text, so "3" and "3x" both
                                ' give OutOfDated. Non-numeric text gives 0, and any value outside
                                ' 0 to 7 falls back to Untracked as well.
                                Select Case Val(attribs.InnerText)
                                    Case 0
                                        theHistoricValue.Status = HistoryView.HistoryStatus.Untracked

                                    Case 1
                                        theHistoricValue.Status = HistoryView.HistoryStatus.NewItem

                                    Case 2
                                        theHistoricValue.Status = HistoryView.HistoryStatus.Current

                                    Case 3
                                        theHistoricValue.Status = HistoryView.HistoryStatus.OutOfDated

                                    Case 4
                                        theHistoricValue.Status = HistoryView.HistoryStatus.Deprecated

                                    Case 5
                                        theHistoricValue.Status = HistoryView.HistoryStatus.Obsolete

                                    Case 6
                                        theHistoricValue.Status = HistoryView.HistoryStatus.Lost

                                    Case 7
                                        theHistoricValue.Status = HistoryView.HistoryStatus.Destroyed

                                    Case Else
                                        theHistoricValue.Status = HistoryView.HistoryStatus.Untracked

                                End Select
                            End If

                            ' The key is the Id the view already has when it is constructed; this
                            ' method never sets it. A repeated Id is logged through WriteTheLog
                            ' and the entry is dropped.
                            If Not theHistory.HistoryList.ContainsKey(theHistoricValue.Id) Then

                                theHistory.HistoryList.Add(theHistoricValue.Id, theHistoricValue)

                            Else
                                WriteTheLog("Unable to add historic value with duplicate key: " & theHistoricValue.Id)

                            End If

                        End If

                    End If

                End If
            Next

        Catch ex As Exception
            ErrorListMgnt.AddError("IMPORT old release - setting historic values from Xml Node failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Reads "web_list". The child whose "nb" attribute is 1 becomes the main Web address, and when
    ''' such a child exists, every child is also added to externalLinks.
    ''' </summary>
    Public Sub SetWebListV2(dataNode As XmlNode, ByRef Web As String, ByRef externalLinks As ClassExternalLinkList, Optional logActivity As Boolean = False)

        Try
            If dataNode Is Nothing Then
                Exit Sub
            End If

            Dim myWebList As XmlNode = dataNode.SelectSingleNode("web_list")
            If myWebList IsNot Nothing Then

                Dim isOK As Boolean = False
                Dim theAttrib As XmlAttribute = Nothing

                ' The first pass only decides whether any child is marked nb = 1; no values are
                ' written yet.
                For Each aWebNode As XmlNode In myWebList.ChildNodes
                    theAttrib = aWebNode.Attributes.GetNamedItem("nb")
                    If theAttrib IsNot Nothing AndAlso Val(theAttrib.InnerText) = 1 Then
                        isOK = True
                    End If
                Next

                For Each aWebNode As XmlNode In myWebList.ChildNodes

                    theAttrib = aWebNode.Attributes.GetNamedItem("nb")
                    If theAttrib IsNot Nothing Then
                        ' Val makes "1" and "1.0" both match. If several children are marked, each
                        ' overwrites Web and the last one wins.
                        If Val(theAttrib.InnerText) = 1 Then
                            Web = aWebNode.InnerText
                            isOK = True

                            If Not StringMgnt.StrIn(Web, "://") Then
                                Web = "https://" & Web
                            End If
                        End If
                    End If

                    ' isOK is set before the loop when any entry has nb = 1. In that case every
                    ' entry, before or after the main one, is added as a link.
                    If isOK Then

                        If externalLinks Is Nothing Then
                            externalLinks = New ClassExternalLinkList(logActivity)
                        End If

                        If externalLinks IsNot Nothing Then
                            externalLinks.AddLinkValue("Web", If(Not StringMgnt.StrIn(aWebNode.InnerText, "://"), "http://", "") & aWebNode.InnerText, ExternalType.Web)
                        End If
                    End If

                Next

            End If

        Catch ex As Exception
            ' Web may already have been set before the failure, since it is assigned inside the
            ' loop.
            ErrorListMgnt.AddError("IMPORT old release - setting web list from Xml Node failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Exit Sub
        End Try

        Exit Sub

    End Sub


End Module
