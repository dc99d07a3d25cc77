' Holds the shared constants and entry points of the contact manager. It shows the single main
' address book window, makes every dialog build its labels for the current language, builds
' default category and nationality lists from language labels, and creates and refreshes the
' contact grid. Two module fields are shared state: ProgramMainDir is passed to the main form when
' it is created, and mainForm is reused by ShowAddressBook until it is disposed. Every label
' lookup goes through LanguageMgnt, and most routines stop early or return Nothing when
' LanguageMgnt.currentLanguage is not set, so a language must be loaded first.
' SetDefaultContactTable must build the columns before UpdateContactGridRow can fill a row sized
' to them and check its id cell. Errors are caught and sent to ErrorListMgnt rather than thrown to
' the caller.
Imports LibraryGlobal
Imports LibraryGlobal.GridViewMgnt
Imports LibraryGlobal.LogEventManagement

Partial Public Module AddressBookMgnt

    ''' <summary>
    ''' Class key passed to LanguageMgnt.GetClassLabel throughout this module for the address book's
    ''' own labels, for example index 9 for the busy text and indexes 20 to 25 for the grid headers.
    ''' </summary>
    Public Const XmlAddressBook As String = "AddressBook"

    Public Const XmlAddressBookForm As String = "AddressBookForm"

    Public Const XmlMetrics As String = "Metrics"

    Public Const MainAppClass As String = "ContactManager"
    '--------------------------------------------------
    ' WEB
    '--------------------------------------------------
    Public Const cWebProgramSite As String = "/ContactManager/"
    ''' <summary>
    ''' Page names below are relative to cWebProgramSite; the -EN variants are separate English
    ''' pages rather than a language parameter.
    ''' </summary>
    Public Const cWebSiteFreeware As String = "index.html"
    Public Const cWebProgramSiteEN As String = "index-EN.html"

    ' Pour le lien EN a partir du programme si dictionnaire vide
    Public Const cWebProgramPriceEN As String = "version-EN.html#price"

    Public Const cWebProgramLicence As String = "licence.html"
    Public Const cWebProgramLicense As String = "license.html"
    Public Const cWebProgramExportExcel As String = "invoiceExcel.html"
    Public Const cWebProgramCategory As String = "category.html"
    Public Const cWebProgramOption As String = "option.html"

    Public Const cWebProgramRelease As String = "release.html"
    Public Const cWebProgramReleaseFreeware As String = "release_free.html"

    Public Const cWebProgramHistory As String = "version.html#version"
    Public Const cWebProgramPrice As String = "version.html#price"

    Public Const cWebProgramImportOutlook As String = "importOutlook.html"
    Public Const cWebProgramRestoreDB As String = "restore.html#restore"
    Public Const cWebProgramNetwork As String = "network.html"
    Public Const cWebProgramNetworkEN As String = "network-EN.html"
    Public Const cWebProgramPhoneCampaign As String = "campaign.html"
    Public Const cWebBlogLink As String = "sample-software.example/"

    '--------------------------------------------------
    ' NETWORK
    '--------------------------------------------------
    Public Const NetSERVICE As String = "SERVICE"

    Public Const NetCAM As String = "CAM-"

    Public Const NetADMIN As String = "ADMIN"

    Public Const NetACCESS As String = "ACCESS"

    Public Const NetACCESS_CHECK As String = "ACCESS_CHECK"

    Public Const NetREBOOT As String = "REBOOT"

    Public Const NetFOLDER As String = "FOLDER"

    Public Const NetPORT As String = "PORT"

    Public Const NetTRACE As String = "TRACE"

    Public Const NetBACKUP As String = "BACKUP"

    Public Const NetVALUE As String = "VALUE"

    Public Const NetROLE As String = "ROLE"

    Public Const NetKEY As String = "KEY"

    Public Const NetDB As String = "DB"

    Public Const NetLIST As String = "LIST"

    Public Const NetID As String = "ID"

    Public Const NetRECORD As String = "RECORD"

    ''' <summary>
    ''' Also compared directly with upper-cased grid header text in ContactTableSwitchLanguage, so
    ''' it must stay in upper case to match an English CATEGORY header.
    ''' </summary>
    Public Const NetCATEGORY As String = "CATEGORY"

    Public Const NetDOMAIN As String = "DOMAIN"

    Public Const NetLOGIN As String = "LOGIN"

    Public Const NetSEARCH As String = "SEARCH"

    Public Const NetPROPERTIES As String = "PROPERTIES"

    ''' <summary>
    ''' NetSEP and NetSEP2 differ only in their middle character, so splitting text on one of them
    ''' never splits it on the other.
    ''' </summary>
    Public Const NetSEP As String = "]|["

    Public Const NetSEP2 As String = "]:["

    Public Const NetCONTACT As String = "CONTACT"
    ''' <summary>
    ''' Used as the English COMPANY header name in ContactTableSwitchLanguage, so changing its text
    ''' also changes which headers get renamed there.
    ''' </summary>
    Public Const NetCOMPANY As String = "COMPANY"
    Public Const NetINVOICE As String = "INVOICE"
    Public Const NetPRODUCT As String = "PRODUCT"

    '--------------------------------------------------
    ' HTTP ONLY
    '--------------------------------------------------
    Public Const HttpOk200 As String = "200 OK"
    ''' <summary>
    ''' HttpError is the common prefix of every ERROR string below, so a reply can be tested against
    ''' this prefix whatever its code.
    ''' </summary>
    Public Const HttpError As String = "ERROR "
    Public Const HttpError400 As String = "ERROR 400 BAD REQUEST"
    Public Const HttpError401 As String = "ERROR 401 UNAUTHORIZED"
    Public Const HttpError403 As String = "ERROR 403 FORBIDDEN"
    Public Const HttpError404 As String = "ERROR 404 NOT FOUND"
    Public Const HttpError500 As String = "ERROR 500 INTERNAL SERVER ERROR"
    Public Const HttpError501 As String = "ERROR 501 NOT IMPLEMENTED"

    ' We save the program dir on the current disk
    ' To facilitate USB stick addresses book update
    Public ProgramMainDir As String = Nothing

    '------------------------------------------------------------------------
    ' keep a reference of the mainform
    '------------------------------------------------------------------------
    Public mainForm As AddressBookForm = Nothing

#Region "Address Book Creation: form, load labels"
    '-------------------------------------------------------------
    'ROLE : shows form main address book
    'PARAMS: theDatabase: opens this database if the folder exists
    '-------------------------------------------------------------
    Public Sub ShowAddressBook(Optional theDatabase As String = Nothing, Optional traceActivity As Boolean = False)
        ' Busy is raised before the main form is built. The Finally block pairs it with NotBusy on
        ' every path, including when the constructor throws.
        Try
            BusyMgnt.Busy(Application.ProductName & "...", False, False)

            ' mainForm acts as the single main window. A live instance is shown again rather than
            ' rebuilt, so a second call keeps the same form and whatever database it already has
            ' open.
            If mainForm Is Nothing Then
                ' First use of the Address Book
                ' Create mainform ContactManager
                mainForm = New AddressBookForm(ProgramMainDir, True, traceActivity, False)

            ElseIf mainForm.IsDisposed Then
                ' This is normally not applicable! But, better to be prepared for everything!
                ' Check if the address book form has been disposed, meaning , closed suddenly by the software
                ' While many events could occur in the program! In that case we initiate another mainform!
                mainForm = Nothing
                mainForm = New AddressBookForm(ProgramMainDir, True, traceActivity, False)

            End If

            ' We check if everything was OK
            ' If the program is called again, while still open
            ' Nothing has changed
            If Not (mainForm Is Nothing) Then
                ' Avoids that the form is closed by the user based
                ' on busy values
                BusyMgnt.Busy(Nothing, False, False)

                ' Shows the address book
                mainForm.Show()

                ' Check if we want to open an address book
                If IO.Directory.Exists(theDatabase) Then

                    ' Database exist - so we open it!
                    ' Preventing focus from other windows - this could solve the stack overflow bug
                    Application.DoEvents()

                    ' ContactManager address book opening operation
                    mainForm.OpenDataBase(theDatabase, False)

                End If

            End If

        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- loading Contact Manager configuration operation failed." & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        Finally
            ' Runs after success and failure alike, so the busy state raised at the start is
            ' cleared on every path.
            BusyMgnt.NotBusy(False, False)
        End Try

    End Sub
    '-------------------------------------------------------------
    'ROLE : initializes all messages, tooltiptitles, buttons's names,
    '       preference messages labels
    '       from the Labels database file, depending
    '       on the current language used
    'PARAMS: logActivity: traces the action
    '        recordIt:  saves updates on the Labels database file
    '-------------------------------------------------------------
    Public Sub LoadAllAddressBookLabels(Optional logActivity As Boolean = False, Optional recordIt As Boolean = True)
        ' Each dialog below is created and disposed at once, and no instance is kept. Only what
        ' happens inside the constructors has a lasting effect, and the final WriteToFile saves
        ' the result.
        Try

            ' Without a loaded language, the final WriteToFile would read dataFile on Nothing, so
            ' the whole routine is skipped instead.
            If LanguageMgnt.currentLanguage Is Nothing Then Exit Sub

            ' loads all form messages and labels
            BusyMgnt.Busy("Adding all address book labels...", False, False)

            ' Main form
            Dim trackForm As New AddressBookForm("", logActivity, True, False)
            ' The same pattern repeats for every form below: create, check, Dispose, then clear
            ' the variable. Disposing straight away releases each form's resources before the next
            ' one is built.
            If Not (trackForm Is Nothing) Then
                trackForm.Dispose()
                trackForm = Nothing
            End If

            ' Client list form
            Dim clientForm As New AddressBookProperties(logActivity, True)
            If Not (clientForm Is Nothing) Then
                clientForm.Dispose()
                clientForm = Nothing
            End If

            ' Client dialog form
            Dim ClientDialogForm As New AddressBookClient(Nothing, logActivity, True)
            If Not (ClientDialogForm Is Nothing) Then
                ClientDialogForm.Dispose()
                ClientDialogForm = Nothing
            End If

            ' Campaign
            Dim campaignForm As New AddressBookCampaign(Nothing, Nothing, Nothing, logActivity, True)
            If Not (campaignForm Is Nothing) Then
                campaignForm.Dispose()
                campaignForm = Nothing
            End If

            ' Options
            Dim preferenceForm As New AddressBookOptions(Nothing, True, logActivity, True)
            If Not (preferenceForm Is Nothing) Then
                preferenceForm.Dispose()
                preferenceForm = Nothing
            End If

            ' AddressBookRestore
            Dim restoreForm As New AddressBookRestore(Nothing, Nothing, logActivity, True)
            If Not (restoreForm Is Nothing) Then
                restoreForm.Dispose()
                restoreForm = Nothing
            End If

            ' Products
            Dim ProductDialogForm As ProductDialog = Nothing
            ProductDialogForm = New ProductDialog(Nothing,
                                                  logActivity,
                                                  True,
                                                  Nothing)
            If Not (ProductDialogForm Is Nothing) Then
                ProductDialogForm.Dispose()
                ProductDialogForm = Nothing
            End If

            Dim ProductViewDialogForm As New ProductViewDialog(logActivity, True)
            If Not (ProductViewDialogForm Is Nothing) Then
                ProductViewDialogForm.Dispose()
                ProductViewDialogForm = Nothing
            End If

            Dim ProductMetricDialogForm As New ProductMetricDialog(Nothing, Nothing, logActivity, True)
            If Not (ProductMetricDialogForm Is Nothing) Then
                ProductMetricDialogForm.Dispose()
                ProductMetricDialogForm = Nothing
            End If

            Dim ProspectingDialogForm As ProspectingDialog = Nothing
            ProspectingDialogForm = New ProspectingDialog(Nothing, logActivity, True)
            If Not (ProspectingDialogForm Is Nothing) Then
                ProspectingDialogForm.Dispose()
                ProspectingDialogForm = Nothing
            End If

            ' InvoiceDialog
            Dim InvoiceDialogForm As New InvoiceDialog(logActivity, True, Nothing)
            If Not (InvoiceDialogForm Is Nothing) Then
                InvoiceDialogForm.Dispose()
                InvoiceDialogForm = Nothing
            End If

            'InvoiceMetricDialog
            Dim InvoiceMetricDialogForm As New InvoiceMetricDialog(Nothing, Nothing, logActivity, True)
            If Not (InvoiceMetricDialogForm Is Nothing) Then
                InvoiceMetricDialogForm.Dispose()
                InvoiceMetricDialogForm = Nothing
            End If

            ' InvoiceTemplate
            Dim InvoiceTemplateForm As New InvoiceTemplate(False, logActivity, True, Nothing, Nothing, Nothing)
            If Not (InvoiceTemplateForm Is Nothing) Then
                InvoiceTemplateForm.Dispose()
                InvoiceTemplateForm = Nothing
            End If

            ' CompanyDialog
            Dim CompanyDialogForm As New CompanyDialog(0, Nothing, logActivity, True, Nothing)
            If Not (CompanyDialogForm Is Nothing) Then
                CompanyDialogForm.Dispose()
                CompanyDialogForm = Nothing
            End If

            ' CompanyMetricDialog
            Dim CompanyMetricDialogForm As New CompanyMetricDialog(Nothing, Nothing, logActivity, True)
            If Not (CompanyMetricDialogForm Is Nothing) Then
                CompanyMetricDialogForm.Dispose()
                CompanyMetricDialogForm = Nothing
            End If

            ' ContactDialog
            Dim ContactDialogForm As New ContactDialog(0, Nothing, logActivity, True, Nothing)
            If Not (ContactDialogForm Is Nothing) Then
                ContactDialogForm.Dispose()
                ContactDialogForm = Nothing
            End If

            ' ContactMetricDialog
            Dim ContactMetricDialogForm As New ContactMetricDialog(Nothing, Nothing, logActivity, True)
            If Not (ContactMetricDialogForm Is Nothing) Then
                ContactMetricDialogForm.Dispose()
                ContactMetricDialogForm = Nothing
            End If

            ' ZipCodeDialog
            Dim ZipCodeDialogForm As New ZipCodeDialog(logActivity, True)
            If Not (ZipCodeDialogForm Is Nothing) Then
                ZipCodeDialogForm.Dispose()
                ZipCodeDialogForm = Nothing
            End If

            ' Records all new labels in the xml file
            If recordIt Then
                ' The labels are written once, after every form has been built, so a single save
                ' covers all of them. With recordIt False, nothing is written to the file by this
                ' routine.
                BusyMgnt.Busy("Writing Labels Database: " & LanguageMgnt.currentLanguage.dataFile, False, False)
                LanguageMgnt.currentLanguage.WriteToFile(Nothing, True, False)
            End If

        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- loading address book Messages and Labels operation failed." & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try

    End Sub

#End Region

#Region "Address Book Default Content: Nationality, Categories"

    ''' <summary>
    ''' Builds the nationality list from Contact labels 50 to 70 inclusive, which gives at most 21
    ''' candidates. Blank entries, the literal "unkown" and repeats are dropped, and first-seen
    ''' order is kept. The function returns Nothing, not an empty list, when no language is loaded
    ''' or a lookup throws.
    ''' </summary>
    Public Function GetDefaultNationalities() As List(Of String)
        Dim theNationalities As List(Of String) = Nothing
        Try
            WriteTheLog($"Getting default nationalities...", TypeOfLog.INFO_MESSAGE, False, False)
            If LanguageMgnt.currentLanguage Is Nothing Then
                WriteTheLog($"Stopping to get default nationalities. Language information is not available.", TypeOfLog.INFO_MESSAGE, False, False)
                Return theNationalities
            End If

            Dim thelist As New List(Of String)
            Dim theNation As String
            For i As Integer = 50 To 70
                ' Trim makes labels that differ only by surrounding spaces count as the same entry
                ' in the duplicate check below.
                theNation = Trim(LanguageMgnt.GetClassLabel("Contact", i, Nothing, False))
                ' Example: if label 50 reads "Alpha" and label 51 reads " Alpha ", both trim to
                ' "Alpha". The first is added and the second is skipped by Contains, so "Alpha"
                ' appears once.
                If Len(theNation) > 0 And theNation <> "unkown" Then
                    If Not thelist.Contains(theNation) Then
                        thelist.Add(theNation)
                    End If
                End If
            Next

            ' The list is assigned only after the loop finishes, so an exception midway leaves the
            ' result Nothing rather than a partial list.
            theNationalities = thelist
        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- getting default Contact Nationalities operation failed." & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try

        Return theNationalities
    End Function
    '-------------------------------------------------------------
    ' ROLE: Gets all the default categories defined in the strings file
    '-------------------------------------------------------------
    Public Function GetDefaultContactCategories() As List(Of String)
        ' Applies the same filter as the nationality list, over Contact labels 31 to 38, so it
        ' returns at most eight categories.
        Dim theCategories As List(Of String) = Nothing
        Try
            WriteTheLog($"Getting default Contact categories...", TypeOfLog.INFO_MESSAGE, False, False)
            If LanguageMgnt.currentLanguage Is Nothing Then
                WriteTheLog($"Stopping to get default Contact categories. Language information is not available.", TypeOfLog.INFO_MESSAGE, False, False)
                Return theCategories
            End If

            Dim thelist As New List(Of String)
            Dim theCategory As String
            For i As Integer = 31 To 38
                ' These indexes share the "Contact" class key with the nationality labels; the two
                ' ranges do not overlap, so no label lands in both lists.
                theCategory = Trim(LanguageMgnt.GetClassLabel("Contact", i, Nothing, False))
                If Len(theCategory) > 0 And theCategory <> "unkown" Then
                    If Not thelist.Contains(theCategory) Then
                        thelist.Add(theCategory)
                    End If
                End If
            Next
            ' As with nationalities, an exception in the loop returns Nothing, because this
            ' assignment is never reached.
            theCategories = thelist
        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- getting default Contact Categories operation failed." & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try

        Return theCategories
    End Function
    '-------------------------------------------------------------
    ' ROLE: Gets all the default categories defined in the strings file
    '-------------------------------------------------------------
    Public Function GetDefaultCompanyCategories() As List(Of String)
        ' Unlike the two Contact lists, this one writes no log lines. It reads Company labels 21
        ' to 28, so it returns at most eight entries.
        Dim theCategories As List(Of String) = Nothing
        Try
            If LanguageMgnt.currentLanguage Is Nothing Then Return theCategories

            Dim thelist As New List(Of String)
            Dim theCategory As String
            For i As Integer = 21 To 28
                theCategory = Trim(LanguageMgnt.GetClassLabel("Company", i, Nothing, False))
                If Len(theCategory) > 0 And theCategory <> "unkown" Then
                    If Not thelist.Contains(theCategory) Then
                        thelist.Add(theCategory)
                    End If
                End If
            Next
            theCategories = thelist
        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- getting default Company Categories operation failed." & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try

        Return theCategories
    End Function

    Public Function GetDefaultInvoiceCategories() As List(Of String)
        ' Reads InvoiceDB labels 30 to 40 inclusive, so up to eleven categories, with the same
        ' blank, "unkown" and duplicate filtering.
        Dim theCategories As List(Of String) = Nothing
        Try
            If LanguageMgnt.currentLanguage Is Nothing Then Return theCategories

            Dim thelist As New List(Of String)
            Dim theCategory As String
            ' The loop bounds are inclusive in Visual Basic, so 30 To 40 makes eleven lookups, not
            ' ten.
            For i As Integer = 30 To 40
                theCategory = Trim(LanguageMgnt.GetClassLabel("InvoiceDB", i, Nothing, False))
                If Len(theCategory) > 0 And theCategory <> "unkown" Then
                    If Not thelist.Contains(theCategory) Then
                        thelist.Add(theCategory)
                    End If
                End If
            Next

            theCategories = thelist
        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- getting default Invoice Categories operation failed." & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try

        Return theCategories
    End Function

    Public Function GetDefaultProductCategories() As List(Of String)
        ' Reads Product labels 10 to 16, so up to seven categories. Like the Company and Invoice
        ' lists, it returns Nothing silently when no language is loaded.
        Dim theCategories As List(Of String) = Nothing
        Try
            If LanguageMgnt.currentLanguage Is Nothing Then Return theCategories

            Dim thelist As New List(Of String)
            Dim theCategory As String
            For i As Integer = 10 To 16
                theCategory = Trim(LanguageMgnt.GetClassLabel("Product", i, Nothing, False))
                ' List.Contains compares strings with case sensitivity, so "Tools" and "tools"
                ' would both be kept as separate categories.
                If Len(theCategory) > 0 And theCategory <> "unkown" Then
                    If Not thelist.Contains(theCategory) Then
                        thelist.Add(theCategory)
                    End If
                End If
            Next

            theCategories = thelist
        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- getting default Product Categories operation failed." & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try

        Return theCategories
    End Function

#End Region

#Region "Address Book GridView & DGV Management"
    '-------------------------------------------------------------
    ' ROLE: Updates a GridView from the Datagrid View
    '-------------------------------------------------------------
    Public Function UpdateContactGridRow(ByRef theGrid As DataGridView,
                                        ByRef theRow As DataGridViewRow,
                                        theTables As DataSet,
                                        idContact As String,
                                        Optional addPrivate As Boolean = True) As Boolean
        ' Returns True only when a matching Contacts row has been written into the grid. Every
        ' early exit and every failed step leaves the result False.
        UpdateContactGridRow = False
        Try
            If theGrid Is Nothing Then Exit Function
            If theTables Is Nothing Then Exit Function
            ' Len treats Nothing as length 0, so a missing id also stops the function here.
            If Len(idContact) <= 0 Then Exit Function

            ' theRow is ByRef. When the caller passes Nothing, the row found by id is handed back
            ' to the caller through the same argument.
            If theRow Is Nothing Then
                theRow = GetGridRowContact(theGrid, idContact)
                If theRow Is Nothing Then Exit Function
            End If

            ' tableContact
            BusyMgnt.Busy(LanguageMgnt.GetClassLabel(XmlAddressBook, 9, Nothing, False) & " " & LanguageMgnt.GetClassTitle("Contact", False) & " ...", False, False)

            ' The array has one string slot per grid column, so the filled data lines up with the
            ' columns. With the nine columns built by SetDefaultContactTable, it is data(0 To 8).
            Dim data(0 To theGrid.Columns.Count - 1) As String
            Dim theBackColor As String = Nothing
            Dim theLine As Integer = -1
            ' Scans the Contacts table linearly and stops after the first processed match, so any
            ' later row with the same id is ignored.
            For Each row As DataRow In theTables.Tables("Contacts").Rows
                If row("id").ToString() = idContact Then

                    ' A private contact is skipped when addPrivate is False, and the scan
                    ' continues. If no other row has this id, the result stays False and the grid
                    ' row is left unchanged.
                    If CBool(row("Personal")) And Not addPrivate Then
                        Continue For
                    End If

                    ' Updates the Grid - Default backcolor
                    theBackColor = GetDefaultBackColor(row, theRow)

                    ' We set the content of the data to update
                    If Not SetContactTableRowContent(row, data, theGrid.Columns, theTables) Then
                        ' If the row content cannot be built, the grid row is not touched and the
                        ' function returns False.
                        Exit For
                    End If

                    ' We save the line in the grid
                    theLine = ChangeRowDGV(theRow, data, Nothing)

                    ' Test if addition is OK
                    If theLine >= 0 Then

                        ' Set the back color for the rows when displaying the grid
                        If Len(theBackColor) > 0 Then
                            ' The colour is kept as the decimal text of a 32-bit ARGB integer; for
                            ' example "-65536" is 0xFFFF0000, which gives opaque red. An empty
                            ' string leaves the grid's default colour in place.
                            theGrid.Rows.Item(theLine).DefaultCellStyle.BackColor = Color.FromArgb(CInt(theBackColor))
                        End If

                        ' Sets the contact index for the selected row for usage
                        If theGrid.Rows.Item(theLine).Cells("id").Value.ToString() = idContact Then

                            ' Sets the selected property to true for the row
                            theGrid.Rows.Item(theLine).Selected = True
                            ' The view scrolls only when the row is off screen, so it does not
                            ' jump when the updated row is already visible.
                            If Not theGrid.Rows.Item(theLine).Displayed Then

                                ' we show the row
                                theGrid.FirstDisplayedScrollingRowIndex = theLine
                            End If
                        End If

                        ' Set even when the id cell check above does not match, because the row
                        ' content itself was already written successfully.
                        UpdateContactGridRow = True
                    Else
                        ' ADD ERROR TO THE LOG
                        WriteTheLog("AddressBook- updating contact row operation failed: " & idContact, TypeOfLog.INFO_MESSAGE, False, False)
                    End If

                    Exit For
                End If
            Next

        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- updating Contact GridView operation failed: " & idContact & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try
    End Function
    '-------------------------------------------------------------
    'ROLE: sets the local GridView Column headers
    'PARAMS: theGrid: Grid to display the list of contacts
    '        emptyIt: empties itemsand columns
    '-------------------------------------------------------------
    Public Function SetDefaultContactTable(ByRef theGrid As DataGridView, Optional emptyIt As Boolean = False) As Boolean
        ' Column order is fixed. Six columns come from address book labels 20 to 25, then Tags, id
        ' and hash, which are added with the fourth AddColumn argument set to True, unlike the
        ' first six.
        SetDefaultContactTable = False
        Try
            If theGrid Is Nothing Then Exit Function

            ' Initialisations
            If emptyIt Then
                ' Rows are cleared before columns. With emptyIt False, the existing rows and
                ' columns stay, and AddColumn adds the new columns to them.
                If theGrid.RowCount > 0 Then theGrid.Rows.Clear()
                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()
            End If

            ' Build the new grid
            For i As Integer = 20 To 25
                AddColumn(theGrid,
                          LanguageMgnt.GetClassLabel(XmlAddressBook, i, Nothing, False),
                          Nothing,
                          False,
                          False,
                          DataGridViewContentAlignment.MiddleLeft,
                          False)
            Next

            AddColumn(theGrid,
                      "Tags",
                      Nothing,
                      True,
                      False,
                      DataGridViewContentAlignment.MiddleLeft,
                      False)

            ' UpdateContactGridRow reads Cells("id") to confirm which row it updated, so this
            ' column's name must stay "id".
            AddColumn(theGrid,
                      "id",
                      Nothing,
                      True,
                      False,
                      DataGridViewContentAlignment.MiddleLeft,
                      False)
            AddColumn(theGrid,
                      "hash",
                      Nothing,
                      True,
                      False,
                      DataGridViewContentAlignment.MiddleLeft,
                      False)

            SetDefaultContactTable = True
        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- setting default Contact table operation failed: " & CStr(emptyIt) & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try
    End Function
    '-------------------------------------------------------------
    ' ROLE    : Switches a GridView Table header
    ' PARAMS  : theGrid: Address book Datagrid view to switch
    '-------------------------------------------------------------
    Public Function ContactTableSwitchLanguage(ByRef theGrid As DataGridView) As Boolean
        ' Renames headers in place. Each current header is recognised in whichever language it is
        ' in and replaced with the label for the current language. Headers that match no group are
        ' left unchanged.
        ContactTableSwitchLanguage = False
        Try
            If theGrid Is Nothing Then Exit Function
            If theGrid.ColumnCount <= 0 Then Exit Function

            Dim upString As String
            For Each col As DataGridViewColumn In theGrid.Columns
                ' Headers are upper-cased so that one set of literal candidates matches any
                ' casing; the French and English literals are therefore written in upper case.
                upString = col.HeaderText.ToUpper()
                ' Example: a header "Nom" becomes "NOM", matches this first branch, and is
                ' replaced by address book label 20, the same label SetDefaultContactTable uses
                ' for its first column.
                If upString = "NOM" OrElse upString = "LASTNAME" OrElse upString = LanguageMgnt.GetOptimizedLabel("Lastname", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 20, Nothing, False)

                ElseIf upString = "PRÉNOM" OrElse upString = "FIRSTNAME" OrElse upString = LanguageMgnt.GetOptimizedLabel("Firstname", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 21, Nothing, False)

                ElseIf upString = "FONCTION" OrElse upString = "JOB" OrElse upString = LanguageMgnt.GetOptimizedLabel("JobTitle", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 22, Nothing, False)

                ElseIf upString = "EMAIL" OrElse upString = "MAIL" OrElse upString = LanguageMgnt.GetOptimizedLabel("Email", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 23, Nothing, False)

                ElseIf upString = "TÉLÉPHONE" OrElse upString = "PHONE" OrElse upString = "MAIN PHONE" OrElse upString = LanguageMgnt.GetOptimizedLabel("Phone", True) Then

                    ' The phone group also accepts "MAIN PHONE" as well as the French and English
                    ' names.
                    col.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 24, Nothing, False)

                ElseIf upString = "VILLE" OrElse upString = "CITY" OrElse upString = LanguageMgnt.GetOptimizedLabel("City", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 25, Nothing, False)

                ElseIf upString = "PAYS" OrElse upString = "COUNTRY" OrElse upString = LanguageMgnt.GetOptimizedLabel("Country", True) Then

                    ' Country, nationality, reminder, changed, created, category and tags headers
                    ' use labels outside the 20 to 25 range used by SetDefaultContactTable.
                    ' Several of them come from the Contact class rather than the address book
                    ' class.
                    col.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 29, Nothing, False)

                ElseIf upString = "NATIONALITÉ" OrElse upString = "NATIONALITY" OrElse upString = LanguageMgnt.GetOptimizedLabel("Nationality", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel("Contact", 7, Nothing, False)

                ElseIf upString = "SOCIÉTÉ" OrElse upString = NetCOMPANY OrElse upString = LanguageMgnt.GetOptimizedLabel("CompanyName", True) Then

                    ' NetCOMPANY and NetCATEGORY serve as the English header names here, so these
                    ' branches depend on those constants staying in upper case.
                    col.HeaderText = LanguageMgnt.GetClassLabel(XmlAddressBook, 27, Nothing, False)

                ElseIf upString = "RAPPEL" OrElse upString = "REMINDER" OrElse upString = LanguageMgnt.GetOptimizedLabel("Reminder", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel("Contact", 29, Nothing, False)

                ElseIf upString = "MODIFIÉ" OrElse upString = "CHANGED" OrElse upString = LanguageMgnt.GetOptimizedLabel("changed", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel("Contact", 15, Nothing, False)

                ElseIf upString = "CRÉÉ" OrElse upString = "CRÉÉ LE" OrElse upString = "CREATED" OrElse upString = LanguageMgnt.GetOptimizedLabel("created", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel("Contact", 27, Nothing, False)

                ElseIf upString = "CATÉGORIE" OrElse upString = NetCATEGORY OrElse upString = LanguageMgnt.GetOptimizedLabel("Category", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel("Contact", 30, Nothing, False)

                ElseIf upString = "TAGS" OrElse upString = "Tags" OrElse upString = LanguageMgnt.GetOptimizedLabel("Tags", True) Then

                    col.HeaderText = LanguageMgnt.GetClassLabel("Contact", 47, Nothing, False)

                End If
            Next

            ' True means the loop ran to the end, even if no header was renamed.
            ContactTableSwitchLanguage = True
        Catch ex As Exception
            ' ADD ERROR TO THE ERROR LIST
            ErrorListMgnt.AddError(
                "AddressBook- switching Contact table language operation failed." & "|" & ex.Message,
                        False,
                        False,
                        True,
                        True, TypeOfLog.ERROR_MESSAGE)
        End Try
    End Function

#End Region

End Module
