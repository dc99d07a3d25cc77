' Builds in-memory DataTables of contacts from the customer XML tree and keeps them current.
' GetTable walks every child of the customer path, filters each one by category, private flag and
' an optional id set, and passes accepted nodes to SetTableFrom. SetTableFrom fills one contact
' row, hands addresses, phones and custom fields to companion setters, and hashes the row last.
' The parameterless GetTable and UpdateTable share the DisplayTableProcess data set: UpdateTable
' refreshes one existing row in place, and does a full load instead when that set has not been
' created yet. The search entry points turn XML hits into a fresh data set through FormatedSearch,
' and GetTableZipCod fills a separate address-only table.
Imports System.Xml
Imports LibraryGlobal
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.StringMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.ListMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.TableMgnt

Partial Public Module ClassContactMgnt

    Partial Public Class ClassContactDB
        Inherits XmlMgnt

        ''' <summary>
        ''' Writes one contact into ContactsTable, either as a new row or by updating the row whose
        ''' id matches currentID. contactChild is the customer element that holds most fields, and
        ''' mainContact is its enclosing record, which supplies the Professional group. Returns True
        ''' only when every step finished. An exception is logged and gives False, and it can leave
        ''' a partly filled row already in the table, because new rows are added before the text
        ''' fields are set.
        ''' </summary>
        Private Function SetTableFrom(
             ByRef ContactsTable As DataTable,
             ByRef addressesTable As DataTable,
             ByRef phonesTable As DataTable,
             ByRef customsTable As DataTable,
             currentID As String, mainContact As XmlNode, contactChild As XmlNode,
             Optional upCaseCustom As Boolean = True,
             Optional theCategory As ClassCategoryMgnt.ClassCategory = Nothing,
             Optional CategoryList As List(Of String) = Nothing,
             Optional updateRowFromId As Boolean = False,
             Optional formatedDate As Boolean = False) As Boolean
            ' Stays False on every early exit, so callers can tell that no row was completed.
            Dim Cucess As Boolean = False

            Try
                ' Exit Try skips the line that sets Cucess, so missing inputs return False without
                ' logging an error.
                If contactChild Is Nothing Then Exit Try
                If mainContact Is Nothing Then Exit Try
                If ContactsTable Is Nothing Then Exit Try

                Dim newRow As DataRow = Nothing
                Dim curAtt As XmlAttribute = Nothing
                Dim curNode As XmlNode = Nothing

                ' In update mode the row is found by comparing the id column, as text, with
                ' currentID. If no row matches, newRow stays Nothing and the function returns
                ' False instead of inserting a row.
                If updateRowFromId = True Then
                    ' SEARCH IF CONTACT IS ALREADY EXISTING
                    For Each ThisRow As DataRow In ContactsTable.Rows
                        If ThisRow("id").ToString = currentID Then
                            newRow = ThisRow
                            Exit For
                        End If
                    Next
                End If

                If updateRowFromId = False Then
                    ' The new row stays detached until it is added below, after the flag and date
                    ' columns are set.
                    newRow = ContactsTable.NewRow()
                End If

                If newRow Is Nothing Then Exit Try
                ' CLng turns the id text into the column value, for example "42" into 42.
                ' Non-numeric text throws, which reaches the Catch and returns False.
                newRow("id") = CLng(currentID)

                Dim nominatif As String = Nothing
                Dim thisLabel As String = Nothing

                ' Each timestamp starts as the current time, so a missing or unparsable attribute
                ' leaves Now in the column rather than a blank. With formatedDate the column
                ' receives the short-date text instead of a Date value.
                For Each nominatif In {"created", "changed"}
                    newRow(nominatif) = Now
                    curAtt = contactChild.Attributes.GetNamedItem(nominatif)
                    If curAtt IsNot Nothing Then
                        If IsDate(curAtt.InnerText) Then
                            If formatedDate Then
                                newRow(nominatif) = FormatDateTime(CDate(curAtt.InnerText), DateFormat.ShortDate)
                            Else
                                newRow(nominatif) = CDate(curAtt.InnerText)
                            End If

                        End If
                    End If
                Next

                ' Defaults to False, and the attribute text is assigned as it is, so the column's
                ' type does the conversion; text it cannot convert throws into the Catch.
                For Each nominatif In {"Personal", "Reminder"}
                    newRow(nominatif) = False
                    curAtt = contactChild.Attributes.GetNamedItem(nominatif)
                    If curAtt IsNot Nothing Then
                        newRow(nominatif) = curAtt.InnerText
                    End If
                Next nominatif

                ' Gender is an optional column. When it exists it defaults to the None member, and
                ' otherwise it is left untouched.
                If newRow.Table.Columns.Contains("Gender") Then
                    newRow("Gender") = ClassPersonMgnt.GenderType.None
                    curAtt = contactChild.Attributes.GetNamedItem("Gender")
                    If curAtt IsNot Nothing Then newRow("Gender") = curAtt.InnerText
                End If

                ' The row joins the table here, before the text fields are written. The address,
                ' phone and custom setters further down receive this same row object.
                If updateRowFromId = False Then
                    ContactsTable.Rows.Add(newRow)
                End If

                ' STD ALL LABEL TO GET PARAMETERS
                For Each thisLabel In {"Firstname", "Lastname", "Notes", "Web", "Tags", "Nationality"}
                    ' Each field is cleared first, so in update mode a node that has been removed
                    ' from the XML also clears the stale value. Text from nodes that are present
                    ' is trimmed.
                    newRow(thisLabel) = Nothing
                    curNode = contactChild.SelectSingleNode(thisLabel)
                    If curNode IsNot Nothing Then
                        newRow(thisLabel) = Trim(curNode.InnerText)
                    End If

                Next thisLabel

                ' The Title column gates the whole extended-name group. Each member is still
                ' checked on its own, so a table can carry only some of these columns.
                If newRow.Table.Columns.Contains("Title") Then
                    For Each thisLabel In {"Title", "Suffixename", "Secondname", "Surname", "Partner"}
                        If newRow.Table.Columns.Contains(thisLabel) Then

                            newRow(thisLabel) = Nothing
                            curNode = contactChild.SelectSingleNode(thisLabel)
                            If curNode IsNot Nothing Then
                                newRow(thisLabel) = Trim(curNode.InnerText)
                            End If
                        End If

                    Next thisLabel

                End If
                ' PROFESSIONAL GROUPE
                newRow("JobTitle") = Nothing
                newRow("CompanyName") = Nothing
                ' The Professional group is read from the enclosing record (mainContact), not from
                ' the customer element. JobTitle and Company are optional inside it.
                curNode = mainContact.SelectSingleNode("Professional")
                If curNode IsNot Nothing Then
                    If curNode.SelectSingleNode("JobTitle") IsNot Nothing Then
                        newRow("JobTitle") = Trim(curNode.SelectSingleNode("JobTitle").InnerText)
                    End If
                    If curNode.SelectSingleNode("Company") IsNot Nothing Then
                        newRow("CompanyName") = Trim(curNode.SelectSingleNode("Company").InnerText)
                    End If
                End If

                ' STD ALL LABEL TO GET EMAIL
                newRow("Email") = Nothing
                ' The Emailing flag defaults to False and takes the text of the Emails node's
                ' value attribute when that attribute exists.
                newRow("Emailing") = False
                curNode = contactChild.SelectSingleNode("Emails")
                If curNode IsNot Nothing Then
                    curAtt = curNode.Attributes.GetNamedItem("value")
                    If curAtt IsNot Nothing Then
                        newRow("Emailing") = curAtt.InnerText
                    End If

                    Dim theContent As XmlNode = Nothing
                    Dim lastEmail As String = Nothing
                    Dim otherEmail As String = Nothing
                    ' emailNum drives the email choice. With 0 (no Email2 column), each Data
                    ' overwrites Email until a principal-type entry stops the loop, so Email ends
                    ' as the first principal address or, if there is none, the last address. With
                    ' 1, each Data goes to both Email and Email2 while the previous address is
                    ' kept in otherEmail. The value 2 means a principal has been fixed and only
                    ' Email2 still changes.
                    Dim emailNum = 0
                    If newRow.Table.Columns.Contains("Email2") Then
                        emailNum = 1
                    End If

                    For Each thisEmail As XmlNode In curNode.ChildNodes
                        theContent = thisEmail.SelectSingleNode("Data")
                        If theContent IsNot Nothing Then
                            ' Example with Email2 present and entries x (unmatched type), p
                            ' (principal), y (second label): x sets Email and Email2 to x. p sets
                            ' both to p, then its principal type moves emailNum to 2 and restores
                            ' Email2 to x. y writes Email2, then its type ends the loop. The
                            ' result is Email = p and Email2 = y.
                            If emailNum = 1 Then otherEmail = lastEmail
                            lastEmail = Trim(theContent.InnerText)
                            If emailNum <= 1 Then
                                newRow("Email") = Trim(theContent.InnerText)
                            End If
                            If emailNum >= 1 Then
                                newRow("Email2") = Trim(theContent.InnerText)
                            End If
                        End If

                        ' The type is checked after the Data, so the entry whose type ends the
                        ' loop has already written its address.
                        theContent = thisEmail.SelectSingleNode("Type")
                        If theContent IsNot Nothing Then
                            ' A principal match moves state 1 to 2. In state 0 or 2 a principal
                            ' match ends the loop, which keeps the first principal address in
                            ' Email.
                            If StrIn(theContent.InnerText, "PRINCIPAL", True) Or
                            StrIn(theContent.InnerText, GetClassLabel("Email"), True) Then
                                If emailNum = 1 Then
                                    emailNum = 2
                                    newRow("Email2") = otherEmail
                                Else
                                    Exit For
                                End If
                            Else
                                ' The second label is matched as a case-insensitive substring,
                                ' because both sides are upper-cased. Outside state 2 it drops to
                                ' state 0, after which later addresses reach Email only and Email2
                                ' keeps its last value.
                                If InStr(theContent.InnerText.ToUpper, GetClassLabel("Email", 2).ToUpper) > 0 Then
                                    If emailNum = 2 Then
                                        Exit For
                                    End If
                                    emailNum = 0
                                End If
                            End If
                        End If
                    Next
                End If

                ' Rank defaults to 0 and ignores non-numeric text. CInt rounds fractional text, so
                ' "2.6" stores 3.
                newRow("Rank") = 0
                curNode = contactChild.SelectSingleNode("Rank")
                If curNode IsNot Nothing Then
                    If IsNumeric(curNode.InnerText) Then
                        newRow("Rank") = CInt(curNode.InnerText)
                    End If
                End If

                ' TABLE ADDRESSES
                SetTableAddresses(addressesTable,
                    contactChild, newRow, updateRowFromId)

                ' TABLE PHONES
                SetTablePhones(phonesTable,
                    contactChild, newRow, updateRowFromId)

                ' STRING SPECIAL DATAS ID...
                If ContactsTable.Columns.Contains([Enum].GetName(GetType(ClassPersonMgnt.CelebrationType), ClassPersonMgnt.CelebrationType.Birthday)) Then
                    ' STD DATE
                    curNode = contactChild.SelectSingleNode("Celebrations")
                    ' This whole celebrations block runs only when the table has a Birthday
                    ' column. The Mariage, Deadth and Celebration columns are still checked one by
                    ' one below.
                    If curNode IsNot Nothing Then
                        Dim theLabel As String = Nothing
                        Dim theResult As XmlNode = Nothing

                        For Each theCeleb As XmlNode In curNode.ChildNodes
                            theResult = theCeleb.SelectSingleNode("Type")
                            ' Type codes 1, 2, 3 and 5 map to columns. Code 4 and any other number
                            ' skip the entry through Continue For, and non-numeric types are
                            ' ignored.
                            If IsNumeric(theResult.InnerText) Then

                                ' For example, a Type of 2 selects the column named by the Mariage
                                ' enum member, and 5 selects the literal Celebration column.
                                Select Case CInt(theResult.InnerText)
                                    Case 1
                                        theLabel = [Enum].GetName(GetType(ClassPersonMgnt.CelebrationType), ClassPersonMgnt.CelebrationType.Birthday)
                                    Case 2
                                        theLabel = [Enum].GetName(GetType(ClassPersonMgnt.CelebrationType), ClassPersonMgnt.CelebrationType.Mariage)
                                    Case 3
                                        theLabel = [Enum].GetName(GetType(ClassPersonMgnt.CelebrationType), ClassPersonMgnt.CelebrationType.Deadth)
                                    Case 5
                                        theLabel = "Celebration"
                                    Case Else
                                        Continue For
                                End Select
                                If newRow.Table.Columns.Contains(theLabel) Then
                                    newRow(theLabel) = Nothing

                                    theResult = theCeleb.SelectSingleNode("Data")
                                    If theResult IsNot Nothing Then
                                        If IsDate(theResult.InnerText) Then
                                            ' Unlike created and changed, the unformatted case
                                            ' stores the date's ToString, so these columns receive
                                            ' text either way. Data that is not a date leaves the
                                            ' column cleared.
                                            newRow(theLabel) = If(formatedDate,
                                                FormatDateTime(CDate(theResult.InnerText), DateFormat.ShortDate),
                                                CDate(theResult.InnerText).ToString)
                                        End If
                                    End If
                                End If
                            End If
                        Next


                    End If

                    ' The reason text is stored untrimmed and is only considered when the Birthday
                    ' column exists.
                    If newRow.Table.Columns.Contains("CelebrationReason") Then
                        newRow("CelebrationReason") = Nothing
                        curNode = contactChild.SelectSingleNode("CelebrationReason")
                        If curNode IsNot Nothing Then
                            newRow("CelebrationReason") = curNode.InnerText
                        End If

                    End If
                End If

                ' STD DATA TABLE CUSTOMER INIT
                ' CUSTOMER TABLE
                ' UPDATE CUSTOM
                newRow("Category") = Nothing

                ' Category stays cleared when no category object is passed. Categories is filled
                ' with the selected categories joined by "|" only when no CategoryList filter was
                ' given; with a filter list it stays empty.
                If theCategory IsNot Nothing Then
                    newRow("Category") = theCategory.Category

                    If newRow.Table.Columns.Contains("Categories") Then
                        newRow("Categories") = Nothing
                        If CategoryList Is Nothing Then
                            newRow("Categories") = ListToString(theCategory.CategorySelected, "|")
                        End If
                    End If

                End If

                ' Custom fields are written after Category, and upCaseCustom and the update flag
                ' are forwarded unchanged.
                SetTableCustoms(customsTable,
                                contactChild, newRow, upCaseCustom, updateRowFromId)

                ' The names below, together with the row, are passed to RowHashCode to fill the
                ' hash column. This list is rebuilt on every call.
                Dim tableFiledList As New List(Of String)

                If tableFiledList IsNot Nothing Then
                    For Each aField As String In {"id",
                               "hash",
                            "Date",
                            "created",
                            "changed",
                            "Personal",
                            "Reminder",
                            "Notes",
                            "Tags",
                            "Gender",
                             "Title",
                             "Suffixename",
                            "Secondname",
                             "Surname",
                             "Partner",
                             "Nationality",
                            "Email",
                            "Email2",
                            "PhoneMobile",
                            "PhoneOffice",
                            "Rank",
                            "JobTitle",
                            "Company",
                             [Enum].GetName(GetType(ClassPersonMgnt.CelebrationType), ClassPersonMgnt.CelebrationType.Birthday),
                              [Enum].GetName(GetType(ClassPersonMgnt.CelebrationType), ClassPersonMgnt.CelebrationType.Mariage),
                               [Enum].GetName(GetType(ClassPersonMgnt.CelebrationType), ClassPersonMgnt.CelebrationType.Deadth),
                            "Celebration",
                            "CelebrationReason",
                            "Category",
                            "Categories"}
                        tableFiledList.Add(aField)
                    Next

                End If
                ' The hash is computed last, after every setter has run, so it reflects the fully
                ' populated row.
                newRow("hash") = RowHashCode(newRow, tableFiledList)

                Cucess = True
            Catch ex As Exception
                ' The error text carries the exception message, and the function returns False.
                AddError(InfoLabel & "- unable to set the Contact Node to Table." & "|" & ex.Message, , , True)
            End Try

            Return Cucess

        End Function

        ''' <summary>
        ''' Creates the contact, address, phone and custom tables in theDataSet through BuildTable,
        ''' then loads each qualifying contact with SetTableFrom as a new row. onlyThisRecord limits
        ''' loading to the listed ids and also turns off the progress display. Returns True when the
        ''' contacts table ends with at least one row, even if an exception stopped the loop
        ''' partway.
        ''' </summary>
        Public Function GetTable(ByRef theDataSet As DataSet,
                                 Optional upCaseCustom As Boolean = True,
                                 Optional addCaptionColumn As Boolean = False,
                                 Optional CategoryList As List(Of String) = Nothing,
                                Optional addPrivateRecord As Boolean = True,
                                 Optional buildSmallTable As Boolean = False,
                                 Optional onlyThisRecord As SortedSet(Of Long) = Nothing,
                                 Optional displayProgress As Boolean = True,
                                 Optional formatedDate As Boolean = False,
                                 Optional fullView As Boolean = False) As Boolean

            Dim returnValue As Boolean = False

            Dim ContactsTable As DataTable = Nothing
            Dim addressesTable As DataTable = Nothing
            Dim phonesTable As DataTable = Nothing
            Dim customsTable As DataTable = Nothing
            Try

                If theDataSet Is Nothing Then
                    ' The log line appends the fullView flag.
                    logIt("Unable to set contact list to empty destination: " & fullView)
                    Exit Try
                End If

                ' When BuildTable reports failure, nothing is loaded and the result is False.
                If Not BuildTable(theDataSet, ContactsTable, addressesTable, phonesTable, customsTable, addCaptionColumn, CategoryList, buildSmallTable, fullView) Then Exit Try

                Dim mainContactNode As XmlNode = GetNode(XmlCustomerPath)
                If mainContactNode IsNot Nothing Then
                    ' One category object is reused for every contact, and SetFromXmlNode reloads
                    ' it from each contact node. A failed reload is only logged, and the filter
                    ' below still uses whatever the object holds.
                    Dim theCategory As New ClassCategoryMgnt.ClassCategory(logActivity, "Service")

                    Dim curAtt As XmlAttribute = Nothing
                    Dim curNode As XmlNode = Nothing
                    Dim contactID As String = Nothing
                    Dim checkContact As Boolean

                    Dim i As Integer = 0
                    Dim PercentProgress As Double = 0
                    ' The progress total counts every child node, including those later filtered
                    ' out or lacking a customer element.
                    Dim nbProgress As Integer = mainContactNode.ChildNodes.Count
                    Dim ProgressMesg As String = Nothing
                    InitProgressBar(nbProgress)
                    If onlyThisRecord Is Nothing And displayProgress Then
                        ProgressMesg = GetClassTitle(XmlCustomer) & " = #" & nbProgress & ". " & GetClassLabel("AddressBook", 8) & " "
                    End If

                    For Each contactChild As XmlNode In mainContactNode.ChildNodes

                        If onlyThisRecord Is Nothing And displayProgress Then
                            If nbProgress > 0 Then
                                i += 1
                                ' For example, the 3rd of 8 nodes gives 3 / 8 * 100 = 37.5, which
                                ' Math.Round turns into 38 because it rounds halves to even.
                                PercentProgress = Math.Round(i / nbProgress * 100, 0)
                                Busy(ProgressMesg & PercentProgress & "%")
                            End If
                        End If

                        ' Children without a customer element are skipped silently.
                        curNode = contactChild.SelectSingleNode(XmlCustomer)

                        If curNode IsNot Nothing Then

                            ' PRIVATE FILTER
                            If theCategory IsNot Nothing Then
                                If Not theCategory.SetFromXmlNode(Me, contactChild) Then
                                    logIt("Unable to set contact categories from Xml.")
                                End If
                            End If

                            ' A CategoryList that is Nothing or empty accepts every contact.
                            ' Otherwise ListContainsList must accept the filter list against the
                            ' contact's selected categories.
                            checkContact = (CategoryList Is Nothing)
                            If Not checkContact Then

                                If CategoryList.Count <= 0 Then
                                    checkContact = True
                                ElseIf theCategory IsNot Nothing Then
                                    If ListContainsList(CategoryList, theCategory.CategorySelected) Then
                                        checkContact = True

                                    End If
                                End If
                            End If

                            If checkContact Then

                                ' filteringPrivateItem

                                If addPrivateRecord = False Then

                                    ' The Personal flag is read from the customer element. CBool
                                    ' throws on text that is not boolean, and the outer Catch then
                                    ' ends the whole load.
                                    curAtt = curNode.Attributes.GetNamedItem("Personal")
                                    If curAtt IsNot Nothing Then
                                        If CBool(curAtt.InnerText) = True Then
                                            Continue For
                                        End If
                                    End If

                                End If

                                ' The id comes from the outer contact node, and a node without one
                                ' is skipped.
                                curAtt = contactChild.Attributes.GetNamedItem("id")
                                If curAtt IsNot Nothing Then
                                    contactID = curAtt.InnerText
                                    If onlyThisRecord Is Nothing OrElse
                                        onlyThisRecord.Contains(CLng(contactID)) Then
                                        ' The contact node goes in as mainContact and the customer
                                        ' element as contactChild. The update flag is left at
                                        ' False, so every accepted contact is added as a new row,
                                        ' and the returned result is ignored.
                                        SetTableFrom(ContactsTable,
                                                addressesTable,
                                                phonesTable,
                                                customsTable,
                                                contactID, contactChild, curNode, upCaseCustom, theCategory, CategoryList,,
                                                     formatedDate)
                                        If onlyThisRecord IsNot Nothing Then
                                            If Not onlyThisRecord.Contains(CLng(contactID)) Then
                                                onlyThisRecord.Remove(CLng(contactID))
                                            End If

                                            If onlyThisRecord.Count <= 0 Then
                                                Exit For
                                            End If

                                        End If

                                    End If

                                End If
                            End If
                        End If

                    Next

                    ' The counter records the number of child nodes, not the number of rows added.
                    If theCounters IsNot Nothing Then
                        theCounters(XmlCustomers) = mainContactNode.ChildNodes.Count
                    End If
                End If

                ' An empty XML tree, or filters that reject every contact, returns False even
                ' though the tables were built.
                If ContactsTable.Rows.Count > 0 Then

                    returnValue = True

                End If

            Catch ex As Exception
                AddError(InfoLabel & "- unable to set Contact tables." & "|" & ex.Message, , , True)
                ' Rows loaded before the failure are still reported as success.
                If ContactsTable.Rows.Count > 0 Then
                    returnValue = True
                    Exit Try
                End If

            End Try
            Return returnValue

        End Function

        ''' <summary>
        ''' Loads into the shared DisplayTableProcess data set and creates it on first use. Progress
        ''' display keeps its default, while formatedDate and fullView are left False.
        ''' </summary>
        Public Function GetTable(
                                Optional upCaseCustom As Boolean = True,
                                 Optional addCaptionColumn As Boolean = False,
                                 Optional CategoryList As List(Of String) = Nothing,
                                 Optional addPrivateRecord As Boolean = True,
                                 Optional buildSmallTable As Boolean = False,
                                 Optional onlyThisRecord As SortedSet(Of Long) = Nothing) As Boolean

            Dim returnValue As Boolean = False
            Try

                If DisplayTableProcess Is Nothing Then
                    DisplayTableProcess = New DataSet
                End If

                If DisplayTableProcess Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate object Contact tables.")
                    Exit Try
                End If

                ' Returns the inner GetTable result directly from inside the Try.
                Return GetTable(DisplayTableProcess,
                                upCaseCustom,
                                addCaptionColumn,
                                CategoryList,
                                addPrivateRecord,
                                buildSmallTable,
                                onlyThisRecord)

            Catch ex As Exception
                AddError(InfoLabel & "- unable to set object Contact tables." & "|" & ex.Message, , , True)
            End Try
            Return returnValue

        End Function

        ''' <summary>
        ''' Refreshes one contact's row in DisplayTableProcess from its XML. When that set does not
        ''' exist yet, it does a full load with GetTable's defaults instead, and the arguments given
        ''' here are not forwarded.
        ''' </summary>
        Public Function UpdateTable(onlyThisRecord As String,
                                    Optional upCaseCustom As Boolean = False,
            Optional CategoryList As List(Of String) = Nothing) As Boolean

            Dim returnValue As Boolean = False

            Try
                If DisplayTableProcess Is Nothing Then
                    returnValue = GetTable()
                    Exit Try
                End If
                ' The contact is located by its id attribute, and an unknown id returns False.
                Dim contactChild As XmlNode = FindElement(XmlCustomerPath, XmlCustomer, "id", onlyThisRecord)
                If contactChild IsNot Nothing Then

                    Dim theCategory As New ClassCategoryMgnt.ClassCategory(logActivity, "Service")

                    If theCategory IsNot Nothing Then

                        If Not theCategory.SetFromXmlNode(Me, contactChild) Then
                            logIt("Unable to collect contact categories from Xml: " & onlyThisRecord)
                        End If
                    End If

                    ' The tables are fetched by fixed names. A name not found in the set yields
                    ' Nothing, and SetTableFrom then returns False when the contacts table is
                    ' missing.
                    Dim ContactsTable As DataTable = DisplayTableProcess.Tables(XmlCustomers)
                    Dim addressesTable As DataTable = DisplayTableProcess.Tables("Addresses")
                    Dim phonesTable As DataTable = DisplayTableProcess.Tables("Phones")
                    Dim customsTable As DataTable = DisplayTableProcess.Tables("Customs")

                    ' Runs in update mode with unformatted dates, so the existing row changes in
                    ' place. A contact whose row is not in the table, such as one added to the XML
                    ' after the load, returns False and is not inserted.
                    returnValue = SetTableFrom(ContactsTable,
                                         addressesTable,
                                         phonesTable,
                                         customsTable, onlyThisRecord, contactChild, contactChild.SelectSingleNode(XmlCustomer), upCaseCustom, theCategory, CategoryList, True, False)

                End If
            Catch ex As Exception
                AddError(InfoLabel & "- updating Contact tables from object operation failed: " &
                                     onlyThisRecord & "|" & ex.Message, , , True)
            End Try
            Return returnValue

        End Function

        ''' <summary>
        ''' Renames the given table, adds seven string columns and passes each customer element to
        ''' SetTableAddresses with no contact row. Calling it twice on the same table throws on the
        ''' duplicate column names, and the Catch turns that into False.
        ''' </summary>
        Public Function GetTableZipCod(ByRef theData As DataTable) As Boolean
            Dim returnValue As Boolean = False

            Try
                If theData Is Nothing Then Exit Try
                theData.TableName = XmlCustomers

                theData.Columns.Add("Zipcode", Type.GetType("System.String"))
                theData.Columns.Add("City", Type.GetType("System.String"))
                theData.Columns.Add("State", Type.GetType("System.String"))
                theData.Columns.Add("Country", Type.GetType("System.String"))
                theData.Columns.Add("Street", Type.GetType("System.String"))
                theData.Columns.Add("default", Type.GetType("System.String"))

                theData.Columns.Add("id", Type.GetType("System.String"))

                Dim mainContactNode As XmlNode = GetNode(XmlCustomerPath)
                If mainContactNode IsNot Nothing Then
                    For Each contactChild As XmlNode In mainContactNode.ChildNodes
                        SetTableAddresses(theData, contactChild.SelectSingleNode(XmlCustomer), Nothing, False)
                    Next
                    ' Becomes True once the customer root exists, even when no address was
                    ' written.
                    returnValue = True
                End If

            Catch ex As Exception
                AddError(InfoLabel & "- unable to get zip code table from the Contact DB." & "|" & ex.Message, , , True)
            End Try
            Return returnValue

        End Function

        ''' <summary>
        ''' Turns a list of matching XML nodes into a new data set with caption columns, no category
        ''' filter and full tables. Returns Nothing for a null or empty list and on failure.
        ''' </summary>
        Public Function FormatedSearch(searchResult As List(Of XmlNode)) As DataSet
            Dim returnResult As DataSet = Nothing
            Try

                If searchResult Is Nothing Then
                    logIt("No search result.")
                    Exit Try
                End If

                If searchResult.Count <= 0 Then
                    logIt("Empty search result.")
                    Exit Try
                End If

                Dim ContactsTable, addressesTable, phonesTable, customsTable As DataTable

                Dim theResult As New DataSet
                If theResult Is Nothing Then
                    logIt("Unable to allocate table to collect search result.")
                    Exit Try
                End If

                ContactsTable = Nothing : addressesTable = Nothing : phonesTable = Nothing : customsTable = Nothing

                ' The arguments are, in order: caption columns on, no category list, full rather
                ' than small tables, and fullView off.
                If Not BuildTable(theResult, ContactsTable,
                                  addressesTable,
                                  phonesTable,
                                  customsTable, True, Nothing, False, False) Then
                    logIt("Unable to build table to store search result.")
                    Exit Try
                End If

                Dim contactID As XmlAttribute = Nothing
                Dim contactNode As XmlNode = Nothing
                Dim addedIDs As New HashSet(Of String)

                For Each recXml As XmlNode In searchResult

                    If recXml IsNot Nothing Then

                        ' Each hit is mapped to its enclosing customer node, and the id is read
                        ' from that node's parent. Several hits in one contact add it only once.
                        contactNode = GetParentNode(recXml, XmlCustomer)
                        If contactNode IsNot Nothing Then

                            If contactNode.ParentNode IsNot Nothing Then
                                contactID = contactNode.ParentNode.Attributes.GetNamedItem("id")

                                If contactID IsNot Nothing AndAlso addedIDs.Add(contactID.InnerText) Then
                                    ' No category is passed, so Category stays empty. Dates stay
                                    ' unformatted, and each contact is added as a new row.
                                    SetTableFrom(ContactsTable,
                                        addressesTable,
                                        phonesTable,
                                        customsTable,
                                        contactID.InnerText,
                                        contactNode.ParentNode, contactNode, upCaseCustom:=True)

                                End If

                            End If

                        End If
                    End If
                Next

                ' Returned even when no hit led to a contact, giving empty tables rather than
                ' Nothing.
                returnResult = theResult

            Catch ex As Exception
                AddError(InfoLabel & "- formated found Contact data operation failed." & "|" & ex.Message, , , True)
            End Try

            Return returnResult
        End Function

        ''' <summary>
        ''' Runs the search dialog from "/Root/" and formats its hits. It returns Nothing when the
        ''' dialog yields no results.
        ''' </summary>
        Public Function DisplaySearch(Optional addedLabel As String = Nothing) As DataSet
            Dim returnResult As DataSet = Nothing
            Try

                returnResult = FormatedSearch(SearchDialog("/Root/", addedLabel))

            Catch ex As Exception
                AddError(InfoLabel & "- searching formated Contact data from Dialog operation failed." & "|" & ex.Message, , , True)
            End Try

            Return returnResult
        End Function

        Public Function Search(theValue As String,
            Optional upperCase As Boolean = True, Optional wholeText As Boolean = False,
            Optional thePath As String = "/Root/",
                           Optional stopOnFirst As Boolean = True) As DataSet
            Dim returnResult As DataSet = Nothing
            Try

                ' The value is trimmed, and upperCase is passed to SearchInPath negated in the
                ' third position.
                returnResult = FormatedSearch(SearchInPath(Trim(theValue), False, Not upperCase,
                            wholeText, thePath, stopOnFirst))

            Catch ex As Exception
                AddError(InfoLabel & "- searching Contact data operation failed." & "|" & ex.Message, , , True)
            End Try

            Return returnResult
        End Function
    End Class
End Module
