' Keeps the address book's contact statistics in two shared structures: a dictionary of named
' integer counters and a DataSet of metric tables that hold label and count columns.
' SetUpStatistics resets both, and BuildMetricTables creates the tables. UpdateStats rebuilds
' everything from the raw customer XML nodes. The ClassContactView overload of AddStatistics adds
' one contact, and SubstractStatistics reverses the same fields, clamping most counters at zero.
' XmlSaveStats and XmlReadStats persist the counters under /Root/Metrics, DisplayMetrics shows
' both structures in a modal dialog, and each method catches its own exceptions and reports them
' through ErrorListMgnt.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Diagnostics.Eventing.Reader
Imports System.IO
Imports System.Linq
Imports System.Net.Mail
Imports System.Xml
Imports LibraryGlobal
Imports LibraryGlobal.CryptoMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.XmlDataMgnt
Imports myCustomer.ClassContactMgnt
Imports myCustomer.LanguageMgnt
Imports myCustomer.ModuleStatistic

Partial Public Module ClassContactMgnt

    Partial Public Class ClassContactDB
        Inherits XmlDataMgnt.XmlMgnt

        ''' <summary>
        ''' Discards any previous metric DataSet and builds a fresh one, then resets the counter
        ''' dictionary to a fixed set of keys that each start at zero. It then hands the dictionary
        ''' to ModuleStatistic for its rank and date entries. Returns True only when every step
        ''' completes; the closing log line is written in Finally whether setup succeeded or not.
        ''' </summary>
        Private Function SetUpStatistics() As Boolean

            SetUpStatistics = False

            Try
                Me.logIt("Initializing of Contact metrics and counters...", False, False, EventLogEntryType.Information)

                If Me.theMetrics IsNot Nothing Then

                    ' Clear empties the old DataSet's tables before the reference is dropped, so
                    ' any other reference still holding that object sees it emptied.
                    Me.theMetrics.Clear()
                    Me.theMetrics = Nothing

                End If

                ' A new, empty DataSet is created on every call, so metric rows gathered before
                ' this point are lost and have to be added again.
                Me.theMetrics = New DataSet

                '' Build metric tables
                Me.BuildMetricTables(Me.theMetrics)

                ' The dictionary object is kept if it already exists, so references to it taken
                ' elsewhere stay valid across a reset.
                If Me.theCounters Is Nothing Then
                    Me.theCounters = New Dictionary(Of String, Integer)
                End If

                ' Clearing first is required because Dictionary.Add throws on a key that is
                ' already present, so a second initialization would otherwise fail on its first
                ' Add.
                If Me.theCounters.Count > 0 Then
                    Me.theCounters.Clear()
                End If

                ' These keys are the names that both AddStatistics overloads and
                ' SubstractStatistics index directly; removing one here makes those lookups throw
                ' KeyNotFoundException and end in their Catch blocks.
                Me.theCounters.Add(XmlCustomers, 0)
                Me.theCounters.Add("Personal", 0)
                Me.theCounters.Add("Reminder", 0)
                Me.theCounters.Add("Firstname", 0)
                Me.theCounters.Add("Lastname", 0)
                Me.theCounters.Add("Emails", 0)
                Me.theCounters.Add("Emailing", 0)
                Me.theCounters.Add("Web", 0)
                Me.theCounters.Add("Notes", 0)
                Me.theCounters.Add("Addresses", 0)
                Me.theCounters.Add("Phones", 0)
                Me.theCounters.Add("Tags", 0)

                '' Build rank list
                ModuleStatistic.SetupStatisticRankList(theCounters)

                '' Build date array
                ModuleStatistic.SetupStatisticDateList(theCounters)

                SetUpStatistics = True

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- unable to set up statistics list.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Finally
                Me.logIt("End of Contact statistics initializing.", False, False, EventLogEntryType.Information)
            End Try

        End Function

        ''' <summary>
        ''' Adds one customer record read straight from the XML store to the counters and metric
        ''' tables; UpdateStats calls it once per child of the customer list. Unlike the
        ''' ClassContactView overload, it never touches the XmlCustomers total, which UpdateStats
        ''' sets from the child count. Returns False when the node is Nothing, has no customer
        ''' child, or any step throws.
        ''' </summary>
        Public Function AddStatistics(theContact As XmlNode) As Boolean

            Dim theName As String = Nothing
            Dim theCustomer As XmlNode = Nothing
            Dim theNode As XmlNode = Nothing
            Dim theStreetNode As XmlNode = Nothing
            Dim theAttribute As XmlAttribute = Nothing
            Dim theCreatedDate As Date
            Dim theChangedDate As Date

            AddStatistics = False

            Try
                ' Counters are set up lazily, both when the dictionary was never created and when
                ' it exists but is empty; if setup itself fails, the lookups below throw and end
                ' in the Catch.
                If Me.theCounters Is Nothing Then
                    Me.SetUpStatistics()
                End If

                If Me.theCounters.Count <= 0 Then
                    Me.SetUpStatistics()
                End If

                ' A Nothing contact is ignored and the function returns False without touching any
                ' counter.
                If theContact IsNot Nothing Then

                    theName = Nothing

                    ' The statistics are read from the customer child of the contact node; a
                    ' contact without one contributes nothing and the function returns False.
                    theCustomer = theContact.SelectSingleNode(XmlCustomer)

                    If theCustomer Is Nothing Then
                        Exit Function
                    End If

                    theNode = Nothing

                    '' get customer title
                    If Me.theMetrics IsNot Nothing Then

                        ' The title text is passed as the label unchanged, so differently cased or
                        ' padded titles are distinct labels.
                        theNode = theCustomer.SelectSingleNode("Title")

                        If theNode IsNot Nothing Then
                            AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Title", theNode.InnerText, True)
                        End If

                    End If

                    '' Add first and lastname
                    theNode = theCustomer.SelectSingleNode("Firstname")

                    If theNode IsNot Nothing Then
                        ' Only non-blank names count: Trim followed by Len treats whitespace-only
                        ' text as absent, so a name of "  " adds nothing.
                        If Len(Trim(theNode.InnerText)) > 0 Then
                            Me.theCounters("Firstname") += 1
                        End If
                    End If

                    theNode = theCustomer.SelectSingleNode("Lastname")

                    If theNode IsNot Nothing Then
                        If Len(Trim(theNode.InnerText)) > 0 Then
                            Me.theCounters("Lastname") += 1
                        End If
                    End If

                    ' add emails
                    theNode = theCustomer.SelectSingleNode("Emails")

                    If theNode IsNot Nothing Then
                        ' Emails counts every child node of the Emails element, so three email
                        ' entries add 3, while the Emailing attribute on the same element adds at
                        ' most 1.
                        Me.theCounters("Emails") += theNode.ChildNodes.Count

                        ' check for email acceptance
                        theAttribute = theNode.Attributes.GetNamedItem("Emailing")
                        If theAttribute IsNot Nothing Then
                            ' CBool accepts text such as True, False or a number; text it cannot
                            ' convert throws, which sends the rest of this contact to the Catch
                            ' and leaves the counters already incremented in place.
                            If CBool(theAttribute.InnerText) = True Then
                                Me.theCounters("Emailing") += 1
                            End If
                        End If
                    End If

                    '' Add Web
                    theNode = theCustomer.SelectSingleNode("Web")
                    ' Web, Notes and Tags each add at most 1 per contact, however much text the
                    ' element holds.
                    If theNode IsNot Nothing Then
                        If Len(Trim(theNode.InnerText)) > 0 Then
                            Me.theCounters("Web") += 1
                        End If
                    End If

                    '' Add Note counter
                    theNode = theCustomer.SelectSingleNode("Notes")
                    If theNode IsNot Nothing Then

                        If Len(Trim(theNode.InnerText)) > 0 Then
                            Me.theCounters("Notes") += 1
                        End If

                    End If

                    '' Add Tag counter
                    theNode = theCustomer.SelectSingleNode("Tags")
                    If theNode IsNot Nothing Then

                        If Len(Trim(theNode.InnerText)) > 0 Then
                            Me.theCounters("Tags") += 1
                        End If

                    End If

                    '' Add Address counter
                    theNode = theCustomer.SelectSingleNode("Addresses")

                    If theNode IsNot Nothing Then

                        ' Every address child is counted, but only the first one flagged
                        ' default=True feeds the Country metric.
                        Me.theCounters("Addresses") += theNode.ChildNodes.Count

                        ' get default street
                        For Each theStreetNode In theNode.ChildNodes

                            ' An address without a default attribute is skipped for the Country
                            ' metric but was already counted above.
                            If theStreetNode.Attributes.GetNamedItem("default") IsNot Nothing Then

                                If CBool(theStreetNode.Attributes.GetNamedItem("default").InnerText) = True Then

                                    ' Reassigning theNode here does not disturb the loop, which
                                    ' enumerates the ChildNodes collection obtained when it
                                    ' started, and the loop exits right after; the Phones lookup
                                    ' below selects theNode again.
                                    theNode = theStreetNode.SelectSingleNode("Country")
                                    If theNode Is Nothing Then
                                        Exit For
                                    End If

                                    ' Country is upper-cased, so for example "fr" and "FR" are
                                    ' passed as the same label.
                                    AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Country", UCase(theNode.InnerText), True)

                                    Exit For

                                End If

                            End If

                        Next

                    End If

                    ' add phones
                    theNode = theCustomer.SelectSingleNode("Phones")

                    ' Phones adds the number of child nodes of the Phones element, one per phone
                    ' entry.
                    If theNode IsNot Nothing Then
                        Me.theCounters("Phones") += theNode.ChildNodes.Count
                    End If

                    '' Add to specific statistic tables

                    '' Update rank list
                    theNode = theCustomer.SelectSingleNode("Rank")
                    If theNode IsNot Nothing Then
                        ' Rank is used only when IsNumeric accepts it; it then feeds both the rank
                        ' counters in the dictionary and the Rank metric table, which receives the
                        ' original text as its label.
                        If IsNumeric(theNode.InnerText) Then
                            ModuleStatistic.AddRankToStatistic(Me.theCounters, CInt(theNode.InnerText))
                            AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Rank", theNode.InnerText, True)
                        End If
                    End If

                    '' Adding Dates
                    theCreatedDate = Now
                    ' Missing or unparseable created and changed attributes fall back to the
                    ' current time, so such a record is still counted, as if it were created and
                    ' changed now.
                    theChangedDate = Now

                    ' get attribute created
                    theAttribute = theCustomer.Attributes.GetNamedItem("created")
                    If theAttribute IsNot Nothing Then
                        If IsDate(theAttribute.InnerText) Then
                            theCreatedDate = CDate(theAttribute.InnerText)
                        End If
                    End If

                    ' get attribute changed
                    theAttribute = theCustomer.Attributes.GetNamedItem("changed")
                    If theAttribute IsNot Nothing Then
                        If IsDate(theAttribute.InnerText) Then
                            theChangedDate = CDate(theAttribute.InnerText)
                        End If
                    End If

                    ModuleStatistic.AddDateToStatistics(Me.theCounters, theCreatedDate, theChangedDate)

                    ' check personal attribute
                    theAttribute = theCustomer.Attributes.GetNamedItem("Personal")
                    ' The Keys.Contains check guards against a dictionary without this key; And
                    ' evaluates both sides, which is harmless here because neither side has side
                    ' effects.
                    If theAttribute IsNot Nothing And Me.theCounters.Keys.Contains("Personal") Then
                        If CBool(theAttribute.InnerText) = True Then
                            Me.theCounters("Personal") += 1
                        End If
                    End If

                    ' check reminder attribute
                    theAttribute = theCustomer.Attributes.GetNamedItem("Reminder")
                    If theAttribute IsNot Nothing And Me.theCounters.Keys.Contains("Reminder") Then
                        If CBool(theAttribute.InnerText) = True Then
                            Me.theCounters("Reminder") += 1
                        End If
                    End If

                    ' update gender counter
                    theAttribute = theCustomer.Attributes.GetNamedItem("Gender")
                    If theAttribute IsNot Nothing Then
                        theName = Nothing
                        If IsNumeric(theAttribute.InnerText) Then
                            ' Gender codes 0 to 4 map to label ids 10 to 14 of the AddressBook
                            ' labels, so "2" gives id 12; a non-numeric or out-of-range code
                            ' leaves theName Nothing, which is still passed on as the Gender
                            ' label.
                            If (CInt(theAttribute.InnerText) >= 0) And (CInt(theAttribute.InnerText) <= 4) Then
                                theName = LibraryGlobal.LanguageMgnt.GetClassLabel("AddressBook", 10 + CInt(theAttribute.InnerText), Nothing, False)
                            End If
                        End If

                        AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Gender", theName, True)

                    End If

                    ' theCustomer is reused for the Categories element of the contact node itself,
                    ' not of the customer child, and only the first Category element under it is
                    ' counted.
                    theCustomer = theContact.SelectSingleNode("Categories")

                    If theCustomer IsNot Nothing Then

                        theCustomer = theCustomer.SelectSingleNode("Category")

                        If theCustomer IsNot Nothing Then

                            AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Category", theCustomer.InnerText, True)

                        End If

                    End If


                    ' True is reached only after every field of the record has been processed
                    ' without an exception.
                    AddStatistics = True

                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- unable to add Contact statistics from Xml record.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try

        End Function

        ''' <summary>
        ''' Adds one contact held as a ClassContactView and is the counterpart that
        ''' SubstractStatistics reverses field by field. It increments the XmlCustomers total itself
        ''' and reads typed properties of the view, so the text parsing and CBool conversions of the
        ''' XML overload do not apply. Returns False for a Nothing view or contact, or when any step
        ''' throws.
        ''' </summary>
        Public Function AddStatistics(theContact As ClassContactView) As Boolean

            AddStatistics = False

            Try
                If Me.theCounters Is Nothing Then
                    Me.SetUpStatistics()
                End If

                If Me.theCounters.Count <= 0 Then
                    Me.SetUpStatistics()
                End If

                ' A Nothing view or a view without a Contact leaves all counters unchanged.
                If theContact IsNot Nothing Then
                    If theContact.Contact Is Nothing Then
                        Exit Function
                    End If

                    ' Counters
                    If Me.theCounters(XmlCustomers) <= 0 Then
                        Me.theCounters(XmlCustomers) = 1
                    Else
                        Me.theCounters(XmlCustomers) = Me.theCounters(XmlCustomers) + 1
                    End If

                    If theContact.Contact.Personal = True Then
                        ' A negative counter is restarted from this contact alone, so -3 becomes 1
                        ' rather than -2; zero or above simply increments.
                        If Me.theCounters("Personal") < 0 Then
                            Me.theCounters("Personal") = 1
                        Else
                            Me.theCounters("Personal") += 1
                        End If
                    End If

                    If theContact.Contact.Reminder = True Then
                        If Me.theCounters("Reminder") < 0 Then
                            Me.theCounters("Reminder") = 1
                        Else
                            Me.theCounters("Reminder") += 1
                        End If
                    End If

                    '' Add first and lastname
                    If Len(Trim(theContact.Contact.firstName)) > 0 Then
                        If Me.theCounters("Firstname") < 0 Then
                            Me.theCounters("Firstname") = 1
                        Else
                            Me.theCounters("Firstname") += 1
                        End If

                    End If

                    If Len(Trim(theContact.Contact.lastName)) > 0 Then
                        If Me.theCounters("Lastname") < 0 Then
                            Me.theCounters("Lastname") = 1
                        Else
                            Me.theCounters("Lastname") += 1
                        End If
                    End If

                    ' add emails
                    If theContact.Contact.Emails IsNot Nothing Then

                        If Me.theCounters("Emails") < 0 Then

                            ' For counts, the restart uses the contact's own total, so a stored -2
                            ' with 3 emails becomes 3.
                            Me.theCounters("Emails") = 0 + theContact.Contact.Emails.Count

                        Else

                            Me.theCounters("Emails") += theContact.Contact.Emails.Count

                        End If

                    End If

                    ' check for email acceptance
                    If theContact.Contact.acceptEmailing = True Then
                        ' acceptEmailing adds at most 1 per contact, independent of how many
                        ' addresses are in Emails.
                        If Me.theCounters("Emailing") < 0 Then
                            Me.theCounters("Emailing") = 1
                        Else
                            Me.theCounters("Emailing") += 1
                        End If
                    End If

                    '' Add Web
                    If Len(Trim(theContact.Contact.Web)) > 0 Then
                        If Me.theCounters("Web") < 0 Then
                            Me.theCounters("Web") = 1
                        Else
                            Me.theCounters("Web") += 1
                        End If
                    End If

                    '' Add Note counter
                    If Len(Trim(theContact.Contact.Notes)) > 0 Then
                        If Me.theCounters("Notes") < 0 Then
                            Me.theCounters("Notes") = 1
                        Else
                            Me.theCounters("Notes") += 1
                        End If
                    End If

                    '' Add Address counter
                    If theContact.Contact.Streets IsNot Nothing Then

                        If Me.theCounters("Addresses") < 0 Then
                            ' Only street keys with non-empty names are counted, so the keys
                            ' "Home", "" and "Work" add 2.
                            Me.theCounters("Addresses") = 0 + theContact.Contact.Streets.Keys.Where(Function(k) Len(k) > 0).Count
                        Else
                            Me.theCounters("Addresses") += theContact.Contact.Streets.Keys.Where(Function(k) Len(k) > 0).Count
                        End If


                    End If

                    ' add phones
                    If theContact.Contact.Phones IsNot Nothing Then
                        ' add the number of phones

                        If Me.theCounters("Phones") < 0 Then
                            ' Each entry in the Phones collection adds 1, with the same
                            ' negative-restart rule as Emails.
                            Me.theCounters("Phones") = 0 + theContact.Contact.Phones.Count
                        Else
                            Me.theCounters("Phones") += theContact.Contact.Phones.Count
                        End If

                    End If

                    '' Add Tag counter
                    If Len(Trim(theContact.Contact.Tags)) > 0 Then
                        If Me.theCounters("Tags") < 0 Then
                            Me.theCounters("Tags") = 1
                        Else
                            Me.theCounters("Tags") += 1
                        End If
                    End If

                    '' Add to specific statistic tables

                    '' Update rank list
                    ModuleStatistic.AddRankToStatistic(Me.theCounters, theContact.Contact.Rank)

                    '' Update metric tables

                    ' Adding ranks
                    AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Rank", theContact.Contact.Rank.ToString(), True)

                    ' Adding Dates
                    ModuleStatistic.AddDateToStatistics(Me.theCounters, theContact.Created, theContact.Changed)

                    ' Add Title
                    AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Title", theContact.Contact.Title, True)

                    ' Add gender
                    Dim theGenderLabel As String = Nothing

                    ' This uses the same 0 to 4 to label 10 to 14 mapping as the XML overload, so
                    ' both paths file a given gender code under the same label text.
                    If (theContact.Contact.Gender >= 0) And (theContact.Contact.Gender <= 4) Then
                        theGenderLabel = LibraryGlobal.LanguageMgnt.GetClassLabel("AddressBook", 10 + theContact.Contact.Gender, Nothing, False)
                    End If

                    AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Gender", theGenderLabel, True)

                    '' Add category
                    If theContact.theCategory IsNot Nothing Then
                        ' Category is counted only when the view carries one; Country below is
                        ' always passed, even when GetDefaultStreetValue yields no text.
                        AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Category", theContact.theCategory.Category, True)
                    End If

                    '' Add Country metrics
                    AddressBookMgnt.IncreaseTableMetrics(Me.theMetrics, "Country", UCase(theContact.Contact.GetDefaultStreetValue("Country")), True)

                    AddStatistics = True

                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- unable to add contact statistics from record.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try

        End Function

        ''' <summary>
        ''' Reverses AddStatistics(ClassContactView) for the given contact. It exits unchanged when
        ''' the counters are empty, since there is nothing to subtract. theStep records progress so
        ''' that the error message names the failing stage: 1 to 11 in order, with 81 marking the
        ''' gender label lookup.
        ''' </summary>
        Private Function SubstractStatistics(theContact As ClassContactView) As Boolean

            Dim theStep As Integer = 0

            SubstractStatistics = False

            Try
                ' A missing dictionary is created with zeroed keys, so the subtraction still runs
                ' and the clamped counters stay at zero.
                If Me.theCounters Is Nothing Then
                    Me.SetUpStatistics()
                End If

                If Me.theCounters.Count <= 0 Then
                    Exit Function
                End If

                ' A Nothing view or contact returns False before anything is logged or changed.
                If theContact Is Nothing Then
                    Exit Function
                End If

                If theContact.Contact Is Nothing Then
                    Exit Function
                End If

                Me.logIt("Removing Contact statistics: " & theContact.Contact.lastName, False, False, Diagnostics.EventLogEntryType.Information)
                ' Counters
                theStep = 1
                ' Counters are clamped at zero: a value of 0 or below is reset to 0, otherwise it
                ' is decremented by one, so 0 stays 0 and 4 becomes 3.
                If Me.theCounters(XmlCustomers) <= 0 Then
                    Me.theCounters(XmlCustomers) = 0
                Else
                    Me.theCounters(XmlCustomers) = Me.theCounters(XmlCustomers) - 1
                End If

                theStep = 2
                ' Each flag is subtracted only when set on this contact, mirroring the conditions
                ' under which it was added.
                If theContact.Contact.Personal = True Then
                    If Me.theCounters("Personal") <= 0 Then
                        Me.theCounters("Personal") = 0
                    Else
                        Me.theCounters("Personal") = Me.theCounters("Personal") - 1
                    End If
                End If

                If theContact.Contact.Reminder = True Then
                    If Me.theCounters("Reminder") <= 0 Then
                        Me.theCounters("Reminder") = 0
                    Else
                        Me.theCounters("Reminder") = Me.theCounters("Reminder") - 1
                    End If
                End If

                theStep = 3

                '' Remove first and lastname
                If Len(Trim(theContact.Contact.firstName)) > 0 Then
                    ' The blank-name test matches the add path, so a contact whose name was not
                    ' counted does not decrement the counter.
                    If Me.theCounters("Firstname") <= 0 Then
                        Me.theCounters("Firstname") = 0
                    Else

                        Me.theCounters("Firstname") = Me.theCounters("Firstname") - 1
                    End If

                End If

                If Len(Trim(theContact.Contact.lastName)) > 0 Then
                    If Me.theCounters("Lastname") <= 0 Then
                        Me.theCounters("Lastname") = 0
                    Else

                        Me.theCounters("Lastname") = Me.theCounters("Lastname") - 1
                    End If
                End If

                ' remove emails
                If theContact.Contact.Emails IsNot Nothing Then

                    ' For Emails, the check looks at the stored value before subtracting, so 5
                    ' with 2 emails gives 3.
                    If Me.theCounters("Emails") < 0 Then

                        Me.theCounters("Emails") = 0

                    Else

                        Me.theCounters("Emails") = Me.theCounters("Emails") - theContact.Contact.Emails.Count

                    End If

                End If

                ' check for email acceptance
                If theContact.Contact.acceptEmailing = True Then
                    ' Emailing is checked with < 0 rather than <= 0, so a stored 0 is decremented.
                    If Me.theCounters("Emailing") < 0 Then
                        Me.theCounters("Emailing") = 0
                    Else
                        Me.theCounters("Emailing") = Me.theCounters("Emailing") - 1
                    End If
                End If

                '' Remove Web
                If Len(Trim(theContact.Contact.Web)) > 0 Then
                    If Me.theCounters("Web") <= 0 Then
                        Me.theCounters("Web") = 0
                    Else

                        Me.theCounters("Web") = Me.theCounters("Web") - 1
                    End If
                End If

                '' Remove Note counter
                If Len(Trim(theContact.Contact.Notes)) > 0 Then
                    If Me.theCounters("Notes") <= 0 Then
                        Me.theCounters("Notes") = 0
                    Else

                        Me.theCounters("Notes") = Me.theCounters("Notes") - 1
                    End If
                End If

                theStep = 4
                '' Remove Address counter
                If theContact.Contact.Streets IsNot Nothing Then

                    ' Addresses and Phones test the result of the subtraction instead, so 2 stored
                    ' minus 3 streets becomes 0 rather than -1.
                    If Me.theCounters("Addresses") - theContact.Contact.Streets.Count < 0 Then
                        Me.theCounters("Addresses") = 0
                    Else

                        Me.theCounters("Addresses") = Me.theCounters("Addresses") - theContact.Contact.Streets.Count
                    End If
                End If

                ' remove phones
                If theContact.Contact.Phones IsNot Nothing Then
                    ' remove the number of phones

                    If Me.theCounters("Phones") - theContact.Contact.Phones.Count < 0 Then
                        Me.theCounters("Phones") = 0

                    Else

                        Me.theCounters("Phones") = Me.theCounters("Phones") - theContact.Contact.Phones.Count
                    End If
                End If

                theStep = 5
                '' Remove from specific statistic tables

                '' Update rank list
                ModuleStatistic.SubtractRankToStatistic(Me.theCounters, theContact.Contact.Rank)
                ' The rank label is the integer's ToString, the same text the view-based add
                ' passes, so the decrease targets the same row.
                AddressBookMgnt.DecreaseTableMetrics(Me.theMetrics, "Rank", theContact.Contact.Rank.ToString())

                theStep = 6
                ' The same Created and Changed values that were added must be passed here for the
                ' date counters to balance.
                ModuleStatistic.SubstractDateToStatistics(Me.theCounters, theContact.Created, theContact.Changed)
                theStep = 7

                '' Remove Tag counter
                If Len(Trim(theContact.Contact.Tags)) > 0 Then
                    ' Tags follows the same clamp-at-zero rule as Web and Notes.
                    If Me.theCounters("Tags") <= 0 Then
                        Me.theCounters("Tags") = 0
                    Else

                        Me.theCounters("Tags") = Me.theCounters("Tags") - 1
                    End If
                End If

                ' Title is passed unchanged, matching how the add path labels it.
                AddressBookMgnt.DecreaseTableMetrics(Me.theMetrics, "Title", theContact.Contact.Title)
                theStep = 8

                Dim theGenderLabel As String = Nothing

                If (theContact.Contact.Gender >= 0) And (theContact.Contact.Gender <= 4) Then
                    theStep = 81
                    ' The gender label is rebuilt from the code with the same mapping as in
                    ' AddStatistics; an out-of-range code leaves it Nothing.
                    theGenderLabel = LibraryGlobal.LanguageMgnt.GetClassLabel("AddressBook", 10 + theContact.Contact.Gender, Nothing, False)
                End If

                theStep = 9

                AddressBookMgnt.DecreaseTableMetrics(Me.theMetrics, "Gender", theGenderLabel)
                theStep = 10
                If theContact.theCategory IsNot Nothing Then
                    ' The category label is trimmed before the decrease.
                    AddressBookMgnt.DecreaseTableMetrics(Me.theMetrics, "Category", Trim(theContact.theCategory.Category))
                End If

                theStep = 11
                ' Country is upper-cased as in AddStatistics, so the decrease targets the same
                ' label.
                AddressBookMgnt.DecreaseTableMetrics(Me.theMetrics, "Country", UCase(theContact.Contact.GetDefaultStreetValue("Country")))

                SubstractStatistics = True

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- unable to substract Contact statistics from record: " & theStep & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try

        End Function

        ''' <summary>
        ''' Rebuilds all statistics from the stored customer list and then saves the counters. After
        ''' the reset, it sets the customer total to the number of children of the list node and
        ''' feeds each child through the XML overload of AddStatistics. That overload's failures are
        ''' logged but do not stop the loop. Returns the result of XmlSaveStats, or False when the
        ''' list node is missing or anything throws.
        ''' </summary>
        Public Function UpdateStats() As Boolean

            Dim theNode As XmlNode = Nothing
            Dim theCustomer As XmlNode = Nothing

            UpdateStats = False

            Try
                '' Reset counter
                If Me.theCounters Is Nothing Then
                    Me.theCounters = New Dictionary(Of String, Integer)
                End If

                If Me.theCounters Is Nothing Then
                    Exit Function
                End If

                If Me.theCounters.Count > 0 Then
                    Me.theCounters.Clear()
                End If

                ' SetUpStatistics also rebuilds the metric DataSet, so previously accumulated
                ' metric rows are discarded along with the counters.
                Call Me.SetUpStatistics()

                ' get the customer list node
                theNode = Me.GetNode(XmlCustomerPath)

                ' Without the customer list node, nothing is recounted or saved and the counters
                ' stay at their zeroed values.
                If theNode IsNot Nothing Then

                    ' The total is taken from the child count because the XML overload of
                    ' AddStatistics never increments it.
                    Me.theCounters(XmlCustomers) = theNode.ChildNodes.Count

                    For Each theCustomer In theNode.ChildNodes

                        Call Me.AddStatistics(theCustomer)

                    Next

                    '' Updating statistic file
                    UpdateStats = Me.XmlSaveStats

                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- unable to update Contact statistics.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Finally

            End Try

        End Function


        ''' <summary>
        ''' Writes the counter dictionary under /Root/Metrics, creating that node first when it is
        ''' absent. Automatic loading and saving are switched off for the duration, and the caller's
        ''' settings are restored in Finally, so they come back even when the write throws.
        ''' </summary>
        Public Function XmlSaveStats() As Boolean

            Dim isAutoLoading As Boolean = Me.AutoFileLoading
            Dim isAutoSaving As Boolean = Me.AutoFileSaving
            Dim theRootNode As XmlNode = Nothing

            XmlSaveStats = False

            Try
                Me.AutoFileLoading = False
                Me.AutoFileSaving = False


                If isPathExist("/Root/Metrics") = False Then
                    Me.CreateNode("/Root/", "Metrics", Nothing, Nothing)
                End If

                theRootNode = Me.GetNode("/Root/")

                ' The dictionary is pushed under the XmlCustomers name, while XmlReadStats reads
                ' back from the literal path /Root/Metrics/Contacts.
                XmlSaveStats = Me.XmlPushDictionaryList(theRootNode, "/Root/Metrics", Me.theCounters, XmlCustomers)

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- unable to save Contact statistic values: Contacts|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Finally
                Me.AutoFileLoading = isAutoLoading
                Me.AutoFileSaving = isAutoSaving
            End Try

        End Function

        ''' <summary>
        ''' Loads the saved counters into theCounters through XmlSetDictionaryList and returns its
        ''' result, or False when anything throws.
        ''' </summary>
        Public Function XmlReadStats() As Boolean

            XmlReadStats = False

            Try

                XmlReadStats = Me.XmlSetDictionaryList(Me.GetNode("/Root/Metrics/Contacts"), Me.theCounters)

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- unable to read Contact statistic values: Contacts|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try

        End Function


        '
        ' manage metric tables
        '
        Private Function BuildMetricTables(ByRef theDataSet As DataSet) As Boolean

            ' Creates one table per metric type, each with Label and count columns. An existing
            ' table of the same name is removed first, because DataTableCollection.Add rejects
            ' duplicate names, so the method can run again on the same DataSet. Returns False for
            ' a Nothing DataSet.
            BuildMetricTables = False

            Dim theTypes() As String = {"Rank", "Title", "Gender", "Nationality", "Country", "Category"}

            Try

                If theDataSet Is Nothing Then
                    Exit Function
                End If

                For Each theTypeName As String In theTypes

                    If theDataSet.Tables.Contains(theTypeName) Then
                        theDataSet.Tables.Remove(theTypeName)
                    End If

                    Dim theDataTable As New DataTable(theTypeName)

                    If theDataTable IsNot Nothing Then

                        theDataTable.Columns.Add("Label", Type.GetType("System.String"))
                        ' The count column is typed as a string, so any count stored in it is held
                        ' as text.
                        theDataTable.Columns.Add("count", Type.GetType("System.String"))

                        theDataSet.Tables.Add(theDataTable)
                        ' AcceptChanges after each table marks the DataSet as unchanged, so later
                        ' row additions are the only pending changes.
                        theDataSet.AcceptChanges()

                    End If

                Next

                BuildMetricTables = True

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- building Contact metrics tables operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try

        End Function


        ''' <summary>
        ''' Shows the metric tables and counters in a modal ContactMetricDialog, and shows nothing
        ''' when the metric DataSet was never built. The dialog is disposed in Finally, whether
        ''' ShowDialog returns normally or throws.
        ''' </summary>
        Public Sub DisplayMetrics()

            Dim theMetricDialog As ContactMetricDialog = Nothing

            Try
                If Me.theMetrics Is Nothing Then
                    Me.logIt("Unable to display metric contact dialog. Metrics content is empty.", False, False, EventLogEntryType.Information)
                    Exit Sub
                End If

                ' dialog for contact details
                theMetricDialog = New ContactMetricDialog(Me.theMetrics, Me.theCounters, Me.logActivity, False)

                ' check if dialog has been allocated successfully
                If theMetricDialog Is Nothing Then
                    Me.logIt("Unable to allocate metric contact dialog.", False, False, EventLogEntryType.Information)
                    Exit Sub
                End If

                ' ShowDialog blocks until the dialog closes, so the Dispose in Finally runs only
                ' after the user is done with it.
                theMetricDialog.ShowDialog()

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- displaying Contact metrics dialog operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Finally

                If theMetricDialog IsNot Nothing Then
                    theMetricDialog.Dispose()
                End If
                theMetricDialog = Nothing
            End Try

        End Sub

        ''' <summary>
        ''' Loads the contact with the given id from the XML store into a ClassContactView and
        ''' returns a new "Service" ClassCategory copied from its category. Returns Nothing when the
        ''' contact cannot be loaded or has no category; when the copy fails, the new object is
        ''' still returned after the failure is logged.
        ''' </summary>
        Public Function GetCategroriesFromXml(ByVal idContact As Long) As ClassCategoryMgnt.ClassCategory


            Dim theCustomer As ClassContactView = Nothing

            GetCategroriesFromXml = Nothing

            Try
                theCustomer = New ClassContactView(Me.logActivity)

                If theCustomer Is Nothing Then
                    ErrorListMgnt.AddError(Me.InfoLabel & "- unable to allocate new Contact object.|" & idContact, False, False, True, True, TypeOfLog.Error)
                    Exit Function
                End If

                ' set object
                If theCustomer.SetFromXml(Me, idContact, XmlCustomers, 0) = False Then
                    Me.logIt("Unable to access object from Xml Contact values with this Id: " & idContact, False, False, EventLogEntryType.Information)
                    Exit Function
                End If

                If theCustomer.theCategory IsNot Nothing Then

                    GetCategroriesFromXml = New ClassCategoryMgnt.ClassCategory(Me.logActivity, "Service")

                    If GetCategroriesFromXml Is Nothing Then
                        Me.logIt("Unable to allocate category object.", False, False, EventLogEntryType.Information)
                        Exit Function
                    End If

                    ' CopyFrom is called with True and False as its two flags; its failure is only
                    ' logged and does not clear the return value.
                    If GetCategroriesFromXml.CopyFrom(theCustomer.theCategory, True, False) = False Then
                        Me.logIt("Unable to copy category object content from Contact: " & idContact, False, False, EventLogEntryType.Information)
                    End If

                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(Me.InfoLabel & "- getting contact categories list operation failed: " & idContact & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            Finally
                ' The temporary view is released in Finally whatever path the function took.
                theCustomer = Nothing
            End Try

        End Function
    End Class


End Module
