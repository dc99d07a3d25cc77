' Runs the product, prospect and invoice grids of the address book form, a chart of one list
' group, and the product, invoice and company category lists. A row change opens the record's
' dialog through the book's collection. When that dialog returns an id, the form refreshes the
' single grid row, or resets the column view when the table update fails, and then merges the
' record's categories into the form's list. A table build loads data with GetTable, resets the
' columns and fills the grid while a DONT_SHOW flag is up, then re-enables the GUI and refreshes
' metrics. Each method wraps its body in Try/Catch and reports failures to ErrorListMgnt instead
' of throwing.
Imports LibraryGlobal


Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Charts the group of the first selected list item. The group header becomes the first chart
    ''' title, and each item in that group that has text and at least two subitems adds a point to
    ''' series 0, valued from its second column.
    ''' </summary>
    Private Function DisplayChart(ByVal theList As ListView, ByRef theGraph As DataVisualization.Charting.Chart) As Boolean
        Dim ReturnValue As Boolean = False
        Dim nameGroup As String = Nothing
        ' Records how far the method got, so the Catch message names the failing step. Inside the
        ' loop it counts up from 3 once per item, so a value of 7 means the fourth item was being
        ' handled.
        Dim CheckPoint As Integer = 0

        Try

            ' Exit Try jumps past the Catch straight to the Return, so a missing list or chart is
            ' not reported as an error.
            If theList Is Nothing Or theGraph Is Nothing Then Exit Try

            ' And does not short-circuit, which is why the null tests sit one level above the
            ' Count tests; merging them into one condition would dereference a null collection.
            If Not theList.SelectedItems Is Nothing And Not theGraph.Titles Is Nothing Then
                If theList.SelectedItems.Count > 0 And theGraph.Titles.Count > 0 Then
                    CheckPoint = 1
                    ' A selected item that belongs to no group leaves the chart untouched.
                    If Not theList.SelectedItems(0).Group Is Nothing Then
                        nameGroup = theList.SelectedItems(0).Group.Header
                        CheckPoint = 10
                        theGraph.Titles(0).Text = nameGroup
                        CheckPoint = 2
                        ' Old points are removed first so the chart shows only the current group;
                        ' a chart without a first series fails here and is reported with
                        ' CheckPoint 2.
                        theGraph.Series(0).Points.Clear()
                        LogIt("Display graph: " & nameGroup, False)
                        CheckPoint = 3
                        Dim ValueOfItem As Double = 0
                        For Each Item As ListViewItem In theList.SelectedItems(0).Group.Items
                            CheckPoint = CheckPoint + 1
                            If Len(Item.Text) > 0 _
                                    And Item.SubItems.Count > 1 Then
                                ' Val reads the leading number and ignores the rest, always with a
                                ' period as decimal separator: "12.5 kg" gives 12.5, while "n/a"
                                ' gives 0.
                                ValueOfItem = Val(Item.SubItems(1).Text)
                                Dim theDataPointItem As DataVisualization.Charting.DataPoint =
                                        theGraph.Series(0).Points.Add(ValueOfItem)
                                ' A blank axis label keeps category text off the axis under each
                                ' point.
                                theDataPointItem.AxisLabel = " "
                                ' Points below 1, including the 0 from unreadable text, get a
                                ' blank label: a value of 0.5 shows nothing, while 3 shows the
                                ' item text.
                                theDataPointItem.Label = If(ValueOfItem < 1, " ", Item.Text)
                            End If
                        Next
                    End If
                End If

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying graph operation failed: " & CheckPoint & " - " & nameGroup & "|" & ex.Message, False)
        End Try

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Merges the categories of the product with id theId into ListCategoryProduct, but only when
    ''' the book's AcceptToAddDirectory is set. Entries returned by ListMgnt.ListDiffList, comparing
    ''' the list's first column with the record's selected categories, are appended, and the whole
    ''' list is saved under "Product" as one ;-joined string.
    ''' </summary>
    Private Sub CheckProductCategories(ByVal theId As Long)

        Try

            If TheAddressBook.AcceptToAddDirectory Then
                Dim CategoryProduct As ClassCategoryMgnt.ClassCategory = TheAddressBook.theProducts.GetCategroriesFromXml(theId)
                If CategoryProduct Is Nothing Then Exit Try
                ' The record's main Category is counted as selected, and the Contains check keeps
                ' it from appearing twice.
                If Not CategoryProduct.CategorySelected.Contains(CategoryProduct.Category) Then
                    CategoryProduct.CategorySelected.Add(CategoryProduct.Category)
                End If
                Dim listCheck As List(Of String) = ListMgnt.ListDiffList(ListViewMgnt.ListVtoList(Me.ListCategoryProduct, 0, False), CategoryProduct.CategorySelected)
                ' Saving happens whenever ListDiffList returns a list, including an empty one.
                If Not listCheck Is Nothing Then
                    For Each theCategory As String In listCheck
                        Me.ListCategoryProduct.Items.Add(theCategory)
                    Next
                    TheAddressBook.SaveCategories("Product", ListViewMgnt.ListVtoString(Me.ListCategoryProduct, ";", 0))
                End If
            End If


        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing Product categories list operation failed: " & theId & "|" & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Opens the change dialog for CurrentProduct. When the dialog returns an id, the method
    ''' updates that grid row, shows the product's HTML and merges its categories. theRow may be
    ''' Nothing and is handed to UpdateProductGridRow as is.
    ''' </summary>
    Private Sub ChangeRowProduct(Optional ByVal theRow As DataGridViewRow = Nothing, Optional dontSetMetrics As Boolean = False)

        ' Set before the Try and cleared in Finally, so the timer stays paused for the whole
        ' dialog, even when it fails.
        Me.StopTimer = True

        Try

            BusyMgnt.Busy()

            ' Exit Try still runs the Finally, so the timer restarts, metrics refresh and the busy
            ' state is released.
            If TheAddressBook.theProducts Is Nothing Then Exit Try

            ' CurrentProduct must read as a number; any other value only writes a log line.
            If IsNumeric(Me.CurrentProduct) Then

                Dim ValueId As String = Me.CurrentProduct

                ' The dialog returns the id of the changed record; an empty result skips every
                ' refresh below. The grid's background colour is passed as its ARGB value in text.
                ValueId = TheAddressBook.theProducts.Display(CurrentProduct, TheAddressBook, VbGUImgnt.displayDialogType.changeDialog, True, Me.DataGridProduct.BackgroundColor.ToArgb.ToString, TheAddressBook.AcceptToAddDirectory)

                If Len(ValueId) > 0 Then

                    BusyMgnt.Busy()

                    If TheAddressBook.theProducts.UpdateTable(ValueId) Then

                        UpdateProductGridRow(Me.DataGridProduct, theRow, TheAddressBook.theProducts.DisplayTableProcess, ValueId, ToolProductOptionHidePrivate.Checked)

                        Me.DisplayHtmlProduct(ValueId, Nothing, True)

                    Else

                        ' When UpdateTable fails, only the column layout is reset and the
                        ' collection's stats recomputed; no row is redrawn.
                        Me.SetProductTableView()

                        TheAddressBook.theProducts.UpdateStats()

                    End If
                    ' ValueId is a String converted to Long at this call, so a non-numeric id
                    ' throws here and lands in this method's Catch.
                    Me.CheckProductCategories(ValueId)
                End If

            Else
                Me.LogIt("Unable to change Product data, id access operation failed: " & CurrentProduct, False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing current Product operation failed." & "|" & ex.Message)

        Finally
            Me.StopTimer = False
            ' dontSetMetrics lets a caller skip SetProductMetrics here and run it once itself.
            If Not dontSetMetrics Then
                SetProductMetrics()
            End If
            BusyMgnt.NotBusy()

        End Try

    End Sub

    ''' <summary>
    ''' Lets the product collection lay out the grid columns. On success it adds the Tags and id
    ''' columns when they are missing, and the Contains checks keep repeated calls from duplicating
    ''' them. With no book, no products or a false UpdateColumnsTable, the default layout is used.
    ''' </summary>
    Private Sub SetProductTableView()

        Try

            If Not TheAddressBook Is Nothing Then
                If Not TheAddressBook.theProducts Is Nothing Then
                    If TheAddressBook.theProducts.UpdateColumnsTable(DataGridProduct) Then
                        If Not Me.DataGridProduct.Columns.Contains("Tags") Then
                            AddColumn(Me.DataGridProduct, "Tags", Nothing, True)
                        End If
                        If Not Me.DataGridProduct.Columns.Contains("id") Then
                            AddColumn(Me.DataGridProduct, "id", Nothing, True)
                        End If
                        ' Leaves before SetDefaultProductTable, so the default layout only applies
                        ' when the collection's layout was not applied.
                        Exit Try
                    End If
                End If
            End If
            SetDefaultProductTable(DataGridProduct)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Product table view operation failed." & "|" & ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Fills the product grid from the collection's DisplayTableProcess, filtered by a category
    ''' list and optionally by one id. DONT_SHOW_PRODUCT stays up for the whole fill and is lowered
    ''' in Finally, even when filling throws.
    ''' </summary>
    Private Function SetProductTableContent(Optional ByVal CategoryList As List(Of String) = Nothing,
                                    Optional ByVal idProduct As String = Nothing,
                                    Optional ByVal clearItBefore As Boolean = True) As Boolean

        Dim ImageReturned As Boolean = False

        DONT_SHOW_PRODUCT = True

        Try

            ' With clearItBefore False the current columns are kept and only the content is
            ' refilled.
            If clearItBefore Then
                SetProductTableView()
            End If

            Dim ProductCateg As List(Of String) = Nothing
            ' With no list from the caller, the categories come from column 1 of
            ' ListCategoryProduct through GetListVColumns.
            If CategoryList Is Nothing Then
                LogIt("Getting Product categories list...", False)
                ListViewMgnt.GetListVColumns(ProductCateg, Me.ListCategoryProduct, 1, True)
            Else
                ProductCateg = CategoryList
            End If

            ' The hide-private menu option is read at fill time, so toggling it takes effect on
            ' the next fill.
            SetProductGridView(Me.DataGridProduct, ProductCateg, TheAddressBook.theProducts.DisplayTableProcess, Me.ToolProductOptionHidePrivate.Checked, idProduct)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Product table content operation failed: " & idProduct & "|" & ex.Message)

        Finally
            DONT_SHOW_PRODUCT = False

        End Try


        Return ImageReturned

    End Function

    ''' <summary>
    ''' Loads the product table with GetTable, passing buildSmallTable and idProduct, then fills the
    ''' grid. If loading fails, only the columns are reset and the stats recomputed. The Finally
    ''' re-enables the GUI on every path, including when there is no product collection.
    ''' </summary>
    Private Sub SetProductTable(Optional ByVal dontSetMetrics As Boolean = False,
                                Optional ByVal CategoryList As List(Of String) = Nothing,
                                Optional ByVal idProduct As String = Nothing,
                                Optional ByVal clearItBefore As Boolean = True,
                                Optional buildSmallTable As Boolean = False)

        Try

            If TheAddressBook.theProducts Is Nothing Then Exit Try

            If TheAddressBook.theProducts.GetTable(True, , , True, buildSmallTable, idProduct) Then
                SetProductTableContent(CategoryList, idProduct, clearItBefore)

            Else
                SetProductTableView()

                TheAddressBook.theProducts.UpdateStats()

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Product table operation failed: " & idProduct & "|" & ex.Message)

        Finally
            EnableDisableProductGUI()

            If Not dontSetMetrics Then
                SetProductMetrics()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds ListCategoryProduct only when the saved "Product" string differs from the list's
    ''' current ;-joined first column. For example, a list showing "A;B" with "A;B;C" saved is
    ''' rebuilt with three items, and an empty saved string loads the default categories. The check
    ''' marks are then restored from preferences keyed by the list's name. Returns True unless an
    ''' exception occurred.
    ''' </summary>
    Private Function SetProductCategories() As Boolean

        Dim CategoryOk As Boolean = False

        Try

            Dim CategOk As String = TheAddressBook.GetCategories("Product")

            If Not ListViewMgnt.ListVtoString(Me.ListCategoryProduct, ";", 0) = CategOk Then

                If Len(CategOk) > 0 Then
                    ListViewMgnt.SetListVfromString(Me.ListCategoryProduct, CategOk, ";", True)
                Else
                    ListViewMgnt.SetListVfromList(Me.ListCategoryProduct, GetDefaultProductCategories, True)
                End If

                PreferencesMgnt.GetPreferencesCheck(Me.ListCategoryProduct.Name, Me.ListCategoryProduct)

            End If

            CategoryOk = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Product categories list operation failed." & "|" & ex.Message)

        End Try

        Return CategoryOk

    End Function

    ''' <summary>
    ''' Unlike the product and invoice versions, this rebuilds the whole prospect table after the
    ''' dialog and reselects the changed row instead of updating one row, and it merges no
    ''' categories.
    ''' </summary>
    Private Sub ChangeRowProspect(Optional ByVal theRow As DataGridViewRow = Nothing, Optional dontSetMetrics As Boolean = False)

        Me.StopTimer = True
        Try

            BusyMgnt.Busy()

            If TheAddressBook.theProspects Is Nothing Then Exit Try

            If IsNumeric(Me.CurrentProspect) Then

                BusyMgnt.Busy()

                ' The prospect is changed in its dialog, then its row is shown again.
                ' The id is kept aside: reloading the table resets CurrentProspect.
                Dim ValueId As String = TheAddressBook.theProspects.Display(CLng(Me.CurrentProspect), VbGUImgnt.displayDialogType.displayChange, TheAddressBook)
                If Len(ValueId) > 0 Then
                    ' True is dontSetMetrics, so the table rebuild skips metrics and
                    ' SetProspectMetrics runs only once, in this Finally.
                    SetProspectTable(True)
                    SelectProspectRow(ValueId)
                End If

            Else
                Me.LogIt("Unable to change Prospect data, id access operation failed: " & CurrentProspect, False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing selected Prospect operation failed: " & CurrentProspect & "|" & ex.Message)

        Finally
            Me.StopTimer = False
            If Not dontSetMetrics Then
                SetProspectMetrics()
            End If
            BusyMgnt.NotBusy()

        End Try

    End Sub


    ''' <summary>
    ''' Uses the prospect collection's column layout plus an id column, and falls back to the
    ''' default layout when there is no book, no collection, or the layout is not applied.
    ''' </summary>
    Private Sub SetProspectTableView()

        Try

            If Not TheAddressBook Is Nothing Then
                If Not TheAddressBook.theProspects Is Nothing Then
                    If TheAddressBook.theProspects.UpdateColumnsTable(DataGridProspect) Then
                        AddColumn(Me.DataGridProspect, "id", Nothing, True)
                        Exit Try
                    End If
                End If
            End If
            SetDefaultProspectTable(DataGridProspect)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Prospect table view operation failed." & "|" & ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Same fill sequence as the product version, applied to the prospect grid and its category
    ''' list, with DONT_SHOW_PROSPECT raised during the fill.
    ''' </summary>
    Private Function SetProspectTableContent(Optional ByVal CategoryList As List(Of String) = Nothing,
                                    Optional ByVal idProspect As String = Nothing,
                                    Optional ByVal clearItBefore As Boolean = True) As Boolean

        Dim ImageReturned As Boolean = False

        DONT_SHOW_PROSPECT = True

        Try

            If clearItBefore Then
                SetProspectTableView()
            End If

            Dim categProspect As List(Of String) = Nothing
            If CategoryList Is Nothing Then
                LogIt("Getting Prospect categories list...", False)
                ListViewMgnt.GetListVColumns(categProspect, Me.ListCategoryProspect, 1, True)
            Else
                categProspect = CategoryList
            End If

            SetProspectGridView(Me.DataGridProspect, categProspect, TheAddressBook.theProspects.DisplayTableProcess, Me.ToolProspectOptionHidePrivate.Checked, idProspect)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Propect table content operation failed: " & idProspect & "|" & ex.Message)

        Finally
            DONT_SHOW_PROSPECT = False

        End Try


        Return ImageReturned

    End Function

    ''' <summary>
    ''' Syncs the prospect category list with the book, then loads the table. GetTable takes
    ''' idProspect as its fourth argument here, unlike the product and invoice calls.
    ''' </summary>
    Private Sub SetProspectTable(Optional ByVal dontSetMetrics As Boolean = False,
                                Optional ByVal CategoryList As List(Of String) = Nothing,
                                Optional ByVal idProspect As String = Nothing,
                                Optional ByVal clearItBefore As Boolean = True)

        Try

            If TheAddressBook.theProspects Is Nothing Then Exit Try

            ' The category list is the book's (a prospect card adds to it), its checks kept.
            Dim CategOk As String = TheAddressBook.GetCategories(ClassProspectingMgnt.XmlProspect)
            If Not ListViewMgnt.ListVtoString(Me.ListCategoryProspect, ";", 0) = CategOk Then
                ListViewMgnt.SetListVfromString(Me.ListCategoryProspect, CategOk, ";", True)
                ' The extra "Category" argument is passed when restoring the check marks, which
                ' the product and invoice lists do not pass.
                PreferencesMgnt.GetPreferencesCheck(Me.ListCategoryProspect.Name, Me.ListCategoryProspect, "Category")
            End If

            If TheAddressBook.theProspects.GetTable(True, , , idProspect) Then
                SetProspectTableContent(CategoryList, idProspect, clearItBefore)

            Else
                SetProspectTableView()

                TheAddressBook.theProspects.UpdateStats()

            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Prospect table operation failed." & "|" & ex.Message)

        Finally
            ' Lowered here as well, so the flag ends down even when this method throws before or
            ' during the content fill.
            DONT_SHOW_PROSPECT = False

            EnableDisableProspectGUI()

            If Not dontSetMetrics Then
                SetProspectMetrics()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Same merge as CheckProductCategories, using the bills collection, ListCategoryInvoice and
    ''' the "Invoice" key.
    ''' </summary>
    Private Sub CheckInvoiceCategories(ByVal theId As Long)

        Try

            If TheAddressBook.AcceptToAddDirectory Then
                Dim CategoryInvoice As ClassCategoryMgnt.ClassCategory = TheAddressBook.theBills.GetCategroriesFromXml(theId)
                If CategoryInvoice Is Nothing Then Exit Try
                If Not CategoryInvoice.CategorySelected.Contains(CategoryInvoice.Category) Then
                    CategoryInvoice.CategorySelected.Add(CategoryInvoice.Category)
                End If
                Dim listCheck As List(Of String) = ListMgnt.ListDiffList(ListViewMgnt.ListVtoList(Me.ListCategoryInvoice, 0, False), CategoryInvoice.CategorySelected)
                If Not listCheck Is Nothing Then
                    For Each theCategory As String In listCheck
                        Me.ListCategoryInvoice.Items.Add(theCategory)
                    Next
                    TheAddressBook.SaveCategories("Invoice", ListViewMgnt.ListVtoString(Me.ListCategoryInvoice, ";", 0))
                End If
            End If


        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing Invoice categories list operation failed: " & theId & "|" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as ChangeRowProduct for the current invoice. displayPrivate is passed to the HTML
    ''' display, and when that display returns False the grid's unselected rows are reset through
    ''' GridViewMgnt.
    ''' </summary>
    Private Sub ChangeRowInvoice(Optional ByVal theRow As DataGridViewRow = Nothing,
                                 Optional dontSetMetrics As Boolean = False,
                                 Optional ByVal displayPrivate As Boolean = True)

        Me.StopTimer = True

        Try

            BusyMgnt.Busy()

            If TheAddressBook.theBills Is Nothing Then Exit Try

            If IsNumeric(Me.CurrentInvoice) Then

                Dim ValueId As String = Me.CurrentInvoice

                ' The colour passed to the dialog is taken from DataGridCompany, not from the
                ' invoice grid.
                ValueId = TheAddressBook.theBills.Display(CurrentInvoice, VbGUImgnt.displayDialogType.displayChange, TheAddressBook, True, Me.DataGridCompany.BackgroundColor.ToArgb.ToString)

                If Len(ValueId) > 0 Then

                    BusyMgnt.Busy()

                    If TheAddressBook.theBills.UpdateTable(ValueId) Then

                        UpdateInvoiceGridRow(Me.DataGridInvoice, theRow, TheAddressBook.theBills.DisplayTableProcess, ValueId, ToolInvoiceOptionHidePrivate.Checked)

                        If Not Me.DisplayHtmlInvoice(ValueId, , displayPrivate) Then

                            ' Runs only when DisplayHtmlInvoice reports that nothing was shown.
                            GridViewMgnt.UnselectedRowsToFalse(Me.DataGridInvoice, False)

                        End If
                    Else

                        Me.SetInvoiceTableView()

                        TheAddressBook.theBills.UpdateStats()

                    End If
                    Me.CheckInvoiceCategories(ValueId)
                End If

            Else
                Me.LogIt("Unable to change Invoice data, id access operation failed: " & CurrentInvoice, False)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing selected Invoice operation failed: " & CurrentInvoice & "|" & ex.Message)

        Finally
            Me.StopTimer = False
            If Not dontSetMetrics Then
                SetInvoiceMetrics()
            End If
            BusyMgnt.NotBusy()

        End Try

    End Sub


    ''' <summary>
    ''' Uses the bills collection's column layout plus an id column, otherwise the default invoice
    ''' layout.
    ''' </summary>
    Private Sub SetInvoiceTableView()

        Try

            If Not TheAddressBook Is Nothing Then
                If Not TheAddressBook.theBills Is Nothing Then
                    If TheAddressBook.theBills.UpdateColumnsTable(DataGridInvoice) Then
                        AddColumn(Me.DataGridInvoice, "id", Nothing, True)
                        Exit Try
                    End If
                End If
            End If
            SetDefaultInvoiceTable(DataGridInvoice)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Invoice table view operation failed." & "|" & ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Same fill sequence as the product version, applied to the invoice grid, with
    ''' DONT_SHOW_INVOICE raised during the fill.
    ''' </summary>
    Private Function SetInvoiceTableContent(Optional ByVal CategoryList As List(Of String) = Nothing,
                                    Optional ByVal idInvoice As String = Nothing,
                                    Optional ByVal clearItBefore As Boolean = True) As Boolean

        Dim ImageReturned As Boolean = False

        DONT_SHOW_INVOICE = True

        Try

            If clearItBefore Then
                SetInvoiceTableView()
            End If

            Dim categInvoice As List(Of String) = Nothing
            If CategoryList Is Nothing Then
                LogIt("Getting Invoice categories list...", False)
                ListViewMgnt.GetListVColumns(categInvoice, Me.ListCategoryInvoice, 1, True)
            Else
                categInvoice = CategoryList
            End If

            SetInvoiceGridView(Me.DataGridInvoice, categInvoice, TheAddressBook.theBills.DisplayTableProcess, Me.ToolInvoiceOptionHidePrivate.Checked, idInvoice)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Invoice table content operation failed: " & idInvoice & "|" & ex.Message)

        Finally
            DONT_SHOW_INVOICE = False

        End Try


        Return ImageReturned

    End Function

    ''' <summary>
    ''' Returns True once GetTable has run without an exception, whether or not it loaded data. A
    ''' missing bills collection exits before ReturnOk is set, so the result is False.
    ''' </summary>
    Private Function SetInvoiceTable(Optional ByVal dontSetMetrics As Boolean = False,
                                Optional ByVal CategoryList As List(Of String) = Nothing,
                                Optional ByVal idInvoice As String = Nothing,
                                Optional ByVal clearItBefore As Boolean = True) As Boolean

        Dim ReturnOk As Boolean = False

        Try

            If TheAddressBook.theBills Is Nothing Then Exit Try

            If TheAddressBook.theBills.GetTable(True, , , True, idInvoice) Then
                SetInvoiceTableContent(CategoryList, idInvoice, clearItBefore)
            Else
                SetInvoiceTableView()

                TheAddressBook.theBills.UpdateStats()

            End If
            ReturnOk = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Invoice table operation failed: " & idInvoice & "|" & ex.Message)

        Finally
            EnableDisableInvoiceGUI()
            If Not dontSetMetrics Then
                SetInvoiceMetrics()
            End If

        End Try

        Return ReturnOk

    End Function


    ''' <summary>
    ''' Same sync as SetProductCategories, using the "Invoice" key and GetDefaultInvoiceCategories
    ''' for an empty saved string.
    ''' </summary>
    Private Function SetInvoiceCategories() As Boolean

        Dim CategoryOk As Boolean = False

        Try

            Dim CategOk As String = TheAddressBook.GetCategories("Invoice")

            If Not ListViewMgnt.ListVtoString(Me.ListCategoryInvoice, ";", 0) = CategOk Then

                If Len(CategOk) > 0 Then
                    ListViewMgnt.SetListVfromString(Me.ListCategoryInvoice, CategOk, ";", True)
                Else
                    ListViewMgnt.SetListVfromList(Me.ListCategoryInvoice, GetDefaultInvoiceCategories, True)
                End If

                PreferencesMgnt.GetPreferencesCheck(Me.ListCategoryInvoice.Name, Me.ListCategoryInvoice)

            End If

            CategoryOk = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Invoice categories list operation failed." & "|" & ex.Message)

        End Try

        Return CategoryOk

    End Function

    ''' <summary>
    ''' Same merge as CheckProductCategories, using the companies collection, ListCategoryCompany
    ''' and the "Company" key.
    ''' </summary>
    Private Sub CheckCompanyCategories(ByVal theId As Long)

        Try

            If TheAddressBook.AcceptToAddDirectory Then
                Dim CategoryCompany As ClassCategoryMgnt.ClassCategory = TheAddressBook.theCompanies.GetCategroriesFromXml(theId)
                If CategoryCompany Is Nothing Then Exit Try
                If Not CategoryCompany.CategorySelected.Contains(CategoryCompany.Category) Then
                    CategoryCompany.CategorySelected.Add(CategoryCompany.Category)
                End If
                Dim listCheck As List(Of String) = ListMgnt.ListDiffList(ListViewMgnt.ListVtoList(Me.ListCategoryCompany, 0, False), CategoryCompany.CategorySelected)
                If Not listCheck Is Nothing Then
                    For Each theCategory As String In listCheck
                        Me.ListCategoryCompany.Items.Add(theCategory)
                    Next
                    TheAddressBook.SaveCategories("Company", ListViewMgnt.ListVtoString(Me.ListCategoryCompany, ";", 0))
                End If
            End If


        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- changing Company categories list operation failed: " & theId & "|" & ex.Message)
        End Try

    End Sub

End Class
