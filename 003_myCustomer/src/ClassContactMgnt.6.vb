' Exports the contact Xml store to a new SQLite file and to CSV. ExportSQLite deletes any existing
' file, creates the schema from a resource script and walks every child of the customer root node.
' For each record that passes the optional category filter, it reloads the full contact with
' GetContact. It then inserts a professional row and a common row, followed by the contact row
' that references both, and finally child rows for celebrations, streets, phones, emails, custom
' fields, links and history. RollbackOpenTransaction closes a BEGIN/INSERT/COMMIT batch that
' failed before its COMMIT. ExportCSV builds a DataSet through GetTable and writes its customers
' table with DataTableToCSV.
Imports System.Collections.Generic
Imports System.Xml
Imports System.IO
Imports System.Linq
Imports System.ComponentModel

Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.VersionMgnt
Imports LibraryGlobal.HistoryView
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryGlobal.ListMgnt
Imports LibraryGlobal.PhoneNumberMgnt
Imports LibraryGlobal.BricksMgnt
Imports LibraryGlobal.ImageDataMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.ClassCategoryMgnt
Imports LibraryGlobal.ThumnailSizeMgnt
Imports LibraryGlobal.BusyMgnt

Partial Public Module ClassContactMgnt
#Region "ContactDB class"
    Partial Public Class ClassContactDB
        Inherits XmlMgnt

#Region "Methods"

        ''' <summary>
        ''' Export Xml and its related files (image and history) to the specified SQLite database file
        ''' </summary>
        ''' <param name="theDBfile">Full path file name of the DB file</param>
        ''' <returns>Integer value, with the number of exported Customer Xml records to SQLite</returns>
        ''' <remarks></remarks>
        Public Function ExportSQLite(ByVal theDBfile As String, Optional ByVal theCategories As List(Of String) = Nothing, Optional ByVal displayProgress As Boolean = True) As Integer
            ' The count grows only when a record reaches the end of the loop body. The Finally
            ' block assigns it as the return value, so a partial count is still returned after an
            ' exception.
            Dim LoopCounter As Integer = 0   ' Default return value 
            Dim DBconnect As SQLite.SQLiteConnection = Nothing
            Dim DBcmd As SQLite.SQLiteCommand = Nothing
            Dim xCustomer As XmlNode = Nothing

            ' Each l...ID is a running primary key for one table, shared by all contacts and
            ' starting at 1. Each is incremented before its insert is attempted, so a failed
            ' insert leaves a gap in that table's ids.
            Dim lProfID As Integer = 0
            Dim lRelatID As Integer = 0
            Dim lCommonId As Integer = 0
            Dim lPhoneID As Integer = 0
            Dim lEmailID As Integer = 0
            Dim lStreetID As Integer = 0
            Dim lCelebrateID As Integer = 0
            Dim lCustomID As Integer = 0
            Dim lLinkID As Integer = 0
            Dim lHistoryID As Integer = 0
            ' Holds the full contact reloaded for the current Xml node; it is replaced on every
            ' iteration.
            Dim theNewContact As ClassContactView = Nothing
            Dim Base64Picture As String = Nothing
            Dim mCustomerAttrib As XmlAttribute = Nothing
            Dim mCustomerId As String = Nothing
            ' TotalRecords, CountRecords and PercentRecords drive the Busy progress text only and
            ' play no part in what gets exported.
            Dim TotalRecords As Integer = 0
            Dim CountRecords As Integer = 0
            Dim PercentRecords As Double = 0
            Dim TextProgress As String = Nothing
            ' Holds the professional id actually stored for the current contact; 0 means no
            ' professional row was written, either because there is none or because its insert
            ' failed.
            Dim NewProf As Integer = 0

            Try
                ' An empty path skips all work, and the function returns 0 without creating or
                ' touching any file.
                If Len(theDBfile) > 0 Then
                    ' Delete file if exists
                    If File.Exists(theDBfile) Then
                        ' Removing the old file means the schema script always runs against an
                        ' empty database. If the file is locked, File.Delete throws, and the outer
                        ' Catch logs the error and returns 0.
                        File.Delete(theDBfile)
                    End If
                    ' SQLite creates the database file when the connection opens and the file is
                    ' missing.
                    DBconnect = New SQLite.SQLiteConnection("Data Source=" & theDBfile)
                    If DBconnect Is Nothing Then
                        ' Error handler
                        AddError(InfoLabel & "- allocating new SQLite access operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.SQL)
                        Exit Try
                    End If
                    DBconnect.Open()

                    ' set the command object
                    DBcmd = New SQLite.SQLiteCommand(DBconnect)
                    If DBcmd Is Nothing Then
                        ' Error handler
                        AddError(InfoLabel & "- creating new SQLite database operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.SQL)
                        Exit Try
                    End If

                    ' Create my content table
                    DBcmd.CommandText = My.Resources.ContactSQLite.ToString
                    ' The schema comes from a resource script. An empty script stops the export
                    ' before any table exists, leaving a freshly created file with no tables.
                    If Len(DBcmd.CommandText) <= 0 Then
                        ' Error handler
                        AddError(InfoLabel & "- building SQLite tables operation failed. DB scheme is empty!" & "|" & theDBfile, False, False, True, True, TypeOfLog.SQL)
                        Exit Try
                    End If
                    ' The whole schema script runs in one ExecuteNonQuery. The INSERT statements
                    ' below use positional VALUES lists, so they rely on the column order the
                    ' script defines.
                    DBcmd.ExecuteNonQuery()

                    ' Open Root node
                    Dim xRoot As XmlNode = GetNode(XmlCustomerPath)
                    ' If no root node is found, the export ends with 0 and the file holds only the
                    ' empty tables.
                    If xRoot Is Nothing Then
                        ' Error handler
                        AddError(InfoLabel & "- opening Xml root node operation failed." & "|" & theDBfile, False, False, True, True, TypeOfLog.SQL)
                        Exit Try
                    End If

                    ' A single ClassCategory instance is reused for every record; SetFromXmlNode
                    ' reloads it from each node before the filter test.
                    Dim theCategory As ClassCategory = New ClassCategory(logActivity, "Service")

                    ' Every child node is counted, including the ones skipped later, so the
                    ' percentage climbs on every node and reaches 100 on the last one.
                    TotalRecords = xRoot.ChildNodes.Count
                    If displayProgress Then
                        ' The label part of the progress text is built once, outside the loop;
                        ' only the percentage changes per node.
                        TextProgress = GetClassTitle(XmlCustomer, False) & " = #" & TotalRecords & ". " & GetClassLabel("AddressBook", 8, Nothing, False) & " "
                    End If

                    ' Check the childnodes
                    For Each xCustomer In xRoot.ChildNodes

                        ' Display progression in the Busy form
                        If displayProgress Then
                            If TotalRecords > 0 Then
                                CountRecords += 1
                                ' Math.Round uses banker's rounding by default. For example, node
                                ' 3 of 8 gives 37.5, which rounds to 38, the even neighbour; node
                                ' 1 of 8 gives 12.5, which rounds to 12.
                                PercentRecords = Math.Round((CountRecords / TotalRecords) * 100, 0)
                                Busy(TextProgress & PercentRecords & "%", True, False)
                            End If
                        End If

                        ' A node without a customer child is logged and skipped. It still counts
                        ' toward progress but not toward the returned total.
                        If xCustomer.SelectSingleNode(XmlCustomer) Is Nothing Then
                            ' Error handler
                            logIt("Unable to get Xml record: " & xCustomer.InnerText, False, False, EventLogEntryType.Information)
                            Continue For
                        Else
                            ' Parse service accesses
                            If theCategory IsNot Nothing Then
                                ' A failed category load is only logged. The filter below still
                                ' runs against whatever CategorySelected holds afterwards.
                                If Not theCategory.SetFromXmlNode(Me, xCustomer) Then
                                    ' Error handler
                                    logIt("Unable to get contact categories list from Xml.", False, False, EventLogEntryType.Information)
                                End If
                            End If

                            ' Filtering applies only when a non-empty list is passed; Nothing or
                            ' an empty list exports every record.
                            If theCategories IsNot Nothing AndAlso theCategories.Count > 0 Then
                                If theCategory Is Nothing Then
                                    ' Error handler
                                    logIt("Unable to compare record categories on empty content: " & xCustomer.InnerText, False, False, EventLogEntryType.Information)
                                    Continue For
                                Else
                                    ' The record is skipped whenever ListContainsList returns
                                    ' False for the requested list against the record's selected
                                    ' categories.
                                    If Not ListContainsList(theCategories, theCategory.CategorySelected) Then
                                        ' Error handler
                                        logIt("SQLite export of the record is stopped. Categories are not authorized: " & ListToString(theCategories, " "), False, False, EventLogEntryType.Information)
                                        Continue For
                                    End If
                                End If
                            End If

                            ' The id attribute is the key GetContact uses to rebuild the full
                            ' contact view, including professional, history and Outlook data.
                            mCustomerAttrib = xCustomer.Attributes.GetNamedItem("id")
                            If mCustomerAttrib Is Nothing Then
                                ' Error handler
                                AddError(InfoLabel & "- current contact record has an empty id!" & "|Unable to export it to SQLite DB.", False, False, True, True, TypeOfLog.SQL)
                                Continue For
                            End If
                            mCustomerId = mCustomerAttrib.InnerText
                            ' CLng throws on an id that is not numeric. No inner Try covers this,
                            ' so the outer Catch ends the whole export and returns the count
                            ' reached so far.
                            theNewContact = GetContact(CLng(mCustomerId))
                            If theNewContact Is Nothing Then
                                ' Error handler
                                AddError(InfoLabel & "- Unable to get Contact content from Xml database." & "|" & mCustomerId, False, False, True, True, TypeOfLog.SQL)
                                Continue For
                            ElseIf theNewContact.Contact Is Nothing Then
                                ' Error handler
                                AddError(InfoLabel & "- Unable to export Contact from an empty content." & "|" & mCustomerId, False, False, True, True, TypeOfLog.SQL)
                                Continue For
                            End If

                            ' Include the Profession datas
                            NewProf = 0
                            ' The professional row is written first because the contact row below
                            ' stores its generated id.
                            If theNewContact.Professional IsNot Nothing Then
                                Try
                                    lProfID += 1
                                    ' BEGIN, INSERT and COMMIT run as one batch. If the INSERT
                                    ' throws, COMMIT never executes and the transaction stays
                                    ' open, which is why the Catch calls RollbackOpenTransaction.
                                    ' Without that call, every later statement on the connection
                                    ' would run inside the dangling transaction.
                                    DBcmd.CommandText = "BEGIN TRANSACTION;" & _
                                                        "INSERT INTO VueProfessional VALUES (@professionalid,@job,@companyname,@company);" & _
                                                        "COMMIT;"
                                    DBcmd.Parameters.AddWithValue("@professionalid", lProfID)
                                    DBcmd.Parameters.AddWithValue("@job", theNewContact.Professional.jobTitle)
                                    DBcmd.Parameters.AddWithValue("@companyname", theNewContact.Professional.CompanyName)
                                    DBcmd.Parameters.AddWithValue("@company", theNewContact.Professional.Company)
                                    DBcmd.ExecuteNonQuery()
                                    ' NewProf is set only after the insert succeeds. For example,
                                    ' if the second professional insert fails, lProfID is already
                                    ' 2; that contact gets professionalid 0, and the next
                                    ' successful insert uses 3.
                                    NewProf = lProfID

                                    ' Relationship rows are inserted after the COMMIT, each as its
                                    ' own autocommit statement, and linked through NewProf. A
                                    ' failure stops the remaining relationships of this contact
                                    ' only, and no rollback is needed because no BEGIN is pending.
                                    If theNewContact.Professional.RelationShip IsNot Nothing Then
                                        If theNewContact.Professional.RelationShip.Count > 0 Then
                                            Try
                                                DBcmd.CommandText = "INSERT INTO VueRelationship VALUES (@id,@professionalid,@contact,@label)"
                                                For Each mRelat In theNewContact.Professional.RelationShip.Keys
                                                    lRelatID += 1
                                                    DBcmd.Parameters.AddWithValue("@id", lRelatID)
                                                    DBcmd.Parameters.AddWithValue("@professionalid", NewProf)
                                                    DBcmd.Parameters.AddWithValue("@contact", mRelat)
                                                    DBcmd.Parameters.AddWithValue("@label", theNewContact.Professional.RelationShip(mRelat))
                                                    DBcmd.ExecuteNonQuery()
                                                Next
                                            Catch ex As Exception
                                                AddError(InfoLabel & "- inserting Relationship data to SQLite operation failed: " & lRelatID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                            End Try
                                        End If
                                    End If
                                Catch ex As Exception
                                    AddError(InfoLabel & "- inserting Professional data to SQLite operation failed: " & lProfID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                    RollbackOpenTransaction(DBconnect)
                                End Try
                            End If

                            ' Insert the record
                            Dim NewCommon As Integer = 0
                            Try
                                ' The common row holds the shared attributes. Its generated id
                                ' becomes the link stored in the contact row, the same way the
                                ' professional id does.
                                lCommonId += 1
                                DBcmd.CommandText = "BEGIN TRANSACTION;" & _
                                                    "INSERT INTO VueCommon VALUES (@commonid,@personal,@reminder,@rank,@tags,@photo,@notes,@hash,@created,@changed,@website,@emailing,@emaildefault,@phonedefault,@categories,@outlookentry,@outlookstore,@outlooksync);" & _
                                                    "COMMIT;"
                                DBcmd.Parameters.AddWithValue("@commonid", lCommonId)
                                ' Booleans are stored as the integers 1 and 0.
                                DBcmd.Parameters.AddWithValue("@personal", If(theNewContact.Contact.Personal, 1, 0))
                                DBcmd.Parameters.AddWithValue("@reminder", If(theNewContact.Contact.Reminder, 1, 0))
                                DBcmd.Parameters.AddWithValue("@rank", theNewContact.Contact.Rank)
                                DBcmd.Parameters.AddWithValue("@tags", theNewContact.Contact.Tags)
                                ' The picture is reset on each record so that a previous contact's
                                ' photo is never written for a contact that has none; a missing
                                ' photo leaves the value Nothing.
                                Base64Picture = Nothing
                                If theNewContact.Contact.Photo IsNot Nothing Then
                                    ' The photo bytes are stored as Base64 text rather than as a
                                    ' binary value.
                                    Base64Picture = Convert.ToBase64String(theNewContact.Contact.Photo, 0, theNewContact.Contact.Photo.Length)
                                End If
                                DBcmd.Parameters.AddWithValue("@photo", Base64Picture)
                                DBcmd.Parameters.AddWithValue("@notes", theNewContact.Contact.Notes)
                                DBcmd.Parameters.AddWithValue("@hash", theNewContact.HashValue)
                                ' ToShortDateString formats with the current culture, so the
                                ' stored date text depends on the machine that runs the export.
                                DBcmd.Parameters.AddWithValue("@created", theNewContact.Created.ToShortDateString)
                                DBcmd.Parameters.AddWithValue("@changed", theNewContact.Changed.ToShortDateString)
                                DBcmd.Parameters.AddWithValue("@website", theNewContact.Contact.Web)
                                DBcmd.Parameters.AddWithValue("@emailing", If(theNewContact.Contact.acceptEmailing, 1, 0))
                                DBcmd.Parameters.AddWithValue("@emaildefault", theNewContact.Contact.GetDefaultEmail(Nothing))
                                DBcmd.Parameters.AddWithValue("@phonedefault", theNewContact.Contact.GetDefaultPhone(Nothing))
                                ' Selected categories are flattened into one string separated by
                                ' ";".
                                DBcmd.Parameters.AddWithValue("@categories", ListToString(theNewContact.theCategory.CategorySelected, ";"))
                                DBcmd.Parameters.AddWithValue("@outlookentry", theNewContact.OutlookEntryID)
                                DBcmd.Parameters.AddWithValue("@outlookstore", theNewContact.OutlookStoreID)
                                DBcmd.Parameters.AddWithValue("@outlooksync", theNewContact.OutlookDateSync)
                                DBcmd.ExecuteNonQuery()
                                ' NewCommon stays 0 when the insert above throws, so the contact
                                ' row then points to common id 0.
                                NewCommon = lCommonId
                            Catch ex As Exception
                                AddError(InfoLabel & "- inserting Common data to SQLite operation failed: " & lCommonId & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                RollbackOpenTransaction(DBconnect)
                            End Try

                            ' Check the Default datas
                            Try
                                ' Load my content table
                                DBcmd.CommandText = "BEGIN TRANSACTION;" & _
                                                    "INSERT INTO TableContact VALUES (@contactid,@gender,@title,@suffixe,@firstname,@secondname,@surname,@lastname,@nationalities,@partner,@celebration,@professionalid,@commonid);" & _
                                                    "COMMIT;"
                                ' The contact row uses the contact's own Id as its key, not a
                                ' counter. It links to the professional and common rows through
                                ' the generated ids, which are 0 when those rows were not written.
                                DBcmd.Parameters.AddWithValue("@contactid", theNewContact.Id)
                                DBcmd.Parameters.AddWithValue("@gender", theNewContact.Contact.Gender)
                                DBcmd.Parameters.AddWithValue("@title", theNewContact.Contact.Title)
                                DBcmd.Parameters.AddWithValue("@suffixe", theNewContact.Contact.suffixeName)
                                DBcmd.Parameters.AddWithValue("@firstname", theNewContact.Contact.firstName)
                                DBcmd.Parameters.AddWithValue("@secondname", theNewContact.Contact.secondFirstName)
                                DBcmd.Parameters.AddWithValue("@surname", theNewContact.Contact.surName)
                                DBcmd.Parameters.AddWithValue("@lastname", theNewContact.Contact.lastName)
                                DBcmd.Parameters.AddWithValue("@nationalities", ListToString(theNewContact.Contact.Nationalities, ";"))
                                DBcmd.Parameters.AddWithValue("@partner", theNewContact.Contact.PartnerName)
                                DBcmd.Parameters.AddWithValue("@celebration", theNewContact.Contact.CelebrationReason)
                                DBcmd.Parameters.AddWithValue("@professionalid", NewProf)
                                DBcmd.Parameters.AddWithValue("@commonid", NewCommon)
                                DBcmd.ExecuteNonQuery()
                            Catch ex As Exception
                                ' A failed contact insert also rolls back its open batch and then
                                ' skips all child rows and the record counter for this contact.
                                ' The professional and common rows already committed for it remain
                                ' in the file.
                                AddError(InfoLabel & "- inserting Contact data to SQLite operation failed: " & theNewContact.Id & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                RollbackOpenTransaction(DBconnect)
                                Continue For
                            End Try

                            ' Check the Celebration datas
                            If theNewContact.Contact.Celebration IsNot Nothing Then
                                If theNewContact.Contact.Celebration.Count > 0 Then
                                    Try
                                        DBcmd.CommandText = "INSERT INTO VueCelebrate VALUES (@id,@contactid,@eventdate,@type)"
                                        ' The celebration dictionary maps the event type, used as
                                        ' key, to its date.
                                        For Each mCele In theNewContact.Contact.Celebration.Keys
                                            lCelebrateID += 1
                                            DBcmd.Parameters.AddWithValue("@id", lCelebrateID)
                                            DBcmd.Parameters.AddWithValue("@contactid", theNewContact.Id)
                                            DBcmd.Parameters.AddWithValue("@eventdate", theNewContact.Contact.Celebration(mCele).ToShortDateString)
                                            DBcmd.Parameters.AddWithValue("@type", mCele)
                                            DBcmd.ExecuteNonQuery()
                                        Next
                                    Catch ex As Exception
                                        AddError(InfoLabel & "- inserting Celebration data to SQLite operation failed: " & lCelebrateID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                    End Try
                                End If
                            End If

                            ' Check the Street address datas
                            If theNewContact.Contact.Streets IsNot Nothing Then
                                If theNewContact.Contact.Streets.Count > 0 Then
                                    Try
                                        DBcmd.CommandText = "INSERT INTO VueStreet VALUES (@id,@contactid,@title,@isdefault,@street,@zip,@city,@stateregion,@country,@other)"
                                        ' Street entries are keyed by their title, which is stored
                                        ' as the title column.
                                        For Each mStreet In theNewContact.Contact.Streets.Keys
                                            lStreetID += 1
                                            DBcmd.Parameters.AddWithValue("@id", lStreetID)
                                            DBcmd.Parameters.AddWithValue("@contactid", theNewContact.Id)
                                            DBcmd.Parameters.AddWithValue("@title", mStreet)
                                            ' The default-address flag is stored as 1 or 0.
                                            DBcmd.Parameters.AddWithValue("@isdefault", If(theNewContact.Contact.Streets(mStreet).defaultStreet, 1, 0))
                                            DBcmd.Parameters.AddWithValue("@street", theNewContact.Contact.Streets(mStreet).Street)
                                            DBcmd.Parameters.AddWithValue("@zip", theNewContact.Contact.Streets(mStreet).Zipcode)
                                            DBcmd.Parameters.AddWithValue("@city", theNewContact.Contact.Streets(mStreet).City)
                                            DBcmd.Parameters.AddWithValue("@stateregion", theNewContact.Contact.Streets(mStreet).State)
                                            DBcmd.Parameters.AddWithValue("@country", theNewContact.Contact.Streets(mStreet).Country)
                                            DBcmd.Parameters.AddWithValue("@other", theNewContact.Contact.Streets(mStreet).otherDetails)
                                            DBcmd.ExecuteNonQuery()
                                        Next
                                    Catch ex As Exception
                                        AddError(InfoLabel & "- inserting Street data to SQLite operation failed: " & lStreetID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                    End Try
                                End If
                            End If

                            ' Check the Phone datas
                            If theNewContact.Contact.Phones IsNot Nothing Then
                                If theNewContact.Contact.Phones.Count > 0 Then
                                    Try
                                        DBcmd.CommandText = "INSERT INTO VuePhone VALUES (@id,@contactid,@phone,@type)"
                                        For Each mPhone In theNewContact.Contact.Phones.Values
                                            ' Phones with an empty number are skipped without
                                            ' consuming an id, so ids stay contiguous for the
                                            ' phones that are written.
                                            If Len(mPhone.aPhone) > 0 Then
                                                lPhoneID += 1
                                                DBcmd.Parameters.AddWithValue("@id", lPhoneID)
                                                DBcmd.Parameters.AddWithValue("@contactid", theNewContact.Id)
                                                DBcmd.Parameters.AddWithValue("@phone", mPhone.aPhone)
                                                DBcmd.Parameters.AddWithValue("@type", mPhone.aType)
                                                DBcmd.ExecuteNonQuery()
                                            End If
                                        Next
                                    Catch ex As Exception
                                        AddError(InfoLabel & "- inserting Phone data to SQLite operation failed: " & lPhoneID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                    End Try
                                End If
                            End If

                            ' Check the Email datas
                            If theNewContact.Contact.Emails IsNot Nothing Then
                                If theNewContact.Contact.Emails.Count > 0 Then
                                    Try
                                        DBcmd.CommandText = "INSERT INTO VueEmail VALUES (@id,@contactid,@email,@type)"
                                        For Each mEmail In theNewContact.Contact.Emails.Values
                                            ' Empty email addresses are skipped in the same way
                                            ' and consume no id.
                                            If Len(mEmail.anEmail) > 0 Then
                                                lEmailID += 1
                                                DBcmd.Parameters.AddWithValue("@id", lEmailID)
                                                DBcmd.Parameters.AddWithValue("@contactid", theNewContact.Id)
                                                DBcmd.Parameters.AddWithValue("@email", mEmail.anEmail)
                                                DBcmd.Parameters.AddWithValue("@type", mEmail.aType)
                                                DBcmd.ExecuteNonQuery()
                                            End If
                                        Next
                                    Catch ex As Exception
                                        AddError(InfoLabel & "- inserting Email data to SQLite operation failed: " & lEmailID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                    End Try
                                End If
                            End If

                            ' Check the Custom datas
                            If theNewContact.Contact.customDetail IsNot Nothing Then
                                If theNewContact.Contact.customDetail.Count > 0 Then
                                    Try
                                        DBcmd.CommandText = "INSERT INTO VueCustom VALUES (@id,@contactid,@title,@content)"
                                        ' Custom fields map a title to its content, one row per
                                        ' key.
                                        For Each mField In theNewContact.Contact.customDetail.Keys
                                            lCustomID += 1
                                            DBcmd.Parameters.AddWithValue("@id", lCustomID)
                                            DBcmd.Parameters.AddWithValue("@contactid", theNewContact.Id)
                                            DBcmd.Parameters.AddWithValue("@title", mField)
                                            DBcmd.Parameters.AddWithValue("@content", theNewContact.Contact.customDetail(mField))
                                            DBcmd.ExecuteNonQuery()
                                        Next
                                    Catch ex As Exception
                                        AddError(InfoLabel & "- inserting Custom data to SQLite operation failed: " & lCustomID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                    End Try
                                End If
                            End If

                            ' Check the Link datas
                            If theNewContact.Contact.externalLinks IsNot Nothing AndAlso theNewContact.Contact.externalLinks.LinkList IsNot Nothing Then
                                ' Both the link container and its LinkList are checked for Nothing
                                ' before counting, because either can be missing.
                                If theNewContact.Contact.externalLinks.LinkList.Count > 0 Then
                                    Try
                                        DBcmd.CommandText = "INSERT INTO VueLink VALUES (@id,@contactid,@created,@type,@category,@link,@parameterlink,@notes,@label)"
                                        For Each mExternal In theNewContact.Contact.externalLinks.LinkList.Values
                                            lLinkID += 1
                                            DBcmd.Parameters.AddWithValue("@id", lLinkID)
                                            DBcmd.Parameters.AddWithValue("@contactid", theNewContact.Id)
                                            DBcmd.Parameters.AddWithValue("@created", mExternal.aDate.ToShortDateString)
                                            DBcmd.Parameters.AddWithValue("@type", mExternal.Type)
                                            DBcmd.Parameters.AddWithValue("@category", mExternal.Category)
                                            DBcmd.Parameters.AddWithValue("@link", mExternal.Data)
                                            DBcmd.Parameters.AddWithValue("@parameterlink", mExternal.Parameters)
                                            DBcmd.Parameters.AddWithValue("@notes", mExternal.Notes)
                                            DBcmd.Parameters.AddWithValue("@label", mExternal.Label)
                                            DBcmd.ExecuteNonQuery()
                                        Next
                                    Catch ex As Exception
                                        AddError(InfoLabel & "- inserting Link data to SQLite operation failed: " & lLinkID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                    End Try
                                End If
                            End If

                            ' Check the History datas
                            If theNewContact.Histories IsNot Nothing AndAlso theNewContact.Histories.HistoryList IsNot Nothing Then
                                ' History entries need both the Histories object and its
                                ' HistoryList; each entry's date is written in short-date text
                                ' like the other dates.
                                If theNewContact.Histories.HistoryList.Count > 0 Then
                                    Try
                                        DBcmd.CommandText = "INSERT INTO VueHistory VALUES (@id,@contactid,@eventdate,@info,@status,@statuslabel)"
                                        For Each mHistory In theNewContact.Histories.HistoryList.Values
                                            lHistoryID += 1
                                            DBcmd.Parameters.AddWithValue("@id", lHistoryID)
                                            DBcmd.Parameters.AddWithValue("@contactid", theNewContact.Id)
                                            DBcmd.Parameters.AddWithValue("@eventdate", mHistory.aDate.ToShortDateString)
                                            DBcmd.Parameters.AddWithValue("@info", mHistory.Information)
                                            DBcmd.Parameters.AddWithValue("@status", mHistory.Status)
                                            DBcmd.Parameters.AddWithValue("@statuslabel", mHistory.StatusLabel)
                                            DBcmd.ExecuteNonQuery()
                                        Next
                                    Catch ex As Exception
                                        AddError(InfoLabel & "- inserting History data to SQLite operation failed: " & lHistoryID & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
                                    End Try
                                End If
                            End If

                            ' Increment the Xml record counter
                            LoopCounter += 1
                        End If
                    Next
                    ' The connection is closed here on success; the Finally block closes it again
                    ' on every path, including errors.
                    DBconnect.Close()
                End If

            Catch ex As Exception
                ' Any exception outside the per-table Try blocks ends the whole export. The
                ' message includes how many records were counted before it.
                AddError(InfoLabel & "- exporting data to SQLite operation failed: #" & LoopCounter & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
            Finally
                ' Assigning the function name inside Finally makes the count the return value on
                ' every path, including after an exception.
                ExportSQLite = LoopCounter
                If DBcmd IsNot Nothing Then
                    DBcmd.Dispose()
                End If
                DBcmd = Nothing
                If DBconnect IsNot Nothing Then
                    DBconnect.Close()
                End If
                DBconnect = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Rolls back the transaction left open by a failed BEGIN/INSERT/COMMIT batch, if any.
        ''' </summary>
        Friend Shared Sub RollbackOpenTransaction(ByVal DBconnect As SQLite.SQLiteConnection)
            ' A ROLLBACK sent when no transaction is open raises an SQLite error. The error is
            ' swallowed here, so it is harmless to call this after any failed insert.
            Try
                ' A separate command is used so that the shared export command's text and
                ' parameters are left untouched.
                Using rbCmd As New SQLite.SQLiteCommand("ROLLBACK;", DBconnect)
                    rbCmd.ExecuteNonQuery()
                End Using
            Catch
                ' No transaction was open
            End Try
        End Sub

        ''' <summary>
        ''' Returns True only when GetTable fills the DataSet and DataTableToCSV reports success. A
        ''' GetTable failure or a logged exception leaves the result False.
        ''' </summary>
        Public Function ExportCSV(ByVal theFile As String, ByVal theSeparator As String, Optional ByVal addHeader As Boolean = True, Optional ByVal addQuote As Boolean = False, Optional ByVal categoriesList As List(Of String) = Nothing) As Boolean
            ExportCSV = False
            Try
                Dim mDataSet As New DataSet

                If mDataSet Is Nothing Then
                    Exit Function
                End If
                ' Get the DataTable list
                If GetTable(mDataSet, False, addHeader, categoriesList, True, False, Nothing, True, True, True) Then
                    ' Only the customers table of the DataSet is written. The header, quote and
                    ' separator options are passed through unchanged, together with a fixed list
                    ' of column names.
                    ExportCSV = LibraryGlobal.DataExport.DataTableToCSV(theFile, mDataSet.Tables(XmlCustomers), addHeader, addQuote, theSeparator, New String() {"id", "hash", "Emailing", "Reminder", "Celebration", "CelebrationReason"})
                End If
            Catch ex As Exception
                ' Error handler
                AddError(InfoLabel & "- exporting CSV operation failed." & "|" & ex.Message, False, False, True, True, TypeOfLog.SQL)
            End Try
        End Function

#End Region

    End Class
#End Region

End Module
