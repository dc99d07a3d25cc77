' Loads, deletes and edits invoice records held in the XML database of ClassInvoiceDB, using
' ClassInvoiceView objects filled from the XmlInvoices nodes by Id. GetInvoice and DeleteInvoice
' work on one record at a time. Display builds an InvoiceDialog and fills it according to the
' dialog type, either from the stored record or, for a new invoice, from preferences saved under
' the dialog name. It then shows the dialog and writes the result back through Import and Save.
' Statistics are kept in step: SubstractStatistics runs before a record is removed or replaced,
' and AddStatistics restores them from the stored record when a change fails. After a successful
' save, AddHistoryToRecicient can append a summary entry to the history of the recipient Contact
' or Company and save that database.
Imports LibraryGlobal
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.ListViewMgnt

Partial Public Module InvoiceMgnt

    Partial Public Class ClassInvoiceDB
        Inherits XmlMgnt

        ''' <summary>
        ''' Retreive and create if exist, Invoice object based on its Id
        ''' </summary>
        ''' <param name="idBilling">Id of Invoice to retreive</param>
        ''' <returns>Invoice Object if success, null otherwise</returns>
        Public Function GetInvoice(ByVal idBilling As Long) As ClassInvoiceView

            ' The function result starts as Nothing so that the early exits return no object.
            GetInvoice = Nothing

            Try
                ' The view shares the log activity of this database, and SetFromXml then fills it
                ' from the XmlInvoices node that matches idBilling.
                GetInvoice = New ClassInvoiceView(logActivity)
                If GetInvoice Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new Invoice object. Getting it cancelled: " & idBilling)
                    Exit Function
                End If

                ' When no matching node is found or its values can't be read, the object is
                ' dropped, so callers must test the result for Nothing before using it.
                If Not GetInvoice.SetFromXml(Me, idBilling, XmlInvoices) Then
                    GetInvoice = Nothing
                    logIt("Getting cancelled. Unable to set object from Xml Invoice values with this Id: " & idBilling)
                End If
            Catch ex As Exception
                ' Exceptions are recorded through AddError and not rethrown, so the caller only
                ' sees the returned value.
                AddError(InfoLabel & "- getting Invoice node operation failed: " & idBilling & "|" & ex.Message)
            End Try
        End Function


        ''' <summary>
        ''' Delete Invoice object and save object list
        ''' </summary>
        ''' <param name="idInvoice">Id of Invoice to delete</param>
        ''' <param name="dontSaveDB">if true, then don't save permanently the database</param>
        ''' <returns>True is success, false otherwise</returns>
        Public Function DeleteInvoice(ByVal idInvoice As Long, Optional ByVal dontSaveDB As Boolean = False) As Boolean
            ' resultOK becomes True only after a successful node removal followed by either a
            ' successful Save or a skipped save, and every other path returns False.
            Dim resultOK As Boolean = False

            Try
                ' The full record is loaded first because both the node removal and the statistics
                ' subtraction need the complete object, not only its Id.
                Dim newInvoice As New ClassInvoiceView(logActivity)

                If newInvoice Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new Invoice object. Deletion cancelled.")
                    Exit Function
                End If
                ' Leaving here returns False, since resultOK still holds its initial value.
                If Not newInvoice.SetFromXml(Me, idInvoice, XmlInvoices) Then
                    logIt("Deletion cancelled. Unable to set object from Xml Invoice values with this Id: " & idInvoice)
                    Exit Function
                End If
                ' Statistics are subtracted only when the node was actually removed, so a failed
                ' removal leaves the totals unchanged.
                If newInvoice.DeleteXmlNode(Me, XmlInvoices) Then
                    SubstractStatistics(newInvoice)
                    ' With dontSaveDB True the removal exists only in memory until some later
                    ' Save, which lets several deletions be written with a single save.
                    If dontSaveDB Then
                        resultOK = True
                    Else
                        ' The result then reports whether writing the database succeeded.
                        resultOK = Save()
                    End If
                End If
            Catch ex As Exception
                AddError(InfoLabel & "- deleting Invoice record operation failed: " & idInvoice & "|" & ex.Message)
            End Try
            Return resultOK
        End Function

        ''' <summary>
        ''' Select an Invoice and display it acording a display type to change it with its own dialogBox
        ''' </summary>
        ''' <param name="idBilling">Id of Invoice to display</param>
        ''' <param name="displayType">Type to use to display Invoice dialog box (new, change, remove, duplicate)</param>
        ''' <param name="myMainDatabase">address Book Manager that include main databases</param>
        ''' <param name="displayWindow">if true display dialogbox, else return directly Id</param>
        ''' <param name="backgroundColor">optional background color to setup at startup</param>
        ''' <returns>the Id of a new record or changed record, empty string otherwise</returns>
        Public Function Display(Optional ByVal idBilling As Long = 0, Optional ByVal displayType As VbGUImgnt.displayDialogType = VbGUImgnt.displayDialogType.displayNew, Optional ByVal myMainDatabase As AddressBookManager = Nothing, Optional ByVal displayWindow As Boolean = True, Optional ByVal backgroundColor As String = Nothing, Optional ByVal deliverInfo As String = Nothing) As String
            ' Display is set only by a successful change, new or duplicate import, so the view and
            ' delete paths always return Nothing.
            Display = Nothing
            ' The dialog and the invoice are declared outside the Try so the Finally block can
            ' release them on every exit path.
            Dim theWindow As InvoiceDialog = Nothing
            Dim newInvoice As ClassInvoiceView = Nothing

            Try
                newInvoice = New ClassInvoiceView(logActivity)
                If newInvoice Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new Invoice object to display it." & "|" & displayType.ToString, True)
                    Exit Function
                End If

                ' The dialog receives this invoice database and the main database, so it can reach
                ' contacts and companies, and it starts with the optional background colour.
                theWindow = New InvoiceDialog(Me, myMainDatabase, logActivity, , , , backgroundColor)
                If theWindow Is Nothing Then
                    AddError(InfoLabel & "- unable to allocate new form to display Invoice Editor." & "|" & displayType.ToString, True)
                    Exit Function
                End If

                ' Without myMainDatabase both databases stay Nothing, so the deliverInfo prefill
                ' below is skipped and no recipient history can be written.
                Dim theCustomers As ClassContactMgnt.ClassContactDB = Nothing
                Dim theCompanies As CompanyMgnt.ClassCompanyDB = Nothing
                If myMainDatabase IsNot Nothing Then
                    theWindow.acceptNewCategories = myMainDatabase.AcceptToAddDirectory
                    theCustomers = myMainDatabase.theContacts
                    theCompanies = myMainDatabase.theCompanies
                End If

                ' Setup Dialog button and content related to operation type
                Select Case displayType
                ' Duplicate loads the source record, passing the fresh object's own Id as the
                ' extra argument. It then appends "*" to the title and resets Created, so a title
                ' "Repair" is shown as "Repair*".
                Case VbGUImgnt.displayDialogType.displayDuplicate

                    logIt("Duplicating Invoice card.")
                    If Not newInvoice.SetFromXml(Me, idBilling, XmlInvoices, newInvoice.Id) Then
                        logIt("Unable to access object from Xml Invoice values with this Id: " & idBilling)
                        Exit Function
                    End If
                    newInvoice.Title &= "*"
                    newInvoice.Created = Now
                    theWindow.OK_Button.Text = LanguageMgnt.GetMessage(LanguageMgnt.userMessageID.duplicatedButton)

                ' View hides OK and labels Cancel as OK, so the dialog can only be closed, and no
                ' branch of the second Select handles view, so nothing is written.
                Case VbGUImgnt.displayDialogType.displayView

                    If Not newInvoice.SetFromXml(Me, idBilling, XmlInvoices) Then
                        logIt("Unable to view object from Xml Invoice values with this Id: " & idBilling)
                        Exit Function
                    End If
                    theWindow.OK_Button.Visible = False
                    theWindow.Cancel_Button.Text = LanguageMgnt.GetMessage(LanguageMgnt.userMessageID.okButton)

                ' The record to delete is loaded and shown first, so the user confirms what will
                ' be removed before the OK button does it.
                Case VbGUImgnt.displayDialogType.displayDelete
                    If Not newInvoice.SetFromXml(Me, idBilling, XmlInvoices) Then
                        logIt("Unable to set object from Xml Invoice values with this Id: " & idBilling)
                        Exit Function
                    End If
                    theWindow.OK_Button.Text = LanguageMgnt.GetMessage(LanguageMgnt.userMessageID.deleteButton)

                ' Change loads the stored values into the object, and they are later pushed to the
                ' window for editing.
                Case VbGUImgnt.displayDialogType.displayChange

                    If Not newInvoice.SetFromXml(Me, idBilling, XmlInvoices) Then
                        logIt("Unable to set object from Xml Invoice values with this Id: " & idBilling)
                        Exit Function
                    End If
                    theWindow.OK_Button.Text = LanguageMgnt.GetMessage(LanguageMgnt.userMessageID.changeButton)

                ' A new invoice has no stored record, so its defaults come from preferences saved
                ' under the dialog name.
                Case VbGUImgnt.displayDialogType.displayNew

                    theWindow.OK_Button.Text = LanguageMgnt.GetMessage(LanguageMgnt.userMessageID.newButton)

                    ' initialize Custom list before use
                    theWindow.customValueList = New Dictionary(Of String, Boolean)

                    ' setting default Custom columns if its exist
                    Dim nodeList As Dictionary(Of String, String) = GetXmlColumns("Columns")
                    ' Each column name from the stored "Columns" list is flagged True whether or
                    ' not it is already present, so a name that repeats in the values ends up as
                    ' one key.
                    If nodeList IsNot Nothing AndAlso theWindow.customValueList IsNot Nothing Then
                        For Each columnName As String In nodeList.Values
                            If Not theWindow.customValueList.ContainsKey(columnName) Then
                                theWindow.customValueList.Add(columnName, True)
                            Else
                                theWindow.customValueList.Item(columnName) = True
                            End If
                        Next
                    End If

                    ' setting the default categories using prefereneces
                    If newInvoice.theCategory Is Nothing Then
                        newInvoice.theCategory = New ClassCategoryMgnt.ClassCategory(logActivity, XmlService)
                    End If
                    If newInvoice.theCategory IsNot Nothing Then
                        newInvoice.theCategory.Category = GetPreferences(theWindow.ListInvoiceCategory.Name, newInvoice.theCategory.Category, theWindow.Name)
                        If newInvoice.theCategory.CategorySelected Is Nothing Then newInvoice.theCategory.CategorySelected = New List(Of String)
                        If newInvoice.theCategory.CategorySelected IsNot Nothing Then
                            newInvoice.theCategory.CategorySelected.Add(newInvoice.theCategory.Category)
                        End If
                    End If
                    ' setting the default invoice type using preferences
                    newInvoice.DocumentType = CType(GetPreferences(theWindow.ListInvoiceType.Name, CInt(newInvoice.DocumentType), theWindow.Name), InvoiceType)

                    ' setting the default invoice status using preferences
                    newInvoice.DocumentStatus = CType(GetPreferences(theWindow.ListInvoiceStatus.Name, CInt(newInvoice.DocumentStatus), theWindow.Name), InvoiceStatus)

                    ' setting the default Invoice picture logo if is available
                    If Not GetPreferences(XmlShipper, theWindow.PictureLogo, theWindow.Name) Then
                        logIt("Unable to set default Preferences image of Shipper.")
                    Else
                        If theWindow.PictureLogo.Tag IsNot Nothing Then
                            newInvoice.Photo = Convert.FromBase64String(theWindow.PictureLogo.Tag.ToString)
                        End If
                    End If

                    ' setting the default Shipper address using preferences
                    If Not GetPreferences(theWindow.Name, XmlShipper, theWindow.SetShipper) Then
                        logIt("Unable to set default Preferences address of Shipper.")
                    Else
                        If newInvoice.Addresses Is Nothing Then newInvoice.Addresses = New Dictionary(Of String, ListViewStore)
                        If newInvoice.Addresses IsNot Nothing Then
                            newInvoice.Addresses.Add(XmlShipper, New ListViewStore(theWindow.SetShipper, XmlShipper, logActivity))
                        End If
                    End If

                    ' setting the default Delivry address of Invoice using passed value deliverInfo under the format: directoryId]|[contactId]|[contact or company
                    If Len(deliverInfo) > 0 Then
                        Dim directoryID As String = Nothing
                        Dim delivryTo As String = Split(deliverInfo, "]|[")(1)
                        Select Case delivryTo
                        Case "Contact"
                            If theCustomers IsNot Nothing Then
                                directoryID = Split(deliverInfo, "]|[")(0)
                                If IsNumeric(directoryID) Then
                                    ' PushToListView fills the recipient list with the default
                                    ' address of that entry, and the tag, delivery checkbox and
                                    ' addresses are set only when it succeeds.
                                    If theCustomers.PushToListView(theWindow.SetRecipient, CLng(directoryID), theCustomers.GetDefaultAddress(CLng(directoryID))) Then

                                        ' setting recipient and delivry addresses equal
                                        theWindow.SetRecipient.Tag = directoryID & "]|[]|[Contact"
                                        theWindow.CheckDelivry.Checked = True

                                        ' adding to Invoice listing recipient addresses
                                        If newInvoice.Addresses Is Nothing Then newInvoice.Addresses = New Dictionary(Of String, ListViewStore)
                                        If newInvoice.Addresses IsNot Nothing Then
                                            newInvoice.Addresses.Add(XmlRecipient, New ListViewStore(theWindow.SetRecipient, XmlRecipient, logActivity))
                                            newInvoice.Addresses.Add(XmlDelivry, New ListViewStore(theWindow.SetDelivry, XmlDelivry, logActivity))
                                            ' equalContentThan ties the delivery entry to the
                                            ' recipient key, matching the checked CheckDelivry box
                                            ' that marks both addresses as equal.
                                            newInvoice.Addresses(XmlDelivry).equalContentThan = XmlRecipient
                                        End If
                                    Else
                                        logIt("Unable to set default deliver address of Contact: " & directoryID)
                                    End If
                                End If
                            End If
                        Case "Company"
                            If theCompanies IsNot Nothing Then
                                directoryID = Split(deliverInfo, "]|[")(0)
                                If IsNumeric(directoryID) Then
                                    ' The Company branch repeats the Contact steps against the
                                    ' company database and writes "Company" as the third tag
                                    ' field.
                                    If theCompanies.PushToListView(theWindow.SetRecipient, CLng(directoryID), theCompanies.GetDefaultAddress(CLng(directoryID))) Then

                                        ' setting recipient and delivry addresses equal
                                        theWindow.SetRecipient.Tag = directoryID & "]|[]|[Company"
                                        theWindow.CheckDelivry.Checked = True

                                        ' adding to Invoice listing recipient addresses
                                        If newInvoice.Addresses Is Nothing Then newInvoice.Addresses = New Dictionary(Of String, ListViewStore)
                                        If newInvoice.Addresses IsNot Nothing Then
                                            newInvoice.Addresses.Add(XmlRecipient, New ListViewStore(theWindow.SetRecipient, XmlRecipient, logActivity))
                                            newInvoice.Addresses.Add(XmlDelivry, New ListViewStore(theWindow.SetDelivry, XmlDelivry, logActivity))
                                            newInvoice.Addresses(XmlDelivry).equalContentThan = XmlRecipient
                                        End If
                                    Else
                                        logIt("Unable to set default deliver address of Company: " & directoryID)
                                    End If
                                End If
                            End If

                        End Select

                    End If

                    ' setting the default Customs view list using preferences
                    Dim ListCustom As New Collection
                    ' The preferred custom rows are loaded into DataGridCustom, then copied from
                    ' its two columns into the invoice customDetail.
                    If GetPreferences("Custom", ListCustom, theWindow.Name) Then
                        GridViewMgnt.CollectionToDGV(theWindow.DataGridCustom, ListCustom, True)
                        If Not GridViewMgnt.SetListFromTwoCols(theWindow.DataGridCustom, newInvoice.customDetail) Then
                            logIt("Unable to populate table with default customs list.")
                        End If
                    End If

                    ' setting the default notes using preferences
                    newInvoice.Notes = GetPreferences("Notes", theWindow.TextInformation.Text, theWindow.Name)

                    ' setting the default Product view list using preferences
                    Dim Listing As New Collection
                    ' The preferred product rows fill DataGridProductService, and the grid is then
                    ' copied into the invoice ProductService table.
                    If GetPreferences("Products", Listing, theWindow.Name) Then
                        GridViewMgnt.CollectionToDGV(theWindow.DataGridProductService, Listing, True)
                        If Not GridViewMgnt.SetTableFromGridView(newInvoice.ProductService, theWindow.DataGridProductService, False) Then
                            logIt("Unable to populate table with default product list.")
                        End If
                    End If

                    ' setting the default text Box using preferences

                    For Each textField As TextBox In New TextBox() {theWindow.TextSpecialTaxLabel1, theWindow.TextSpecialTax1, theWindow.TextSpecialTaxLabel2, theWindow.TextSpecialTax2, theWindow.TextSpecialTaxLabel3, theWindow.TextSpecialTax3, theWindow.TextInsurancePercent, theWindow.TextInsuranceAmount, theWindow.TextDelivryCostPercent, theWindow.TextDelivryCostAmount, theWindow.TextDelivryTaxLabel, theWindow.TextDelivryTaxPercent, theWindow.TextOtherCost, theWindow.TextOtherCostPercent, theWindow.TextOtherCostAmount, theWindow.TextDeposit, theWindow.TextDepositPercent, theWindow.TextDepositAmount}
                        textField.Text = GetPreferences(textField.Name, textField.Text, theWindow.Name)
                    Next
                    ' setting the default checkbox using preferences

                    For Each checkField As CheckBox In New CheckBox() {theWindow.CheckSpecialTax1, theWindow.CheckSpecialTax2, theWindow.CheckSpecialTax3, theWindow.CheckSpecialTaxOver, theWindow.CheckInsurance, theWindow.CheckDelivryCost, theWindow.CheckDelivryTax, theWindow.CheckOtherCost, theWindow.CheckDeposit}
                        checkField.Checked = GetPreferences(checkField.Name, checkField.Checked, theWindow.Name)
                    Next

                    ' setting Dialog fields that is mandatory to avoid invalid record message when acces to GUI variables
                    newInvoice.SetFromWindowTax(theWindow)

                End Select

                ' setting window from Invoice variable or from internal default values if new object
                If Not newInvoice.PushToWindow(theWindow) Then
                    AddError("Push Invoice To Window Dialog." & "|" & "Unable to update Window dialog from Invoice values.", True)
                    Exit Function
                End If

                ' displaying window
                If displayWindow Then theWindow.ShowDialog()

                ' wait button pressed
                If theWindow.DialogResult = DialogResult.OK Or Not displayWindow Then

                    ' Busy shows the window title and the action label, for example "Invoice:
                    ' Change...".
                    Busy(theWindow.Text & ": " & theWindow.OK_Button.Text & "...")

                    Select Case displayType
                    Case VbGUImgnt.displayDialogType.displayChange

                        If newInvoice Is Nothing Then Exit Select
                        logIt("Changing Invoice card.")

                        ' first delete stat of old one
                        SubstractStatistics(newInvoice)

                        ' Statistics were already subtracted from the old values, so a failure
                        ' from here on adds back those stored.
                        If newInvoice.SetFromWindow(theWindow) Then
                            If theWindow.customValueList IsNot Nothing Then
                                logIt("Exist Invoice custom values: use it to update columns view.")
                                ' The column choices made in the dialog are stored back under
                                ' "Columns" and become the defaults for the next new invoice.
                                SetXmlColumns(theWindow.customValueList, "Columns")
                            End If
                            ' If the import fails, the record still stored under idBilling is read
                            ' again so that its statistics are added back.
                            If Not Import(newInvoice) Then
                                AddStatistics(GetInvoice(idBilling))
                                Exit Select
                            End If
                            logIt("Successful of Invoice values setting from GUI. Now recording it.")
                            Save()
                            AddHistoryToRecicient(theWindow, theCustomers, theCompanies, theWindow.OK_Button.Text)
                            ' The returned Id is the invoice Id as text; for example, an Id of 17
                            ' returns "17".
                            Display = newInvoice.Id.ToString
                        Else
                            AddError("Set From Window Dialog." & "|" & "Unable to update Invoice values from Window dialog", True)
                            AddStatistics(GetInvoice(idBilling))
                            Exit Select
                        End If

                    Case VbGUImgnt.displayDialogType.displayDelete

                        If newInvoice Is Nothing Then Exit Select
                        logIt("Deleting Invoice card.")
                        ' Deletion stops without changing the statistics when the node can't be
                        ' removed, and the statistics and save happen only after a successful
                        ' removal.
                        If Not newInvoice.DeleteXmlNode(Me, XmlInvoices) Then Exit Select
                        SubstractStatistics(newInvoice)
                        Save()
                        AddHistoryToRecicient(theWindow, theCustomers, theCompanies, theWindow.OK_Button.Text)

                    Case VbGUImgnt.displayDialogType.displayDuplicate, VbGUImgnt.displayDialogType.displayNew

                        ' adding data to existing InvoiceDB
                        If newInvoice Is Nothing Then Exit Select
                        logIt("Adding Invoice card: " & newInvoice.Id)
                        ' New and duplicate records are imported only when the window values were
                        ' read successfully; otherwise the function returns Nothing.
                        If newInvoice.SetFromWindow(theWindow) Then
                            If theWindow.customValueList IsNot Nothing Then SetXmlColumns(theWindow.customValueList, "Columns")
                            ' adding to Invoice listing with an unique Id
                            If CheckUniqueId(newInvoice.Id) Then
                                logIt("Invoice Id is not unique: " & newInvoice.Id)
                                newInvoice.GenerateId()
                            End If

                            If Not Import(newInvoice) Then Exit Select
                            logIt("Successful of Invoice values setting from Window interface.")
                            Save()
                            AddHistoryToRecicient(theWindow, theCustomers, theCompanies, theWindow.OK_Button.Text)

                            Display = newInvoice.Id.ToString

                        End If

                    End Select
                End If

            Catch ex As Exception
                ' Any exception is recorded with the dialog type, and the function returns
                ' whatever Display held when it was raised.
                AddError(InfoLabel & "- displaying Invoice operation failed: " & displayType.ToString & "|" & ex.Message)
            Finally
                ' Finally disposes the dialog on every path, including the early Exit Function
                ' calls, since a dialog shown with ShowDialog is not disposed when it closes.
                If theWindow IsNot Nothing Then theWindow.Dispose()
                theWindow = Nothing
                newInvoice = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Add History section to Contact or Company record referenced in
        ''' </summary>
        ''' <param name="theWindow">window with Invoice information to push in Contact or Company</param>
        ''' <param name="theCustomers">Contact Database to add history</param>
        ''' <param name="theCompanies">Company Database to add history</param>
        ''' <param name="shortLabel">short label to add at the beginning of History content information</param>
        Private Sub AddHistoryToRecicient(ByVal theWindow As InvoiceDialog, ByRef theCustomers As ClassContactMgnt.ClassContactDB, ByRef theCompanies As CompanyMgnt.ClassCompanyDB, Optional shortLabel As String = Nothing)
            Try
                If theWindow Is Nothing Then Exit Sub
                ' History is written only when the add-history button is checked and the recipient
                ' tag was set, either by the deliverInfo prefill or by the dialog.
                If theWindow.ButtonAddHistoRecipient.Checked AndAlso theWindow.SetRecipient.Tag IsNot Nothing Then
                    Dim theContact As String() = Split(theWindow.SetRecipient.Tag.ToString, "]|[")
                    ' The tag must split into at least three fields, and the first must be numeric
                    ' and the second must pass IsDate; otherwise nothing is recorded.
                    If theContact.Count >= 3 Then
                        If Not IsNumeric(theContact(0)) Or Not IsDate(theContact(1)) Then Exit Sub
                        Select Case theContact(2)
                        Case "Contact"
                            If theCustomers Is Nothing Then
                                logIt("Unable to add Invoice information to null Contact DB.")
                                Exit Sub
                            End If
                            ' The recipient is loaded by the numeric Id from the first tag field.
                            ' Its history list is created if absent, so the new entry always has a
                            ' list to go into.
                            Dim theRecipient As ClassContactView = theCustomers.GetContact(CLng(theContact(0)))
                            If theRecipient Is Nothing Then
                                logIt("Unable to allocate Contact object and to push Invoice information.")
                                Exit Sub
                            End If
                            If theRecipient.Histories Is Nothing Then theRecipient.Histories = New HistoryView.ClassHistoryList(logActivity)
                            If theRecipient.Histories Is Nothing Then
                                logIt("Unable to allocate Contact History List object and to push Invoice information. ")
                                Exit Sub
                            End If

                            ' add user define history in Contact
                            Dim newHisto As New HistoryView.ClassHistoryView(logActivity)
                            If newHisto Is Nothing Then Exit Sub
                            newHisto.Status = HistoryView.HistoryStatus.AutoMessage
                            ' The entry text joins the dialog fields. For example, label "Change",
                            ' title "Repair", type "Invoice", status "Paid", ID "F12", total label
                            ' "Total" and total text "1200" give "Change: Repair. Invoice Paid.
                            ' F12. Total 1200. ". Non-numeric total text makes CDec throw, and the
                            ' Catch below logs it.
                            newHisto.Information = (If(Len(shortLabel) > 0, shortLabel & ": ", "")) & theWindow.TextTitle.Text & ". " & theWindow.ListInvoiceType.Text & " " & theWindow.ListInvoiceStatus.Text & ". " & (If(Len(theWindow.TextID.Text) > 0, theWindow.TextID.Text & ". ", "")) & theWindow.LabelTotalTotal.Text & " " & CDec(theWindow.TextTotalTotal.Text).ToString & ". "
                            If theRecipient.Histories.Add(newHisto) Then
                                ' The updated contact replaces its stored record through Import,
                                ' and the contact database is saved only if that succeeds.
                                If Not theCustomers.Import(theRecipient) Then Exit Sub
                                logIt("Successful of Contact values setting from Invoice changing. Now recording it.")
                                theCustomers.Save()
                            Else
                                logIt("Adding Contact history values from Invoice changing operation failed.")
                            End If
                        Case "Company"
                            If theCompanies Is Nothing Then
                                logIt("Unable to add Invoice information to null Company DB.")
                                Exit Sub
                            End If
                            ' The Company branch follows the same steps as Contact, using the
                            ' company database for loading, Import and Save.
                            Dim theRecipient As ClassCompanyView = theCompanies.GetCompany(CLng(theContact(0)))
                            If theRecipient Is Nothing Then
                                logIt("Unable to allocate Company object and to push Invoice information.")
                                Exit Sub
                            End If
                            If theRecipient.Histories Is Nothing Then theRecipient.Histories = New HistoryView.ClassHistoryList(logActivity)
                            If theRecipient.Histories Is Nothing Then
                                logIt("Unable to allocate Company  List object and to push Invoice information.")
                                Exit Sub
                            End If

                            ' add user define history in Company
                            Dim newHisto As New HistoryView.ClassHistoryView(logActivity)
                            If newHisto Is Nothing Then Exit Sub
                            newHisto.Status = HistoryView.HistoryStatus.AutoMessage
                            newHisto.Information = (If(Len(shortLabel) > 0, shortLabel & ": ", "")) & theWindow.TextTitle.Text & ". " & theWindow.ListInvoiceType.Text & " " & theWindow.ListInvoiceStatus.Text & ". " & (If(Len(theWindow.TextID.Text) > 0, theWindow.TextID.Text & ". ", "")) & theWindow.LabelTotalTotal.Text & " " & CDec(theWindow.TextTotalTotal.Text).ToString & ". "
                            If theRecipient.Histories.Add(newHisto) Then
                                ' The company database is saved only when Import of the updated
                                ' company succeeds.
                                If theCompanies.Import(theRecipient) Then
                                    logIt("Successful of Company values setting from Invoice changing. Now recording it.")
                                    theCompanies.Save()

                                End If
                            Else
                                logIt("Adding Company history values from Invoice changing operation failed.")
                            End If

                        End Select
                    End If
                End If
            Catch ex As Exception
                ' Failures while writing history are logged only, so the invoice that was already
                ' saved stays recorded.
                AddError(InfoLabel & "- setting history information to recipient operation failed." & "|" & ex.Message)
            End Try
        End Sub

    End Class
End Module
