' Loads single contact records by id from the customer XML store into a reusable ClassContactView
' and uses them to send personalised bulk email, read the contact's emailing consent, show its
' photo in a PictureBox or list its fields in a ListView. The emailing path runs a dialog, fills
' placeholder tags from language labels, builds one message per contact, and sends the whole queue
' at the end. Column choices are read from an XML branch, merged with caller defaults, shown in a
' checklist dialog and written back. Id checks read the id attributes of the customer path into a
' dictionary and search its values. Each public method catches its own exceptions and reports them
' through ErrorListMgnt or logIt instead of throwing.
Imports LibraryGlobal

Partial Public Module ClassContactMgnt
    Partial Public Class ClassContactDB
        Inherits LibraryGlobal.XmlDataMgnt.XmlMgnt

        ''' <summary>
        ''' Returns True only when the user confirms the dialog and EmailMgnt.SendMailling reports
        ''' success. Cancel, a missing licence, a failed allocation or an exception all return
        ''' False. Contacts that fail to load are skipped, so a True result can still cover fewer
        ''' messages than ids.
        ''' </summary>
        Public Function DisplayEmailing(emailList As String, idList As SortedSet(Of Long),
                                   Optional theInfoLabel As String = "Contact",
                                   Optional theHelpUrl As String = Nothing) As Boolean
            Dim myResult As Boolean = False
            Dim myDial As LibraryGlobal.DialogEmailing = Nothing
            Dim aContact As ClassContactView = Nothing
            Dim myEmailManagement As LibraryGlobal.EmailMgnt.ClassEmailMngt = Nothing


            Try
                ' Or evaluates both sides, so a Nothing emailList throws here and the Catch
                ' reports it. An idList that exists but is empty passes this check and leads to an
                ' empty send after the dialog.
                If emailList.Length <= 0 Or idList Is Nothing Then
                    logIt("Unable to build emailing with empty contact list.")
                    Exit Try
                End If
                myDial = New LibraryGlobal.DialogEmailing(logActivity, False, theHelpUrl)

                If myDial Is Nothing Then Exit Try
                ' The "_" & theInfoLabel suffix keys the stored settings, so the default label
                ' reads the "_Contact" configuration. The same suffix must be used when saving, so
                ' each label keeps its own settings.
                EmailMgnt.ReadEmailingConfiguration(myDial, emailList, "_" & theInfoLabel)
                If LanguageMgnt.currentLanguage IsNot Nothing Then
                    ' The tag list holds AddressBook labels 23, 24, 25 and 27, then labels 1 to 14
                    ' of theInfoLabel. These must stay in step with the Case branches below, or a
                    ' tag shows in the dialog but is never filled. Without a language database no
                    ' tags are added, so placeholders in the body stay as typed.
                    For idx As Integer = 23 To 25
                        myDial.EmailTagList.Items.Add(LanguageMgnt.GetClassLabel("AddressBook", idx))
                    Next
                    myDial.EmailTagList.Items.Add(LanguageMgnt.GetClassLabel("AddressBook", 27))
                    For idx As Integer = 1 To 14
                        myDial.EmailTagList.Items.Add(LanguageMgnt.GetClassLabel(theInfoLabel, idx))
                    Next
                Else
                    ErrorListMgnt.AddError(InfoLabel & "- unable to access language database.|" &
                                       "Contact Emailing will not work correctly.", False)
                End If

                ' Nothing is saved or sent unless the user confirms. The licence is checked before
                ' sending because the IsNone test further down dereferences currentLicence for
                ' every message.
                If myDial.ShowDialog = DialogResult.OK Then
                    If LicenceKeyManagement.currentLicence Is Nothing Then
                        ErrorListMgnt.AddError("Unable to check licence edition. Emailing contact record is stopped.", True)
                        Exit Try
                    End If

                    ' Busy is always paired with NotBusy in the Finally block, which runs on every
                    ' exit, including the Exit Try paths.
                    BusyMgnt.Busy()

                    EmailMgnt.SaveEmailingConfiguration(myDial, "_" & theInfoLabel)

                    myEmailManagement = New EmailMgnt.ClassEmailMngt(logActivity, False)
                    If myEmailManagement Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new emails list object.")
                        Exit Try
                    ElseIf myEmailManagement.theSmtpAccess Is Nothing Or myEmailManagement.theMessageList Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new smtp access object.")
                        Exit Try
                    End If
                    ' SMTP settings are copied from the dialog once for the whole batch. Subject
                    ' and body are copied into each message separately below.
                    myEmailManagement.theSmtpAccess.SetValueFrom(myDial)

                    ' A single view object is reused for all ids, and SetFromXml reloads it for
                    ' each one. Each field must therefore be read inside the loop, before the next
                    ' id overwrites it.
                    aContact = New ClassContactView(logActivity)
                    If aContact Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Contact object to email it.", True)
                        Exit Try
                    End If

                    Dim myKey As String = Nothing
                    Dim myReceiver As String = Nothing

                    ' Ids of zero or less are skipped silently. A SortedSet enumerates in
                    ' ascending order, so messages are queued from the lowest id to the highest.
                    For Each currentId As Long In idList
                        If currentId > 0 Then
                            If Not aContact.SetFromXml(Me, currentId, XmlCustomers) Then
                                logIt("Unable to access object from Xml Contact values with this Id: " & currentId)
                                Continue For
                            End If
                            myReceiver = aContact.Contact.GetDefaultEmail()
                            BusyMgnt.Busy("Emailing: " & myReceiver)

                            Dim newMessage As New EmailMgnt.ClassEmailMessage

                            If newMessage Is Nothing Then
                                ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new email content object on: " &
                                                       myReceiver)
                                Continue For
                            End If

                            ' Each message starts from the dialog's template, so substitutions
                            ' made for one contact never leak into the next.
                            newMessage.SetValueFrom(myDial)
                            newMessage.theReceiver = myReceiver

                            For Each myTag As String In myDial.EmailTagList.Items
                                ' myKey is reset for each tag, so a tag with no matching case, or
                                ' a missing Professional record, does not reuse the previous tag's
                                ' value.
                                myKey = Nothing
                                ' Cases are matched against labels fetched again from
                                ' LanguageMgnt, so they must return the same strings that were
                                ' added to the tag list. If two labels happen to be equal, the
                                ' first Case wins.
                                Select Case myTag
                                    Case LanguageMgnt.GetClassLabel("AddressBook", 25)
                                        myKey = aContact.Contact.GetDefaultCity
                                    Case LanguageMgnt.GetClassLabel("AddressBook", 24)
                                        myKey = aContact.Contact.GetDefaultPhone()
                                    Case LanguageMgnt.GetClassLabel("AddressBook", 23)
                                        myKey = myReceiver
                                    Case LanguageMgnt.GetClassLabel("AddressBook", 27)
                                        If aContact.Professional IsNot Nothing Then myKey = aContact.Professional.CompanyName
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 1)
                                        myKey = aContact.Contact.Title
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 2)
                                        myKey = aContact.Contact.firstName
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 3)
                                        myKey = aContact.Contact.secondFirstName
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 4)
                                        myKey = aContact.Contact.lastName
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 5)
                                        myKey = aContact.Contact.surName
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 6)
                                        myKey = aContact.Contact.suffixeName
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 7)
                                        myKey = aContact.Contact.Nationality
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 8)
                                        myKey = aContact.Contact.GetCelebration(ClassPersonMgnt.CelebrationType.Birthday)
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 9)
                                        myKey = aContact.Contact.GetCelebration(ClassPersonMgnt.CelebrationType.Mariage)
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 10)
                                        myKey = aContact.Contact.GetCelebration(ClassPersonMgnt.CelebrationType.Deadth)
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 11)
                                        myKey = aContact.Contact.Notes
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 12)
                                        myKey = aContact.Contact.Web
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 13)
                                        myKey = aContact.Contact.Rank.ToString
                                    Case LanguageMgnt.GetClassLabel(theInfoLabel, 14)
                                        If aContact.Professional IsNot Nothing Then myKey = aContact.Professional.jobTitle
                                End Select
                                ' Replace uses binary, case-sensitive comparison by default and
                                ' changes only the body. For example, if label 2 of theInfoLabel
                                ' is "First name", every "<First name>" in the body becomes the
                                ' contact's firstName.
                                newMessage.theMessage = Replace(newMessage.theMessage, "<" & myTag & ">", myKey)

                            Next
                            ' The signature is added after substitution, so any tags written in
                            ' the signature are sent unreplaced.
                            If Len(myDial.TextSignature.Text) > 0 Then newMessage.theMessage &= vbCrLf & vbCrLf & myDial.TextSignature.Text
                            If LicenceKeyManagement.currentLicence.IsNone Then newMessage.theMessage &= vbCrLf & "send with " & Application.ProductName
                            ' Messages are only queued here; nothing is sent until every id has
                            ' been processed.
                            myEmailManagement.theMessageList.Add(newMessage)
                        End If
                    Next

                    ' myResult reflects only the batch send, not how many contacts were skipped
                    ' earlier.
                    myResult = EmailMgnt.SendMailling(myEmailManagement, logActivity)
                    If Not myResult Then
                        ErrorListMgnt.AddError(InfoLabel & "- send Contact messages list operation list.", False)
                    End If

                End If
            Catch ex As Exception
                ErrorListMgnt.AddError("Contact- displaying emailing dialog operation failed.|" & ex.Message)
            Finally
                ' The dialog is disposed on every path, including after exceptions and early
                ' exits.
                If myDial IsNot Nothing Then myDial.Dispose()
                myDial = Nothing
                BusyMgnt.NotBusy()
            End Try

            Return myResult
        End Function

        ''' <summary>
        ''' Returns the loaded contact's acceptEmailing flag. Returns False when the record cannot
        ''' be loaded or an exception occurs, so a failed lookup reads the same as a refusal.
        ''' </summary>
        Public Function isAcceptEmailing(idContact As Long) As Boolean
            Dim myResult As Boolean = False
            Dim theContact As ClassContactView = Nothing

            Try
                theContact = New ClassContactView(logActivity)
                If theContact Is Nothing Then
                    logIt("Unable to allocate new Contact object to get it: " & idContact)
                    Exit Try
                End If
                If Not theContact.SetFromXml(Me, idContact, XmlCustomers, theContact.Id) Then
                    logIt("Unable to access object from Xml Contact values with this Id: " & idContact)
                    Exit Try
                End If

                myResult = theContact.Contact.acceptEmailing

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- checking emailing operation failed: " & idContact & "|" & ex.Message)
            Finally
                theContact = Nothing
            End Try

            Return myResult
        End Function

        ''' <summary>
        ''' Returns True when theId already appears among the stored ids, so True means the id is
        ''' taken. The id list is read from the XML file again on every call. Callers testing many
        ''' ids can fetch GetXmlIds once and use the overload that takes the list.
        ''' </summary>
        Public Function CheckUniqueId(theId As Long) As Boolean
            Dim myResult As Boolean = False

            Try
                myResult = CheckUniqueId(theId, GetXmlIds())
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- checking unique contact ID operation failed: " & theId & "|" & ex.Message)
            End Try

            Return myResult
        End Function

        Public Function CheckUniqueId(theId As Long, theIdList As Dictionary(Of String, String)) As Boolean
            Dim myResult As Boolean = False

            Try
                ' Values are compared as decimal text, so for values {"1","5"} an id of 5 matches
                ' "5". ContainsValue scans the whole dictionary. A Nothing list throws, and the
                ' Catch turns that into False.
                myResult = theIdList.ContainsValue(theId.ToString)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- checking unique contact ID from list operation failed: " & theId & "|" & ex.Message)
            End Try

            Return myResult
        End Function

        ''' <summary>
        ''' The result starts as the dictionary that GetXmlColumns returns for the "Columns" branch,
        ''' and GetAttributeList adds the id attributes of XmlCustomerPath to it. If adding the ids
        ''' fails, it is logged and the dictionary is still returned.
        ''' </summary>
        Public Function GetXmlIds() As Dictionary(Of String, String)
            Dim myResult As Dictionary(Of String, String) = Nothing

            Try
                myResult = GetXmlColumns("Columns")
                If Not GetAttributeList(XmlCustomerPath, myResult, "id") Then
                    logIt("Unable to get recorded Contact Id list from Xml database.")
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to get Id list from data file.|" & ex.Message)
            End Try

            Return myResult
        End Function

        ''' <summary>
        ''' A Nothing PictureBox returns False before any XML access. The result is whatever
        ''' GraphicsMgnt.SetImageFromByte reports for the contact's photo bytes.
        ''' </summary>
        Public Function PushToPictureBox(ByRef thePicture As PictureBox, idContact As Long, Optional initItBefore As Boolean = True) As Boolean
            Dim myResult As Boolean = False
            Dim myContact As ClassContactView = Nothing

            Try
                If thePicture Is Nothing Then
                    Exit Try
                End If
                myContact = New ClassContactView(logActivity)
                If myContact Is Nothing Then
                    logIt("Unable to allocate new Contact object to get it: " & idContact)
                    Exit Try
                End If
                If Not myContact.SetFromXml(Me, idContact, XmlCustomers, myContact.Id) Then
                    logIt("Unable to access object from Xml Contact values with this Id: " & idContact)
                    Exit Try
                End If

                ' The box is cleared only after the contact loads. A failed load leaves the
                ' previous image in place. A failed image decode after clearing leaves the box
                ' empty instead of showing the previous contact's photo.
                If initItBefore Then
                    thePicture.Image = Nothing
                    thePicture.Tag = Nothing
                End If

                myResult = GraphicsMgnt.SetImageFromByte(thePicture, myContact.Contact.Photo)

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- pushing Contact Photo to Picture Box operation failed: " & idContact & "|" & ex.Message)
            Finally
                myContact = Nothing
            End Try

            Return myResult
        End Function

        ''' <summary>
        ''' Builds the checklist from the caller's defaults, then adds the column names stored under
        ''' branchPath, or switches them on. For example, defaults {A:False, B:True} with stored
        ''' name A give {A:True, B:True}. The list is saved back only when the dialog returns a
        ''' non-negative value.
        ''' </summary>
        Public Function DisplayColumns(Optional theDefaultCol As Dictionary(Of String, Boolean) = Nothing,
                                  Optional branchPath As String = "Columns",
                                  Optional theTitleInfo As String = Nothing) As Boolean
            Dim myResult As Boolean = False

            Try
                Dim displayList As New Dictionary(Of String, Boolean)
                If displayList Is Nothing Then
                    logIt("Unable to allocate memory to display Contact columns selection: " & branchPath)
                    Exit Try
                End If
                If theDefaultCol IsNot Nothing Then
                    For Each myKey As String In theDefaultCol.Keys
                        displayList.Add(myKey, theDefaultCol.Item(myKey))
                    Next
                End If

                Dim ColList As Dictionary(Of String, String) = GetXmlColumns(branchPath)
                If ColList IsNot Nothing Then
                    ' The stored dictionary's values are the column names, and its keys are
                    ' ignored. That is why the values are used as checklist keys.
                    For Each myKey As String In ColList.Keys
                        If Not displayList.ContainsKey(ColList(myKey).ToString) Then
                            displayList.Add(ColList(myKey).ToString, True)
                        Else
                            displayList.Item(ColList(myKey).ToString) = True
                        End If
                    Next
                End If

                If DialogMgnt.DialogCheckList(displayList, theTitleInfo) >= 0 Then
                    BusyMgnt.Busy()
                    ' The edited dictionary, with the user's ticks, replaces the branch contents.
                    ' myResult is the save outcome.
                    myResult = SetXmlColumns(displayList, branchPath)
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to display Contact columns list: " & branchPath & "|" & ex.Message)
            Finally
                BusyMgnt.NotBusy()
            End Try

            Return myResult
        End Function

        ''' <summary>
        ''' Loads the contact by id and hands the rendering to the view's own PushToListView,
        ''' passing theAddressKey and both flags through unchanged. A Nothing ListView or a failed
        ''' load returns False without touching the list.
        ''' </summary>
        Public Function PushToListView(theList As ListView, idContact As Long, theAddressKey As String,
                                  Optional concatenateValues As Boolean = False,
                                  Optional addCustomValues As Boolean = True) As Boolean
            Dim myResult As Boolean = False
            Dim theContact As ClassContactView = Nothing

            Try
                If theList Is Nothing Then
                    Exit Try
                End If
                theContact = New ClassContactView(logActivity)
                If theContact Is Nothing Then
                    logIt("Unable to allocate new Contact object to get it: " & idContact)
                    Exit Try
                End If
                If Not theContact.SetFromXml(Me, idContact, XmlCustomers, theContact.Id) Then
                    logIt("Unable to access object from Xml Contact values with this Id: " & idContact)
                    Exit Try
                End If

                myResult = theContact.PushToListView(theList, theAddressKey, concatenateValues, addCustomValues)

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- pushing Xml Contact object to ListView operation failed: " & idContact & "|" & ex.Message)
            Finally
                theContact = Nothing
            End Try

            Return myResult
        End Function


    End Class
End Module
