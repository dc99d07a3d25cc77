' Fills the invoice's addressee and product/service sections from the contact, company and product
' databases. SelectContact and SelectCompany show a pick grid over a cached DataSet and write the
' chosen record's id, changed stamp and kind into the ListView's Tag, joined by "]|[".
' GetEmailAddress and RefreshAddress later split what GetIdFromAddress returns for that list in
' the same three-part layout to find the record again. DisplayRowProductService, SelectProduct and
' DeleteProductServiceRows edit DataGridProductService, then EnableToolBarProductService resets
' its buttons and recomputes the total. Each method catches its own failures into ErrorListMgnt,
' and most resync StatusInfoErrorButton in Finally.
Imports System.Data.SQLite
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports LibraryGlobal
Imports myCustomer.ClassProductMgnt
Imports Thought.vCards.vCard
Partial Public Class InvoiceDialog
    Inherits System.Windows.Forms.Form

#Region "Class to manage data addressee and subject"

    ''' <summary>
    ''' Passes the clear and export buttons of the custom grid to
    ''' GridViewMgnt.EnableToolButtonFromGrid, which sets their state from DataGridCustom; any
    ''' failure is logged with the second AddError argument set to True.
    ''' </summary>
    Private Sub EnableToolBarCustom()
        Try
            Dim tmpButton As New Collection
            tmpButton.Add(Me.ToolCustomClear)
            tmpButton.Add(Me.ToolCustomExport)
            GridViewMgnt.EnableToolButtonFromGrid(Me.DataGridCustom, tmpButton)
            ' This only empties the temporary collection; the toolbar buttons themselves are not
            ' affected.
            tmpButton.Clear()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- enabling Custom buttons operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing unless the addressee record can be found again and has an email; a contact
    ''' gives its default email, a company its single Email field.
    ''' </summary>
    Private Function GetEmailAddress(theList As ListView) As String
        GetEmailAddress = Nothing
        Try
            ' Element 0 is the record id and element 2 the kind ("Contact" or "Company"), the
            ' layout SelectContact and SelectCompany write into the Tag, e.g.
            ' "42]|[<changed>]|[Company".
            Dim tmpArray As String() = Split(GetIdFromAddress(theList, False), "]|[")
            If tmpArray Is Nothing Then Exit Try
            If tmpArray.Length < 2 Then Exit Try
            ' A kind other than the two cases matches nothing and leaves the result Nothing.
            Select Case tmpArray(2)
                Case "Contact"
                    If Me.theCustomers Is Nothing Then Exit Try
                    Dim tmpContact As ClassContactView = Me.theCustomers.GetContact(tmpArray(0))
                    If tmpContact Is Nothing Then
                    Else
                        GetEmailAddress = tmpContact.GetDefaultEmail
                    End If
                Case "Company"
                    If Me.theCompanies Is Nothing Then Exit Try
                    Dim tmpCompany As ClassCompanyView = Me.theCompanies.GetCompany(tmpArray(0))
                    If tmpCompany Is Nothing Then
                    Else
                        GetEmailAddress = tmpCompany.Email
                    End If
            End Select
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Getting email of address operation failed." & "|" & ex.Message, False, False)
        Finally
            ' Keeps the status error button in step with the shared error list after every call,
            ' including failed ones.
            If Not ErrorListMgnt.theErrorList Is Nothing Then Me.StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
        End Try
    End Function

    ''' <summary>
    ''' Reloads the addressee shown in theList when its database record is newer than the changed
    ''' stamp saved at selection time; returns True both after a successful reload and when nothing
    ''' needed reloading.
    ''' </summary>
    Private Function RefreshAddress(theList As ListView, Optional theLogo As PictureBox = Nothing) As Boolean
        RefreshAddress = False
        Try
            ' Same "id]|[changed]|[kind" layout as GetEmailAddress, but read with True as the
            ' second argument of GetIdFromAddress.
            Dim tmpArray As String() = Split(GetIdFromAddress(theList, True), "]|[")
            If tmpArray Is Nothing Then Exit Try
            If tmpArray.Length < 2 Then Exit Try
            Select Case tmpArray(2)
                Case "Contact"
                    If Me.theCustomers Is Nothing Then Exit Try
                    Dim tmpContact As ClassContactView = Me.theCustomers.GetContact(tmpArray(0))
                    If tmpContact Is Nothing Then Exit Try
                    ' Compares the record's current Changed with the stored stamp: if the record
                    ' was edited after it was picked, CompareTo is positive and the list is
                    ' rebuilt. An empty stored stamp makes CDate throw, so the Catch runs and
                    ' False is returned.
                    If tmpContact.Changed.CompareTo(CDate(tmpArray(1))) > 0 Then
                        If Not theLogo Is Nothing Then
                            ' The photo is reloaded only when a PictureBox was passed; a failed
                            ' image load is not logged and does not stop the address refresh.
                            If GraphicsMgnt.SetImageFromByte(theLogo, tmpContact.Contact.Photo) Then logIt("Refreshing Contact photo is a success.", False)
                        End If
                        ' The user picks one of the contact's addresses from a drop-down dialog,
                        ' and that choice is pushed into the ListView; the confirmation message is
                        ' shown only if the push succeeds.
                        If tmpContact.PushToListView(theList, DialogMgnt.DialogList(LanguageMgnt.GetFormMessage(Me.Name, 1, Nothing), tmpContact.Contact.GetAddressList, "", "", ComboBoxStyle.DropDownList)) Then
                            DialogMgnt.DialogMessage(LanguageMgnt.GetClassLabel("InvoiceDB", 15))
                            RefreshAddress = True
                        Else
                            logIt("Unable to refresh Contact content with this Contact: " & tmpArray(1), False)
                        End If
                    Else
                        ' Stamp not older than the record: the displayed address is still current,
                        ' so it counts as success without touching the list.
                        RefreshAddress = True
                    End If
                Case "Company"
                    If Me.theCompanies Is Nothing Then Exit Try
                    Dim tmpCompany As ClassCompanyView = Me.theCompanies.GetCompany(tmpArray(0))
                    If tmpCompany Is Nothing Then Exit Try
                    If tmpCompany.Changed.CompareTo(CDate(tmpArray(1))) > 0 Then
                        If Not theLogo Is Nothing Then
                            If GraphicsMgnt.SetImageFromByte(theLogo, tmpCompany.Photo) Then logIt("Refreshing Company photo is a success.", False)
                        End If
                        ' Same flow as the contact branch, using the company's address list and
                        ' Photo.
                        If tmpCompany.PushToListView(theList, DialogMgnt.DialogList(LanguageMgnt.GetFormMessage(Me.Name, 1, Nothing), tmpCompany.GetAddressList(), "", "", ComboBoxStyle.DropDownList)) Then
                            DialogMgnt.DialogMessage(LanguageMgnt.GetClassLabel("InvoiceDB", 15))
                            RefreshAddress = True
                        Else
                            logIt("Unable to refresh Company content with this Company: " & tmpArray(1), False)
                        End If
                    Else
                        RefreshAddress = True
                    End If
            End Select
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- Refreshing address content operation failed." & "|" & ex.Message, False, False)
        Finally
            If Not ErrorListMgnt.theErrorList Is Nothing Then Me.StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
        End Try
    End Function

#End Region

#Region "Class to manage data details"

    ''' <summary>
    ''' Opens the product/service editor and writes the result back into DataGridProductService:
    ''' Modifying loads the first selected row and replaces that row, Adding appends a new one.
    ''' </summary>
    Private Function DisplayRowProductService(Optional displayType As LibraryGlobal.VbGUImgnt.displayDialogType = displayDialogType.changeDialog) As Boolean
        DisplayRowProductService = False
        Dim tmpCategories As List(Of String) = Nothing
        Dim tmpContact As ClassProductMgnt.ClassProductView = Nothing
        Try
            ' The editor works on a fresh "Service" object with Id reset to 0; only Modifying
            ' fills it from the grid, so Adding starts from blank values.
            tmpContact = New ClassProductView(Me.logActivity, 0, 1, 0, 0, "Service")
            If tmpContact Is Nothing Then Exit Try
            tmpContact.Id = 0
            Select Case displayType
                Case LibraryGlobal.VbGUImgnt.displayDialogType.Modifying
                    ' The row is read into a table and loaded into the object; if that fails the
                    ' editor is never opened.
                    If Not tmpContact.SetFromRow(GridViewMgnt.GetFirstSelectedRowToTable(Me.DataGridProductService)) Then
                        ErrorListMgnt.AddError("InvoiceDlg- unable to change selected Product.", True)
                        Exit Try
                    End If
            End Select
            tmpCategories = New List(Of String)
            ' GetCategoryList fills the shared list, which the product uses as the categories it
            ' does not yet have.
            GetCategoryList(tmpCategories)
            If Not tmpContact.SetUnSelectedCategories(tmpCategories) Then logIt("Unable to set unselected categories list.", False)
            ' DisplayBill returning False is taken as a cancel, and the grid is left unchanged.
            If Not tmpContact.DisplayBill(displayType) Then
            Else
                ' Stays 0 for Modifying and any mode other than Adding, so the scroll check below
                ' looks at row 0 in those cases.
                Dim tmpIndex As Integer = 0
                Select Case displayType
                    Case LibraryGlobal.VbGUImgnt.displayDialogType.Modifying
                        ' Overwrites SelectedRows(0) in place; GetRow receives True only when the
                        ' product has a nonzero Id.
                        GridViewMgnt.ChangeRowDGV(Me.DataGridProductService.SelectedRows(tmpIndex), tmpContact.GetRow(tmpContact.Id <> 0))
                    Case LibraryGlobal.VbGUImgnt.displayDialogType.Adding
                        ' AddRow returns the index of the new row, which is used below to scroll
                        ' it into view. Like ChangeRowDGV, it keeps the values the grid has columns
                        ' for (Mono would add cells for the others).
                        tmpIndex = GridViewMgnt.AddRow(Me.DataGridProductService, tmpContact.GetRow(False))
                End Select
                ' Scrolls only if the written row is off screen, so a visible row does not move
                ' the view.
                If Not Me.DataGridProductService.Rows(tmpIndex).Displayed Then
                    Me.DataGridProductService.FirstDisplayedScrollingRowIndex = tmpIndex
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- displaying Produt/Service operation failed." & "|" & ex.Message, False, False)
        Finally
            ' Runs on every exit, so the button states and the sum are refreshed even after a
            ' cancel or an error.
            EnableToolBarProductService()
            If Not tmpCategories Is Nothing Then tmpCategories.Clear()
            tmpCategories = Nothing
            tmpContact = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Removes every selected product/service row after the user confirms; returns True only when
    ''' rows were removed.
    ''' </summary>
    Private Function DeleteProductServiceRows() As Boolean
        DeleteProductServiceRows = False
        Try
            If Me.DataGridProductService.SelectedRows.Count > 0 Then
                ' The confirmation text uses the project's [BR] and [TAB] markers for line breaks
                ' and indentation and lists the selected rows' content; answering no leaves the
                ' grid as it was.
                If Not DialogMgnt.DialogTrueFalse(ToolProductServiceLabel.Text & "[BR]" & LanguageMgnt.currentLanguage.GetMessage(MsgId.msgclearselected) & "[BR][TAB]" & GridViewMgnt.GetSelectedRowsContent(Me.DataGridProductService) & "[BR][TAB]...") Then Exit Try
                For Each tmpRow As DataGridViewRow In Me.DataGridProductService.SelectedRows
                    Me.DataGridProductService.Rows.Remove(tmpRow)
                Next
                ' Removing rows changes the total and what is selectable, so buttons and sum are
                ' recomputed here.
                EnableToolBarProductService()
                DeleteProductServiceRows = True
            Else
                ' With no selection the row-bound actions are disabled directly; clear and export
                ' are left as they were.
                Me.ToolProductServiceChange.Enabled = False
                Me.ToolProductServiceDuplicate.Enabled = False
                Me.ToolProductServiceDelete.Enabled = False
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- removing product/service row operation failed" & "|" & ex.Message, True)
        End Try
    End Function

    ''' <summary>
    ''' Lets the user pick a product from the product database, edit it as a new line, and append it
    ''' to the invoice grid. The return value is never assigned beyond Nothing.
    ''' </summary>
    Private Function SelectProduct() As String
        SelectProduct = Nothing
        Try
            BusyMgnt.Busy()
            If theProducts Is Nothing Then Exit Try
            If Not theProducts.isEmpty Then
                ErrorListMgnt.AddError("InvoiceDlg- unable to get Product from empty database.", False)
                Exit Try
            End If
            ' The product table is loaded once and kept in productsDataSet, so later calls reuse
            ' the same in-memory table.
            If Me.productsDataSet Is Nothing Then
                productsDataSet = New DataSet
                ' On failure the field is reset to Nothing, so the next call tries loading again
                ' instead of using a half-filled DataSet.
                If Not theProducts.GetTable(productsDataSet,,,, True) Then
                    productsDataSet = Nothing
                    ErrorListMgnt.AddError("InvoiceDlg- unable to get values from Product-Service DB.", False)
                    Exit Try
                End If
            End If
            If Not productsDataSet.Tables.Contains("Products") Then
                ErrorListMgnt.AddError("InvoiceDlg- unable to select value from empty Product table." & "|" & productsDataSet.Tables.Count, False)
            Else
                ' These columns are dropped from the cached table so the pick grid doesn't show
                ' them; because the table is cached, the Contains checks make this a no-op on
                ' later calls.
                If productsDataSet.Tables("Products").Columns.Contains("Rank") Then productsDataSet.Tables("Products").Columns.Remove("Rank")
                If productsDataSet.Tables("Products").Columns.Contains("Notes") Then productsDataSet.Tables("Products").Columns.Remove("Notes")
                If productsDataSet.Tables("Products").Columns.Contains("Tags") Then productsDataSet.Tables("Products").Columns.Remove("Tags")
                If productsDataSet.Tables("Products").Columns.Contains("created") Then productsDataSet.Tables("Products").Columns.Remove("created")
                If productsDataSet.Tables("Products").Columns.Contains("changed") Then productsDataSet.Tables("Products").Columns.Remove("changed")
                ' Personal, Reminder and Categories stay visible but are set read-only so they
                ' can't be edited in the pick grid.
                If productsDataSet.Tables("Products").Columns.Contains("Personal") Then productsDataSet.Tables("Products").Columns("Personal").ReadOnly = True
                If productsDataSet.Tables("Products").Columns.Contains("Reminder") Then productsDataSet.Tables("Products").Columns("Reminder").ReadOnly = True
                If productsDataSet.Tables("Products").Columns.Contains("Categories") Then productsDataSet.Tables("Products").Columns("Categories").ReadOnly = True
                ' The dialog result is split on "]|[", and id(0) is read as the product id; an
                ' empty first element means the user cancelled.
                Dim id As String() = Split(GridViewMgnt.DialogDGV(Me.productsDataSet.Tables("Products"), Me.ToolProductServiceLabel.Text, , , , "Personal",,, "HeadersInvoiceProducts"), "]|[")
                If Len(id(0)) > 0 Then
                    Dim tmpProduct As ClassProductView = theProducts.GetProduct(id(0))
                    If tmpProduct Is Nothing Then
                        ErrorListMgnt.AddError("InvoiceDlg- allocating new Product object operation failed." & "|" & id(0), False)
                        Exit Try
                    End If
                    ' The chosen product goes through the editor in Adding mode; only a confirmed
                    ' edit adds a row, built with GetRow(True).
                    If tmpProduct.DisplayBill(LibraryGlobal.VbGUImgnt.displayDialogType.Adding) Then
                        Dim tmpIndex = GridViewMgnt.AddRow(Me.DataGridProductService, tmpProduct.GetRow(True))
                        If Not Me.DataGridProductService.Rows(tmpIndex).Displayed Then
                            Me.DataGridProductService.FirstDisplayedScrollingRowIndex = tmpIndex
                        End If
                    End If
                Else
                    logIt("Cancelling new Product from database.", False)
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- selecting one Product-Service from database operation failed." & "|" & ex.Message, False, False)
        Finally
            EnableToolBarProductService()
            If Not ErrorListMgnt.theErrorList Is Nothing Then Me.StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            ' Paired with the Busy call at the start; the Finally makes sure the busy state ends
            ' even on failure.
            BusyMgnt.NotBusy()
        End Try
    End Function

    ''' <summary>
    ''' Lets the user pick a company, shows its address in theList and optionally its logo, and
    ''' stores the record key in theList.Tag for GetEmailAddress and RefreshAddress.
    ''' </summary>
    Private Function SelectCompany(theList As ListView, Optional theLogo As PictureBox = Nothing) As Boolean
        SelectCompany = False
        Try
            BusyMgnt.Busy()
            If theCompanies Is Nothing Then Exit Try
            If Not theCompanies.isEmpty Then
                ErrorListMgnt.AddError("InvoiceDlg- unable to get Company from empty database.", False)
                Exit Try
            End If
            ' Loaded once and cached in companiesDataSet; reset to Nothing on failure so the next
            ' call reloads it.
            If Me.companiesDataSet Is Nothing Then
                companiesDataSet = New DataSet
                If Not theCompanies.GetTable(companiesDataSet) Then
                    companiesDataSet = Nothing
                    ErrorListMgnt.AddError("InvoiceDlg- unable to get values from Company DB.", False)
                    Exit Try
                End If
            End If
            If Not companiesDataSet.Tables.Contains("Companies") Then
                ErrorListMgnt.AddError("InvoiceDlg- unable to select value from empty Company table." & "|" & companiesDataSet.Tables.Count, False)
            Else
                ' Hidden columns are removed before the dialog, so the column ordinals used below
                ' index the trimmed table that the dialog returned values for.
                For Each tmpField As String In {"hash", "Rank", "Notes", "Tags"}
                    If companiesDataSet.Tables("Companies").Columns.Contains(tmpField) Then companiesDataSet.Tables("Companies").Columns.Remove(tmpField)
                Next
                For Each tmpField As String In {"Emailing", "Personal", "Reminder", "Categories"}
                    If companiesDataSet.Tables("Companies").Columns.Contains(tmpField) Then companiesDataSet.Tables("Companies").Columns(tmpField).ReadOnly = True
                Next
                ' The split result holds the chosen row's cells in column order, so each value is
                ' read by its column's Ordinal; an empty id(0) means nothing was chosen.
                Dim id As String() = Split(GridViewMgnt.DialogDGV(Me.companiesDataSet.Tables("Companies"),,, , , "Personal",,, "HeadersInvoiceCompanies"), "]|[")
                BusyMgnt.Busy()
                If Len(id(0)) > 0 Then
                    If companiesDataSet.Tables("Companies").Columns.Contains("id") Then
                        ' Builds the Tag as id + "]|[" + changed + "]|[" + "Company". With id 42
                        ' it becomes "42]|[<changed>]|[Company"; with no changed column it is
                        ' "42]|[]|[Company".
                        theList.Tag = "]|["
                        If companiesDataSet.Tables("Companies").Columns.Contains("changed") Then theList.Tag = theList.Tag.ToString & id(companiesDataSet.Tables("Companies").Columns("changed").Ordinal).ToString
                        Dim ii As Integer = companiesDataSet.Tables("Companies").Columns("id").Ordinal
                        theList.Tag = id(ii).ToString & theList.Tag.ToString & "]|[" & "Company"
                        ' The user chooses one of the company's addresses from a drop-down, and
                        ' the company record with that address is pushed into the ListView; the
                        ' result of that push is the method's return value.
                        SelectCompany = theCompanies.PushToListView(theList, id(ii).ToString, DialogMgnt.DialogList(LanguageMgnt.GetFormMessage(Me.Name, 1, Nothing), theCompanies.GetAddressList(id(ii).ToString), Nothing, Nothing, ComboBoxStyle.DropDownList), True, True)
                        If Not theLogo Is Nothing Then
                            ' The logo is filled whenever a PictureBox is passed, even if the
                            ' address push failed.
                            If theCompanies.PushToPictureBox(theLogo, id(ii).ToString) Then logIt("Display Company logo is a success.", False)
                        End If
                        ' The confirmation message is shown only when the ListView was actually
                        ' filled.
                        If SelectCompany Then DialogMgnt.DialogMessage(LanguageMgnt.GetClassLabel("InvoiceDB", 15))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- unable to field ListView with selected company." & "|" & ex.Message, False, False)
        Finally
            If Not ErrorListMgnt.theErrorList Is Nothing Then Me.StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            BusyMgnt.NotBusy()
        End Try
    End Function

    ''' <summary>
    ''' Contact counterpart of SelectCompany: same cached-table pick, Tag layout ending in
    ''' "Contact", address choice and optional photo.
    ''' </summary>
    Private Function SelectContact(theList As ListView, Optional theLogo As PictureBox = Nothing) As Boolean
        SelectContact = False
        Try
            BusyMgnt.Busy()
            If theCustomers Is Nothing Then Exit Try
            If Not theCustomers.isEmpty Then
                ErrorListMgnt.AddError("InvoiceDlg- unable to get Conbtact from empty database.", False)
                Exit Try
            End If
            ' Cached in contactsDataSet after the first successful load; a failed load clears the
            ' field so the next call retries.
            If Me.contactsDataSet Is Nothing Then
                contactsDataSet = New DataSet
                If Not theCustomers.GetTable(contactsDataSet) Then
                    contactsDataSet = Nothing
                    ErrorListMgnt.AddError("InvoiceDlg- unable to get values from Contact DB.", False)
                    Exit Try
                End If
            End If
            If Not contactsDataSet.Tables.Contains("Contacts") Then
                ErrorListMgnt.AddError("InvoiceDlg- unable to select value from empty Contact table." & "|" & contactsDataSet.Tables.Count, False)
            Else
                ' Hidden and read-only column handling matches SelectCompany, so ordinals refer to
                ' the trimmed contact table.
                For Each tmpField As String In {"hash", "Rank", "Notes", "Tags"}
                    If contactsDataSet.Tables("Contacts").Columns.Contains(tmpField) Then contactsDataSet.Tables("Contacts").Columns.Remove(tmpField)
                Next
                For Each tmpField As String In {"Emailing", "Personal", "Reminder", "Categories"}
                    If contactsDataSet.Tables("Contacts").Columns.Contains(tmpField) Then contactsDataSet.Tables("Contacts").Columns(tmpField).ReadOnly = True
                Next
                Dim id As String() = Split(GridViewMgnt.DialogDGV(Me.contactsDataSet.Tables("Contacts"),,, , , "Personal",,, "HeadersInvoiceContacts"), "]|[")
                BusyMgnt.Busy()
                If Len(id(0)) > 0 Then
                    ' The Tag is cleared first, so if the table has no id column, the list keeps
                    ' no key from an earlier selection.
                    theList.Tag = ""
                    If contactsDataSet.Tables("Contacts").Columns.Contains("id") Then
                        theList.Tag = "]|["
                        If contactsDataSet.Tables("Contacts").Columns.Contains("changed") Then theList.Tag = theList.Tag.ToString & id(contactsDataSet.Tables("Contacts").Columns("changed").Ordinal).ToString
                        Dim ii As Integer = contactsDataSet.Tables("Contacts").Columns("id").Ordinal
                        ' Final Tag is "id]|[changed]|[Contact", the layout GetEmailAddress and
                        ' RefreshAddress split back into id, stamp and kind.
                        theList.Tag = id(ii).ToString & theList.Tag.ToString & "]|[" & "Contact"
                        ' The chosen address comes from a drop-down of the contact's addresses;
                        ' the return value reflects whether the ListView was filled.
                        SelectContact = theCustomers.PushToListView(theList, id(ii).ToString, DialogMgnt.DialogList(LanguageMgnt.GetFormMessage(Me.Name, 1, Nothing), theCustomers.GetAddressList(id(ii).ToString), Nothing, Nothing, ComboBoxStyle.DropDownList), True, True)
                        If Not theLogo Is Nothing Then
                            If theCustomers.PushToPictureBox(theLogo, id(ii).ToString) Then logIt("Display Contact photo is a success.", False)
                        End If
                        If SelectContact Then DialogMgnt.DialogMessage(LanguageMgnt.GetClassLabel("InvoiceDB", 15))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- unable to field ListView with selected Contact." & "|" & ex.Message, False, False)
        Finally
            If Not ErrorListMgnt.theErrorList Is Nothing Then Me.StatusInfoErrorButton.Enabled = ErrorListMgnt.theErrorList.stateErrorList
            BusyMgnt.NotBusy()
        End Try
    End Function

#End Region

#Region "Protected class members"

    ''' <summary>
    ''' Passes the five product/service buttons to GridViewMgnt.EnableToolButtonFromGrid to set
    ''' their state from DataGridProductService, then recomputes the invoice sum. Each grid-changing
    ''' path in this class calls it.
    ''' </summary>
    Public Sub EnableToolBarProductService()
        Try
            Dim tmpButton As New Collection
            tmpButton.Add(Me.ToolProductServiceChange)
            tmpButton.Add(Me.ToolProductServiceDuplicate)
            tmpButton.Add(Me.ToolProductServiceDelete)
            tmpButton.Add(Me.ToolProductServiceClear)
            tmpButton.Add(Me.ToolProductServiceExport)
            GridViewMgnt.EnableToolButtonFromGrid(Me.DataGridProductService, tmpButton)
            tmpButton.Clear()
            ' The sum is recalculated here, so any code that changes the grid and calls this
            ' method also keeps the invoice total current.
            CalcProductServiceSum()
        Catch ex As Exception
            ErrorListMgnt.AddError("InvoiceDlg- enabling Product/Service buttons operation failed." & "|" & ex.Message, True)
        End Try
    End Sub

#End Region

End Class
