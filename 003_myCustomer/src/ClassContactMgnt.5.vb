' Shows one contact card in a dialog and stores the result, and bulk-imports contacts from a data
' grid or from an older address_book XML document into the customer XML data. Display builds a
' ContactDialog, fills a ClassContactView from the stored XML with SetFromXml (except for new
' cards), pushes it into the form, and after confirmation reads it back with SetFromWindow. It
' then either deletes the node or stores the contact through the single-contact Import. Both bulk
' importers build one ClassContactView per row or record, pass it to that same Import, and call
' Save once at the end. Statistics are kept in step: AddStatistics runs inside Import, and
' SubstractStatistics runs before an edit or after a delete.
Option Explicit On
Imports System.IO
Imports System.Net.Mail
Imports System.Xml
Imports LibraryTool.Cryptography.SHA
Imports LibraryGlobal
Imports LibraryGlobal.VbGUImgnt
Imports LibraryTool.VbStringTool
Imports LibraryTool.Xmlized
Imports LibraryTool.DiskIO
Imports LibraryTool.VbAssembly
Imports LibraryTool.VbImaging
Imports LibraryOfficeConverter
Imports LibraryTool.VbSpreadSheet
Imports System.Data.SQLite
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Net.WebRequestMethods
Imports LibraryTool.Http
Imports LibraryTool.vCard
Imports LibraryGlobal.XmlDataMgnt
Imports System.Runtime.InteropServices
Imports LibraryTool.VbString
Imports LibraryOfficeConverter.LibOfficeLocation
Imports LibraryTool.VbTime

Partial Public Module ClassContactMgnt

#Region "Spreadsheet management"

    Partial Public Class ClassContactDB
        Inherits XmlDataMgnt.XmlMgnt

        '********************************************************
        ' Purpose   : This function displays a customer card using a
        '              dialog box interface.
        ' Inputs    : idContact = the contact Id to display
        '           : displayType = type of display (delete, edit, duplicate, view)
        '           : theMainDB = pointer to main data base
        '           : displayWindow to true to display
        '           : backgroundColor to customize background color
        '           : acceptNewCategories to true if new categories are accepted
        '           : askBillExchange to return bill exchange document generation
        ' Output    : Return the updated customer Id value if done
        ' Note      : - 
        '********************************************************
        Public Function Display(Optional ByVal idContact As Long = 0,
                                Optional ByVal displayType As displayDialogType = displayDialogType.ADD_CARD,
                                Optional ByRef theMainDB As AddressBookManager = Nothing,
                                Optional ByVal displayWindow As Boolean = True,
                                Optional ByVal backgroundColor As String = Nothing,
                                Optional ByVal acceptNewCategories As Boolean = True,
                                Optional ByRef askBillExchange As String = Nothing) As String
            ' During duplication the marker is appended to the last name of the loaded copy before
            ' it is pushed to the dialog, so a last name "ABC" is shown as "ABC*" and is stored
            ' that way in the new card unless the user edits it.
            Const BEFORE_DUPLICATION_MARKER As String = "*"
            ' Stays Nothing unless an edit, add or duplicate is stored successfully; view, delete,
            ' cancel, hidden-mode failures and every early exit return Nothing.
            Dim customerId As String = Nothing ' return value
            Dim theDialog As ContactDialog = Nothing ' interface used to edit customer
            Dim theContact As ClassContactView = Nothing ' to manage customer data

            Try

                logIt("Displaying contact interface: " & displayType, False, False, EventLogEntryType.Information)

                ' display the customer card
                theDialog = New ContactDialog(idContact, theMainDB, logActivity, , backgroundColor)

                ' to manage null situation
                If theDialog Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new form to display Contact Editor." & "|" &
                               displayType.ToString,
                               True, , True, True)
                    Exit Function
                End If
                ' check against existing categories or not 
                theDialog.acceptNewCategories = acceptNewCategories

                ' update dynamic list of country from zip data
                If theDialog.theZipData IsNot Nothing AndAlso theDialog.theZipData.ZipList IsNot Nothing Then
                    ' Each country is uppercased on the zip item object itself, not on a copy, so
                    ' the zip data keeps the uppercase value after the dialog closes.
                    logIt("Updating zip code list from existing database: " & theDialog.theZipData.ZipList.Count, False, False, EventLogEntryType.Information)
                    Dim theZipItem As ZipCodeMgnt.ClassZipCode = Nothing '  to manage individual zip data structure
                    For Each theZipCode As String In theDialog.theZipData.ZipList.Keys
                        theZipItem = theDialog.theZipData.ZipList(theZipCode)
                        ' update state list for this country
                        If theZipItem IsNot Nothing AndAlso Len(theZipItem.aCountry) > 0 Then
                            ' change Country to upper
                            theZipItem.aCountry = theZipItem.aCountry.ToUpper
                            ' The comparison uses the uppercased and trimmed text, so " france"
                            ' and "FRANCE" give one entry, and a country shared by many zip codes
                            ' is added only once.
                            If Not theDialog.ComboCountry.Items.Contains(Trim(theZipItem.aCountry)) Then
                                theDialog.ComboCountry.Items.Add(Trim(theZipItem.aCountry))
                            End If

                        End If
                    Next
                End If

                ' allocate main object
                theContact = New ClassContactView(logActivity)

                ' A ClassContactView is built for every action; for ADD_CARD it is never loaded
                ' from XML, so PushToWindow fills the form with whatever the constructor sets.
                If theContact Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Contact object." & "|" &
                               displayType.ToString,
                               True, , True, True)
                    Exit Function
                End If

                ' Prepare dialog box to manage different action requests

                Select Case displayType

                    ' Unlike the other cases, duplication passes theContact.Id as a fourth
                    ' argument to SetFromXml, and Created is reset to Now so the copy carries its
                    ' own creation time.
                    Case displayDialogType.DUPLICATE_CARD
                        logIt("Duplicating Contact card.", False, False, EventLogEntryType.Information)
                        If Not theContact.SetFromXml(Me, idContact, XmlCustomers, theContact.Id) Then
                            logIt("Unable to access object from Xml Contact values with this Id: " & idContact, False, False, EventLogEntryType.Information)
                            Exit Function
                        End If


                        theContact.Contact.lastName &= BEFORE_DUPLICATION_MARKER ' add a marker to the original customer
                        theContact.Created = Now

                        ' Complete dialog interface
                        theDialog.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.duplicatedButton)

                    ' VIEW_CARD has no branch in the action Select below, so viewing never writes
                    ' data even if the dialog result is OK.
                    Case displayDialogType.VIEW_CARD

                        If Not theContact.SetFromXml(Me, idContact, XmlCustomers) Then
                            logIt("Unable to view object from Xml Contact values with this Id: " & idContact, False, False, EventLogEntryType.Information)
                            Exit Function
                        End If

                        ' Complete dialog interface
                        theDialog.OK_Button.Visible = False
                        theDialog.Cancel_Button.Text = LanguageMgnt.GetMessage(userMessageID.okButton)

                    ' Delete and edit load the record the same way; only the OK label differs
                    ' here, and the real difference is in the action block after the dialog
                    ' closes.
                    Case displayDialogType.DELETE_CARD

                        If Not theContact.SetFromXml(Me, idContact, XmlCustomers) Then
                            logIt("Unable to set object from Xml Contact values with this Id: " & idContact, False, False, EventLogEntryType.Information)
                            Exit Function
                        End If

                        ' Complete dialog interface
                        theDialog.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.deleteButton)

                    Case displayDialogType.EDIT_CARD

                        If Not theContact.SetFromXml(Me, idContact, XmlCustomers) Then
                            logIt("Unable to set object from Xml Contact values with this Id: " & idContact, False, False, EventLogEntryType.Information)
                            Exit Function
                        End If

                        ' Complete dialog interface
                        theDialog.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.changeButton)

                    Case displayDialogType.ADD_CARD

                        theDialog.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.newButton)

                        ' A fresh selection list is made for new cards; its keys are the values
                        ' (not the keys) of the "Columns" property, each marked True, and a value
                        ' repeated in two columns ends up as one entry.
                        theDialog.customValueList = New Dictionary(Of String, Boolean)
                        ' look for columns property and use it to update columns value
                        Dim theColumns As Dictionary(Of String, String) = GetXmlColumns("Columns")
                        If theColumns IsNot Nothing AndAlso theDialog.customValueList IsNot Nothing Then
                            logIt("Updating columns selection list with custom values.", False, False, EventLogEntryType.Information)
                            For Each value As String In theColumns.Values
                                If Not theDialog.customValueList.ContainsKey(value) Then
                                    theDialog.customValueList.Add(value, True)
                                Else
                                    theDialog.customValueList(value) = True
                                End If
                            Next
                        End If
                        ' update state list for this country
                        theDialog.LoadStateFromCountry(theDialog.ComboCountry.Text)

                End Select

                If theContact IsNot Nothing Then
                    ' PushToWindow must run before ShowDialog so the form opens with the stored
                    ' values; a failure exits before anything is shown.
                    If Not theContact.PushToWindow(theDialog) Then
                        ErrorListMgnt.AddError("Push to Window dialog." & "|" &
                                   "Unable to update Window dialog from Contact values.",
                                   True, , True, True)
                        Exit Function
                    End If

                End If

                ' With displayWindow False the dialog is never shown, and the actions below run
                ' directly on the values PushToWindow placed in the form, which allows a delete or
                ' re-save without user interaction.
                If displayWindow Then

                    theDialog.ShowDialog()

                End If

                ' set return value for bill exchange document generation
                askBillExchange = theDialog.askBillExchange

                ' The Or makes hidden mode behave exactly like a confirmed OK.
                If theDialog.DialogResult = Windows.Forms.DialogResult.OK Or Not displayWindow Then

                    ' Process actions
                    BusyMgnt.Busy(theDialog.Text & ": " & theDialog.OK_Button.Text & "...")

                    ' askBillExchange was copied from the dialog just above; hidden mode
                    ' overwrites it so callers always get Nothing in that mode.
                    If Not displayWindow Then askBillExchange = Nothing

                    Select Case displayType

                        ' Edit removes the record's statistics first and Import adds them back on
                        ' success; on either failure path AddStatistics(GetContact(idContact))
                        ' restores the statistics of the stored record so the counts stay
                        ' balanced.
                        Case displayDialogType.EDIT_CARD

                            ' update values from GUI contents
                            If theContact IsNot Nothing Then
                                logIt("Changing Contact card.", False, False, EventLogEntryType.Information)
                                ' update statistics
                                SubstractStatistics(theContact)

                                If theContact.SetFromWindow(theDialog) Then
                                    If theDialog.customValueList IsNot Nothing Then
                                        'update custom value display
                                        logIt("Exist Contact custom values: use it to update columns view.", False, False, EventLogEntryType.Information)
                                        ' The column selection is written before the contact is
                                        ' imported; if Import then fails, the function exits
                                        ' without calling Save.
                                        SetXmlColumns(theDialog.customValueList, "Columns")
                                    End If

                                    ' Save data into XML file
                                    If Not Import(theContact) Then
                                        AddStatistics(GetContact(idContact))
                                        Exit Function
                                    End If

                                    logIt("Successful of Contact values setting from GUI. Now recording it.", False, False, EventLogEntryType.Information)
                                    ' save modification
                                    Save()
                                    customerId = theContact.Id.ToString
                                Else
                                    ErrorListMgnt.AddError("Set From Window Dialog." & "|" &
                                               "Unable to update Contact values from Window dialog",
                                               True, , True, True)
                                    AddStatistics(GetContact(idContact))
                                    Exit Function
                                End If

                            End If

                        Case displayDialogType.DELETE_CARD

                            If theContact IsNot Nothing Then

                                logIt("Deleting Contact card: " & theContact.Id.ToString, False, False, EventLogEntryType.Information)

                                ' Statistics are removed once the node is deleted. If
                                ' DeleteXmlNode fails, the function exits without Save.
                                If Not theContact.DeleteXmlNode(Me, XmlCustomers) Then Exit Function

                                ' Deletion sets no customerId, so the caller receives Nothing even
                                ' when the delete succeeds.
                                SubstractStatistics(theContact)

                                ' save modification
                                Save()

                            End If

                        ' Add and duplicate share one path: read the window, update the column
                        ' selection, replace a clashing Id, import, then save.
                        Case displayDialogType.ADD_CARD, displayDialogType.DUPLICATE_CARD


                            If theContact IsNot Nothing Then

                                logIt("Adding Contact card: " & theContact.Id, False, False, EventLogEntryType.Information)

                                ' update values from GUI contents
                                If theContact.SetFromWindow(theDialog) Then


                                    If theDialog.customValueList IsNot Nothing Then
                                        'update custom value display
                                        logIt("Exist custom values: use it to update columns view.", False, False, EventLogEntryType.Information)
                                        SetXmlColumns(theDialog.customValueList, "Columns")
                                    End If

                                    ' check customer id: must be unique
                                    If CheckUniqueId(theContact.Id) Then
                                        ' A True result from CheckUniqueId is treated as a clash;
                                        ' GenerateId replaces the Id before Import, so the
                                        ' returned customerId is the new Id, not the one shown in
                                        ' the form.
                                        logIt("Contact Id is not unique: " & theContact.Id, False, False, EventLogEntryType.Information)
                                        theContact.GenerateId()
                                    End If

                                    ' If Import fails nothing is saved here and customerId stays
                                    ' Nothing; only the log written inside Import records the
                                    ' failure.
                                    If Import(theContact) Then
                                        logIt("Successful of Contact values setting from Window interface.", False, False, EventLogEntryType.Information)
                                        ' save modification
                                        Save()
                                        customerId = theContact.Id.ToString
                                    End If

                                End If
                            End If

                    End Select

                End If
            Catch ex As Exception
                ' Exceptions are added to the error list and not rethrown; the function then
                ' returns whatever customerId held, normally Nothing.
                ErrorListMgnt.AddError(InfoLabel & "- displaying Contact operation failed." & "|" & ex.Message, , , True, True)
            Finally
                ' Finally runs on every Exit Function inside the Try as well, so the dialog is
                ' disposed on all paths and no form stays allocated after an early return.
                If theDialog IsNot Nothing Then theDialog.Dispose() : theDialog = Nothing
                theContact = Nothing

            End Try

            Return customerId

        End Function


        '********************************************************
        ' Purpose   : This function imports all Contact information from a datagrid
        '           : and place it into the spreadsheet for storage
        ' Inputs    : theTable = pointer to datagrid to import from
        ' Output    : Return TRUE if successful
        ' Note      : 
        '********************************************************
        Public Function Import(ByVal theTable As DataGridView) As Boolean
            ' Each grid row becomes a ClassContactView through its own Import(row) and is stored
            ' through the single-contact Import; rows are never saved one by one, only once after
            ' the loop.
            Dim theContact As ClassContactView = Nothing ' to manage Contact data
            Import = False

            Try

                If theTable Is Nothing Then Exit Function

                Dim theGridRow As DataGridViewRow
                ' totalRecords is read once and the percentage uses Math.Round with its default
                ' round-half-to-even, so row 1 of 8 (12.5) shows "12%" and row 3 of 8 (37.5) shows
                ' "38%".
                Dim actualRecordCount As Integer = 0, totalRecords As Integer = theTable.Rows.Count
                For Each theGridRow In theTable.Rows
                    ' The check keeps the percentage from dividing by zero.
                    If totalRecords > 0 Then
                        actualRecordCount += 1
                        BusyMgnt.Busy(Math.Round(actualRecordCount / totalRecords * 100, 0) & "% import...")

                    End If

                    ' allocate object
                    theContact = New ClassContactView(logActivity)
                    If theContact Is Nothing Then

                        ErrorListMgnt.AddError(InfoLabel & "- importing data operation failed. " &
                                              "Unable to allocate new Contact object: " & theGridRow.Index,
                                              True, , True, True)

                    Else

                        ' update contact data from spread sheet
                        If theContact.Import(theGridRow) Then

                            ' import Contact card into XML file
                            If Not Import(theContact) Then

                                ' A row that cannot be stored is only logged and a row that the
                                ' contact's Import rejects is skipped silently; the loop continues
                                ' in both cases.
                                logIt("Unsuccessful of imported Contact data to XML file: " & theGridRow.Index, False, False, EventLogEntryType.Information)

                            End If

                        End If

                    End If

                    ' to manage null situation
                    theContact = Nothing

                Next

                ' The busy text changes before the single Save that writes all imported rows.
                BusyMgnt.Busy(LanguageMgnt.GetMessage(58))

                ' save modification
                Save()

                ' True means the loop and Save finished without an exception, not that every row
                ' was stored.
                Import = True

            Catch ex As Exception
                ' An exception stops the loop before Save is reached, and the function returns
                ' False.
                ErrorListMgnt.AddError(InfoLabel & "- importing Contact data from Grid operation failed.|" & ex.Message, , , True, True)
            Finally
                ' reset Contact object
                theContact = Nothing
            End Try


        End Function


        '********************************************************
        ' Purpose   : This function imports all Contact information from a Contact record
        '           : and place it into the spreadsheet for storage
        ' Inputs    : theContact = standard object to import from
        '           : dontDeletePrevious to ask for not deleting other reference links
        ' Output    : Return TRUE if successful
        ' Note      : -
        '********************************************************
        Public Function Import(ByVal theContact As ClassContactView,
                               Optional ByVal dontDeletePrevious As Boolean = False) As Boolean
            ' Does not call Save; Display, Import(DataGridView) and ImportV2 each save after
            ' calling it. A Nothing contact returns False.
            Import = False

            Try
                If theContact Is Nothing Then Exit Function
                ' import Contact card into XML file

                Import = theContact.PushToXml(Me, dontDeletePrevious, XmlCustomers)
                ' The result is PushToXml's result alone; dontDeletePrevious is passed straight
                ' through to it.
                If Import Then

                    ' update statistics
                    If Not AddStatistics(theContact) Then

                        ' A statistics failure is only logged and does not change the True result,
                        ' since the contact is already in the XML data.
                        logIt("Error on updating Contact statistic of imported data.", False, False, EventLogEntryType.Information)

                    End If

                    ' anyway the Contact value has been imported
                Else

                    ' On a failed push no statistics are added, so the counts are not increased
                    ' for a contact that was not stored.
                    logIt("Error on pushing Contact imported values to XML file.", False, False, EventLogEntryType.Information)

                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- importing values from Contact object operation failed.|" & ex.Message, , , True, True)
            End Try


        End Function

        '********************************************************
        ' Purpose   : This subroutine imports all v2 Contact information from a v2 XML Dataset structure;
        '           : and place it into the v3 version for storage
        ' Inputs    : v2XmlDocument = Xml document to import from
        '           : v2Categories to get back the List of new categories
        '           : getId to true to get back Contact Id
        ' Output    : Return TRUE if successful
        ' Note      : 
        '********************************************************
        Public Function ImportV2(ByVal v2XmlData As XmlMgnt,
                                 ByRef v2Categories As List(Of String),
                                 Optional ByVal getId As Boolean = False) As Boolean
            ' Accepts only a document whose root is address_book; each address_record child
            ' becomes a contact, and v2Categories is passed ByRef to every record's ImportV2, so
            ' one list is shared across the whole import.
            Dim count As Integer
            Dim theContact As ClassContactView = Nothing ' to manage Contact data
            ImportV2 = False

            Try

                If v2XmlData Is Nothing Then Exit Function
                If v2XmlData.theXmlDoc Is Nothing Then Exit Function

                ' insure main node exists
                Dim mainNode As XmlNode = v2XmlData.theXmlDoc.SelectSingleNode("address_book")
                If mainNode Is Nothing Then
                    logIt("Unable to import v2 database, main Xml Node does not exist: address_book", , , EventLogEntryType.Information)
                    Exit Function
                End If
                Dim aNode As XmlNode = mainNode.SelectSingleNode("address_book_properties")
                ' If the properties node or its release element is missing, the version check is
                ' skipped entirely and the import goes ahead.
                If aNode IsNot Nothing AndAlso aNode.SelectSingleNode("release") IsNot Nothing Then
                    ' The release is split on dots and read as integers: "2.0.80" passes, "2.0.73"
                    ' fails the third check, "2.1.0" fails the first; a non-numeric part or fewer
                    ' than three parts throws, which the Catch turns into a False result.
                    Dim initialSplit As String() = Split(aNode.SelectSingleNode("release").InnerText, ".")
                    If CInt(initialSplit(0)) <> 2 Or CInt(initialSplit(1)) <> 0 Then
                        logIt("Unable to import database, it's not v2.0", , , EventLogEntryType.Information)
                        Exit Function
                    End If
                    If CInt(initialSplit(2)) < 74 Then
                        logIt("Unable to import v2 database under release 2.0.74", , , EventLogEntryType.Information)
                        Exit Function
                    End If
                End If
                count = 0
                ' Existing Ids are read only once, and only when getId is True; that same
                ' dictionary is passed to CheckUniqueId for every record.
                Dim theIdList As Dictionary(Of String, String) = If(getId, GetXmlIds(), Nothing)

                ' aNode is reused as the loop variable; only children named address_record are
                ' processed, and other children are neither imported nor counted.
                For Each aNode In mainNode.ChildNodes()
                    If aNode.Name = "address_record" Then
                        ' create new customer object from Xml Node
                        Dim aLabel As String = Nothing
                        ' The category attribute is used only for the busy label, so a category "
                        ' Friends " on the third record shows "v2 Import #3 ...Friends".
                        Dim aCategoryAttr As XmlAttribute = CType(aNode.Attributes.GetNamedItem("category"), XmlAttribute)
                        ' display
                        If aCategoryAttr IsNot Nothing Then
                            aLabel = " ..." & Trim(aCategoryAttr.InnerText)
                        End If
                        count += 1
                        ' display
                        BusyMgnt.Busy("v2 Import #" & count & aLabel)

                        ' allocate object
                        theContact = New ClassContactView(logActivity)
                        ' An allocation failure aborts the whole import without Save, so records
                        ' already passed to Import are not saved by this call.
                        If theContact Is Nothing Then

                            ErrorListMgnt.AddError(InfoLabel & "- importing v2 data operation failed. " &
                                              "Unable to allocate new Contact object.",
                                              True, , True, True)
                            Exit Function

                        End If
                        ' update contact data from Xml node
                        If theContact.ImportV2(aNode, v2Categories, getId) Then
                            ' Ids are checked only when getId is True; otherwise the Id set by the
                            ' record's ImportV2 is used as is.
                            If getId Then

                                If CheckUniqueId(theContact.Id, theIdList) Then

                                    theContact.GenerateId()

                                End If

                            End If

                            ' import Contact card into XML file
                            If Not Import(theContact) Then

                                ' A record that fails to store is logged and the loop moves on to
                                ' the next address_record.
                                logIt("Unsuccessful of imported v2 Contact data to XML file.", False, False, EventLogEntryType.Information)

                            End If

                        End If

                    End If

                Next

                BusyMgnt.Busy(LanguageMgnt.GetMessage(58))

                ' save modification
                Save()

                ' True is returned after Save, even if some records failed to import.
                ImportV2 = True

            Catch ex As Exception
                ' Any exception, including a bad release string, is added to the error list and
                ' the function returns False without saving.
                ErrorListMgnt.AddError(InfoLabel & "- importing v2 Contact values from Xml file operation failed." & "|" & ex.Message, , , True, True)
            Finally
                ' reset Contact object
                theContact = Nothing
            End Try


        End Function


    End Class

#End Region

End Module
