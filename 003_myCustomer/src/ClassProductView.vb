' Holds one product or service line (texts, pricing, categories, links, history and custom fields)
' and moves it between several forms: a string row (GetRow, SetFromRow), the ProductDialog editor
' (PushToWindow, SetFromWindow), the ProductViewDialog invoice line (DisplayBill,
' PushToWindowBill, SetFromWindowBill), XML nodes under /Root/<root> in an XmlMgnt store
' (PushToXml, SetFromXml, SetFromXmlNode, DeleteXmlNode, WriteXmlNodeToFile), and a grid row
' (Import). Total is never set directly. CalcTotal derives it from quantity, unit price, discount
' and tax each time one of those changes. Each XML method turns off the store's automatic file
' loading and saving while it works and restores the caller's settings in a Finally block.
' Failures are reported through ErrorListMgnt and returned as False or Nothing instead of being
' thrown.
Imports Library.Tool
Imports LibraryGlobal

Partial Module ClassProductMgnt
    ''' <summary>
    ''' XmlProducts is the default root element under /Root for product nodes. XmlProduct is the
    ''' element name of each product node, and it is also used as InfoLabel, the prefix of this
    ''' class's error messages.
    ''' </summary>
    Public Const XmlProducts As String = "Products"
    Public Const XmlProduct As String = "Product"
    Private Const XmlProductPath As String = "/Root/Products"
    Private Const XmlPrefsProductPath As String = "/Root/Preferences/Product"

    ''' <summary>
    ''' logActivity, InfoLabel and logIt are used here without being declared in this class, and so
    ''' are Id, Created and Changed, which every transfer method reads or writes as part of the
    ''' product's state.
    ''' </summary>
    Public Class ClassProductView : Inherits LogEventManagement.ClassLogIt
        Public Property Name As String = Nothing
        Public Property Reference As String = Nothing
        Public Property Description As String = Nothing
        Public Property Code As String = Nothing

        ''' <summary>
        ''' The constructor and SetFromWindow assign these fields directly and then call CalcTotal.
        ''' The property setters keep _Total in step with them.
        ''' </summary>
        Private _Quantity As Long = 1
        ''' <summary>
        ''' A Decimal given Nothing is zero, so a new object starts with unit price, discount and
        ''' tax at 0, and Total is 0 until a price is set.
        ''' </summary>
        Private _UnitPrice As Decimal = Nothing
        Private _Discount As Decimal = Nothing
        Private _Tax As Decimal = Nothing
        Private _Total As Decimal = Nothing

        Public Property Quantity As Long
            Get
                Return _Quantity
            End Get
            Set(value As Long)
                _Quantity = value
                CalcTotal()
            End Set
        End Property

        Public Property UnitPrice As Decimal
            Get
                Return _UnitPrice
            End Get
            Set(value As Decimal)
                _UnitPrice = value
                CalcTotal()
            End Set
        End Property

        Public Property Discount As Decimal
            Get
                Return _Discount
            End Get
            Set(value As Decimal)
                _Discount = value
                CalcTotal()
            End Set
        End Property

        Public Property Tax As Decimal
            Get
                Return _Tax
            End Get
            Set(value As Decimal)
                _Tax = value
                CalcTotal()
            End Set
        End Property

        ''' <summary>
        ''' There is no setter. Only CalcTotal writes _Total, so rows, windows and XML never load a
        ''' total: they set the four inputs and the total is recomputed from them.
        ''' </summary>
        Public ReadOnly Property Total As Decimal
            Get
                Return _Total
            End Get
        End Property

        ''' <summary>
        ''' The constructor creates this object. GetRow, SetFromRow, SetFromWindow, SetFromXmlNode,
        ''' PushToWindowBill and PushToXml then use it without checking for Nothing, so those
        ''' methods depend on it being set.
        ''' </summary>
        Public Property theCategory As ClassCategoryMgnt.ClassCategory = Nothing
        ''' <summary>
        ''' Histories, externalLinks and customDetail may stay Nothing. The methods that fill them
        ''' create them on demand, and the XML and window writers skip them while they are Nothing.
        ''' </summary>
        Public Property Histories As HistoryView.ClassHistoryList = Nothing

        Public Property Web As String = Nothing
        Public Property Photo As String = Nothing
        ''' <summary>
        ''' In ProductDialog, Rank is shown and read back as a count of lit stars from 0 to 4.
        ''' </summary>
        Public Property Rank As Integer = Nothing
        Public Property Notes As String = Nothing
        Public Property Tags As String = Nothing
        ''' <summary>
        ''' PushToXml stores Personal as an XML attribute, and WriteXmlNodeToFile reads that
        ''' attribute to decide whether the node may be exported.
        ''' </summary>
        Public Property Personal As Boolean = Nothing
        Public Property Reminder As Boolean = Nothing

        Public Property externalLinks As ExternalLinkMgnt.ClassExternalLinkList = Nothing
        Public Property customDetail As Dictionary(Of String, String) = Nothing

        ''' <summary>
        ''' All parameters are optional. traceActivity defaults to False and quantity defaults to 1.
        ''' For example, New(, 10D, 3) gives Total 30. Exceptions are logged and not rethrown, so a
        ''' failure here leaves an object whose later members may not be set.
        ''' </summary>
        Public Sub New(Optional traceActivity As Boolean = Nothing,
                        Optional theUnitPrice As Decimal = Nothing,
                       Optional theQuantity As Long = 1,
                       Optional theDiscount As Decimal = Nothing,
                           Optional theTax As Decimal = Nothing,
                           Optional mainCategory As String = "Service")
            MyBase.New()
            Try
                ' logActivity must be set before anything is logged, and InfoLabel before any
                ' error can be prefixed. That is why these two lines come first.
                logActivity = traceActivity
                InfoLabel = XmlProduct

                ' The constructor writes the backing fields, not the properties, so CalcTotal is
                ' called once after all of them are set.
                _UnitPrice = theUnitPrice
                _Quantity = theQuantity
                _Discount = theDiscount
                _Tax = theTax
                ' A single recomputation covers all four inputs. Calling it earlier would compute
                ' Total from a half-set state that the next assignment would overwrite anyway.
                CalcTotal()

                ' The main category comes from mainCategory, which defaults to "Service", the same
                ' default that SetSelectedCategories and SetUnSelectedCategories use when they
                ' must create a category.
                theCategory = New ClassCategoryMgnt.ClassCategory(traceActivity, mainCategory)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- building new object operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
        End Sub

        ''' <summary>
        ''' Creates a "Service" category first if none exists, then passes the list to the category
        ''' object and returns its result. False also means an exception was logged.
        ''' </summary>
        Public Function SetSelectedCategories(ByVal theList As List(Of String)) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If theCategory Is Nothing Then
                    theCategory = New ClassCategoryMgnt.ClassCategory(logActivity, "Service")
                End If
                FunctionResult = theCategory.SetSelectedFromListString(theList)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting selected category list operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Mirrors SetSelectedCategories for the unselected list: it creates a "Service" category
        ''' on demand and returns the category object's result.
        ''' </summary>
        Public Function SetUnSelectedCategories(ByVal theList As List(Of String)) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If theCategory Is Nothing Then
                    theCategory = New ClassCategoryMgnt.ClassCategory(logActivity, "Service")
                End If
                FunctionResult = theCategory.SetUnSelectedFromListString(theList)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting unselected category list operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Discount and tax are percentages, and tax is applied to the price after discount. For
        ''' unit price 10, quantity 3, discount 10 and tax 20, the result is 30, then 30 - 3 = 27,
        ''' then 27 + 5.4 = 32.4. A rate of zero or below is not applied.
        ''' </summary>
        Private Sub CalcTotal()
            Try
                _Total = _UnitPrice * _Quantity

                ' Each step works on the running total, so the two rates compound instead of
                ' adding. Discount 10 and tax 10 on 100 give 99, not 100.
                If _Discount > 0 Then
                    _Total -= (_Total * _Discount) / 100
                End If
                If _Tax > 0 Then
                    _Total += (_Total * _Tax) / 100
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to calc total amount: " & _Total.ToString & "|" & ex.Message, False, False, True, True)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the layout that GetRow writes. Id, dates and numbers are taken only when they
        ''' parse, and otherwise keep their current values. Index 10 (Total) is not read because it
        ''' is derived. The result is True only when the array has at least 14 entries and nothing
        ''' threw.
        ''' </summary>
        Public Function SetFromRow(ByVal theValues() As String) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If Not (theValues Is Nothing) AndAlso theValues.Length >= 14 Then
                    If IsNumeric(theValues(0)) Then
                        Id = CLng(theValues(0))
                    End If
                    If IsDate(theValues(1)) Then
                        Created = CDate(theValues(1))
                    End If
                    If IsDate(theValues(2)) Then
                        Changed = CDate(theValues(2))
                    End If
                    Reference = theValues(3)
                    Name = theValues(4)
                    Code = theValues(5)
                    If IsNumeric(theValues(6)) Then
                        ' Each of these four setters runs CalcTotal, so after the last one Total
                        ' matches the four loaded values whatever order they were assigned in.
                        Quantity = CLng(theValues(6))
                    End If
                    If IsNumeric(theValues(7)) Then
                        UnitPrice = CDec(theValues(7))
                    End If
                    If IsNumeric(theValues(8)) Then
                        Discount = CDec(theValues(8))
                    End If
                    If IsNumeric(theValues(9)) Then
                        Tax = CDec(theValues(9))
                    End If

                    ' Index 12 holds the selected categories separated by ";" and index 11 holds
                    ' the main category, matching the two category entries that GetRow writes.
                    theCategory.SetSelectedFromListString(ListMgnt.StringToList(theValues(12), ";", True), theValues(11))

                    Description = theValues(13)
                    ' The lines of an invoice have no Tags column.
                    If theValues.Length > 14 Then Tags = theValues(14)

                    ' Reaching this line means every column was applied. An exception in any
                    ' earlier step leaves the remaining fields unchanged and returns False.
                    FunctionResult = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting split values operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Returns 15 entries: id, created, changed, reference, name, code, quantity, unit price,
        ''' discount, tax, total, main category, selected categories joined by ";", description,
        ''' tags. With addID False the first entry is Nothing, but it keeps its place so the other
        ''' indexes do not shift. Returns Nothing after a logged error.
        ''' </summary>
        Public Function GetRow(Optional addID As Boolean = True) As String()
            Dim FunctionResult() As String = Nothing
            Try
                ' An empty Name falls back to Description in the name column. Money and rates are
                ' formatted with two decimals, so 32.4 becomes "32.40" in the current culture's
                ' number format.
                FunctionResult = {If(addID, Id.ToString, Nothing), Created.ToShortDateString, Changed.ToShortDateString,
                    Reference, If(Len(Name) > 0, Name, Description), Code, Quantity.ToString,
                                FormatNumber(UnitPrice, 2), FormatNumber(Discount, 2), FormatNumber(Tax, 2), FormatNumber(Total, 2),
                                theCategory.Category, ListMgnt.ListToString(theCategory.CategorySelected, ";"),
                                Description, Tags}
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- getting split values operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Fills the editor dialog from this object. With initializeBefore True, the category
        ''' combo, picture, link grid and history grid are cleared first. Otherwise new entries are
        ''' added to what the dialog already holds. Returns False for a missing window or a logged
        ''' error.
        ''' </summary>
        Public Overloads Function PushToWindow(ByVal theWindow As ProductDialog, Optional initializeBefore As Boolean = False) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If theWindow Is Nothing Then
                    Exit Function
                End If
                logIt("Push Product object to Window fields...", False)

                theWindow.TextProduct.Text = Name
                theWindow.TextReference.Text = Reference
                theWindow.TextPrice.Text = FormatCurrency(UnitPrice)
                theWindow.TextTax.Text = FormatNumber(Tax)
                theWindow.TextCode.Text = Code
                theWindow.TextDescription.Text = Description
                theWindow.TextTags.Text = Tags

                ' Message 29 of the language table is used as the date format string for both date
                ' labels.
                theWindow.LabelDateCreate.Text = Format(Created, LanguageMgnt.GetMessage(29))
                ' The label text is only formatted for display. The Tag keeps the exact DateTime,
                ' and SetFromWindow reads Created back from it.
                theWindow.LabelDateCreate.Tag = Created

                theWindow.LabelDateChange.Text = Format(Changed, LanguageMgnt.GetMessage(29))
                ' The change label shows the stored Changed value, but its Tag is the current
                ' time. Saving through SetFromWindow therefore stamps Changed with the moment the
                ' window was filled.
                theWindow.LabelDateChange.Tag = Now

                If initializeBefore Then
                    theWindow.ComboCategory.Items.Clear()
                End If
                If Not (theCategory Is Nothing) AndAlso Not (theCategory.PushSelectedToStripCombo(theWindow.ComboCategory)) Then
                    logIt("Unable to set Product category list.", False)
                End If

                ' All four stars start lit (image 1) and are then switched off from the top down.
                ' For Rank 2, stars 4 and 3 get image 0 and stars 1 and 2 stay lit. Rank 0 or less
                ' turns all four off, and any Rank of 4 or more leaves all four lit.
                theWindow.ButtonStar1.ImageIndex = 1
                theWindow.ButtonStar2.ImageIndex = 1
                theWindow.ButtonStar3.ImageIndex = 1
                theWindow.ButtonStar4.ImageIndex = 1

                If Rank <= 3 Then
                    theWindow.ButtonStar4.ImageIndex = 0
                End If
                If Rank <= 2 Then
                    theWindow.ButtonStar3.ImageIndex = 0
                End If
                If Rank <= 1 Then
                    theWindow.ButtonStar2.ImageIndex = 0
                End If
                If Rank <= 0 Then
                    theWindow.ButtonStar1.ImageIndex = 0
                End If

                ' The image is cleared only when initializing. Otherwise a product with no Photo
                ' leaves any picture already in the window.
                If initializeBefore Then
                    theWindow.PicturePhoto.Image = Nothing
                End If
                If Len(Photo) > 0 Then
                    logIt("Display Product logo... " & CStr(Len(Photo)), False)
                    Dim theImgConverter As ImageConvert = Nothing
                    Try
                        theImgConverter = New ImageConvert
                        If Not (theImgConverter Is Nothing) Then
                            ' The base64 text goes into the picture's Tag as well as being decoded
                            ' into an image. SetFromWindow reads Photo back from this Tag when the
                            ' picture was not loaded from a file.
                            theWindow.PicturePhoto.Tag = Photo
                            theWindow.PicturePhoto.Image = theImgConverter.ImageFromBase64String(Photo)
                        End If
                    Catch ex As Exception
                        ErrorListMgnt.AddError(InfoLabel & "- setting Image to Window operation failed. Using default value." & "|" & ex.Message, False, False, True, True)
                    Finally
                        theImgConverter = Nothing
                    End Try
                End If

                theWindow.CheckPersonal.Checked = Personal
                theWindow.CheckReminder.Checked = Reminder

                theWindow.TextWebSite.Text = Web
                ' Custom fields are written into the grid only when a dictionary exists. Clearing
                ' the grid is left to the grid helper's last argument.
                If Not (customDetail Is Nothing) Then GridViewMgnt.SetGridFromList(theWindow.DataGridCustom, customDetail, True)

                theWindow.TextNotes.Text = Notes

                If initializeBefore Then
                    theWindow.DataGridLink.Rows.Clear()
                End If
                If Not (externalLinks Is Nothing) Then
                    ' Each link supplies its own row. Rows that come back as Nothing are skipped,
                    ' and added rows are deselected so no link starts highlighted.
                    For Each linkId In externalLinks.LinkList.Keys
                        Dim theRow() As String = externalLinks.LinkList.Item(linkId).GetRow
                        If Not (theRow Is Nothing) Then
                            Dim theRowIndex As Integer = GridViewMgnt.AddRow(theWindow.DataGridLink, theRow, False)
                            If theRowIndex >= 0 Then
                                theWindow.DataGridLink.Rows(theRowIndex).Selected = False
                            End If
                        End If
                    Next
                    ' The link toolbar is refreshed only when a link list exists, even if it is
                    ' empty.
                    theWindow.EnableToolBarLink()
                End If

                If initializeBefore Then
                    theWindow.DataGridHistory.Rows.Clear()
                End If
                ' The status column's combo items are passed along so the history rows can show
                ' their status values in that column.
                If Not (Histories Is Nothing) Then Histories.PushToGrid(theWindow.DataGridHistory, GridViewMgnt.GetCollFromDGVcombo(theWindow.ColActionStatus))

                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting Product window operation failed.." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Reads the editor dialog back into this object, roughly in the order PushToWindow wrote
        ''' it. The window should have been filled by PushToWindow first, because both dates are
        ''' converted from the label Tags it sets. Returns True only if every stage ran. Otherwise
        ''' the error names the last ErrorStep reached.
        ''' </summary>
        Public Overloads Function SetFromWindow(ByRef theWindow As ProductDialog) As Boolean
            Dim FunctionResult As Boolean = False
            ' ErrorStep marks how far the method got. Its value goes into the error text as
            ' "ERR-#n" so a failure can be placed in a stage.
            Dim ErrorStep As Integer = Nothing
            Try
                If theWindow Is Nothing Then
                    Exit Function
                End If
                Name = theWindow.TextProduct.Text
                Reference = theWindow.TextReference.Text
                ' Price and tax go straight to the backing fields, so Total is recomputed once
                ' after both are read.
                If IsNumeric(theWindow.TextPrice.Text) Then
                    _UnitPrice = CDec(theWindow.TextPrice.Text)
                End If
                ' Text that does not parse leaves the old price or tax in place. Quantity and
                ' Discount are not edited here and keep their current values in the recomputed
                ' Total.
                If IsNumeric(theWindow.TextTax.Text) Then
                    _Tax = CDec(theWindow.TextTax.Text)
                End If
                CalcTotal()

                Code = theWindow.TextCode.Text
                Description = theWindow.TextDescription.Text
                Tags = theWindow.TextTags.Text

                Created = CDate(theWindow.LabelDateCreate.Tag)
                Changed = CDate(theWindow.LabelDateChange.Tag)

                ' The main category and the selected list are taken from the combo's current
                ' state.
                theCategory.SetSelectedFromStripCombo(theWindow.ComboCategory)

                Personal = theWindow.CheckPersonal.Checked
                Reminder = theWindow.CheckReminder.Checked

                ' The rank is the highest star whose image is lit. It counts up from 0, and each
                ' later lit star overwrites it. Stars 1 and 2 lit give 2, and if only star 3 were
                ' lit the result would still be 3.
                Rank = 0
                If theWindow.ButtonStar1.ImageIndex = 1 Then
                    Rank = 1
                End If
                If theWindow.ButtonStar2.ImageIndex = 1 Then
                    Rank = 2
                End If
                If theWindow.ButtonStar3.ImageIndex = 1 Then
                    Rank = 3
                End If
                If theWindow.ButtonStar4.ImageIndex = 1 Then
                    Rank = 4
                End If

                ErrorStep = 30
                ' If the picture was loaded from an existing file, the file is read and stored as
                ' base64 text, replacing any previous Photo.
                If System.IO.File.Exists(theWindow.PicturePhoto.ImageLocation) Then
                    logIt("Set Product image from file... " & theWindow.PicturePhoto.ImageLocation, False)
                    ErrorStep = 31
                    Dim theImgConverter As ImageConvert = New ImageConvert
                    If Not (theImgConverter Is Nothing) Then
                        Photo = theImgConverter.FileToBase64String(theWindow.PicturePhoto.ImageLocation)
                    End If
                    theImgConverter = Nothing
                Else
                    ErrorStep = 32
                    ' Otherwise Photo is cleared. It is restored from the Tag only when the
                    ' picture still shows an image, so removing the image in the window removes
                    ' the photo.
                    Photo = Nothing
                    If Not (theWindow.PicturePhoto.Tag Is Nothing) _
                                And Not (theWindow.PicturePhoto.Image Is Nothing) Then

                        logIt("Set new Product image from Window...", False)
                        ErrorStep = 33
                        Try
                            ErrorStep = 34
                            Photo = theWindow.PicturePhoto.Tag.ToString
                        Catch ex As Exception
                            ErrorListMgnt.AddError(InfoLabel & "- getting Image from Window operation failed. Using default value." & "|" & ex.Message, False, False, True, True)
                        End Try
                    End If
                End If

                ErrorStep = 50
                Web = theWindow.TextWebSite.Text
                If Not (StrIn(Web, "://")) And Len(Web) > 0 Then
                    Web = "https://" & Web
                End If

                ' First link stage: the list is rebuilt from the window's linksPro list. If that
                ' leaves it empty, it is set to Nothing, which the grid stage below then replaces
                ' with a new list.
                If externalLinks Is Nothing Then
                    externalLinks = New ExternalLinkMgnt.ClassExternalLinkList(logActivity)
                End If
                If Not (externalLinks Is Nothing) Then
                    ErrorStep = 51
                    If Not (externalLinks.SetLinkListFromLinkList(theWindow.linksPro, True)) Then
                        logIt("Unable to set Product external links list from Window.", False)
                    End If
                    If externalLinks.LinkList.Count <= 0 Then
                        logIt("Product link list is empty.", False)
                        externalLinks = Nothing
                    End If
                End If

                ErrorStep = 60
                logIt("Set Product notes from Window.", False)
                Notes = theWindow.TextNotes.Text
                ' When the helper reports False, customDetail is set to Nothing. An empty custom
                ' grid therefore saves no Customs element.
                If Not GridViewMgnt.SetListFromTwoCols(theWindow.DataGridCustom, customDetail) Then
                    logIt("Product customs list is empty.", False)
                    customDetail = Nothing
                End If

                ErrorStep = 80
                ' A history list is created if needed, then reloaded from the history grid using
                ' the same status values that PushToWindow passed in.
                If Histories Is Nothing Then
                    Histories = New HistoryView.ClassHistoryList(logActivity, False)
                End If
                If Not (Histories Is Nothing) Then
                    ErrorStep = 91
                    If Not (Histories.SetHistoryListFromGrid(theWindow.DataGridHistory, GridViewMgnt.GetCollFromDGVcombo(theWindow.ColActionStatus))) Then
                        logIt("Unable to add the Historical data in global list from Window.", False)
                    End If
                End If

                ErrorStep = 100
                ' Second link stage: links are then filled from the link grid. Because this runs
                ' after the linksPro stage, the grid's contents are applied to whatever list that
                ' stage left, or to a new one if it cleared the list.
                If externalLinks Is Nothing Then
                    externalLinks = New ExternalLinkMgnt.ClassExternalLinkList(logActivity)
                End If
                If Not (externalLinks Is Nothing) Then
                    If Not (externalLinks.SetLinkListFromGrid(theWindow.DataGridLink)) Then
                        logIt("Unable to set product external Links list from Window.", False)
                    End If
                End If

                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting values from window operation failed: ERR-#" & ErrorStep & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Shows the invoice-line dialog and applies its values. With displayWindow False, the
        ''' dialog is filled but not shown, and its values are applied as if OK had been pressed.
        ''' Add, change and duplicate read the dialog back. Delete returns True without reading it.
        ''' View has no branch in the second step, so it returns False. The dialog is always
        ''' disposed.
        ''' </summary>
        Public Overloads Function DisplayBill(Optional displayType As VbGUImgnt.displayDialogType = VbGUImgnt.displayDialogType.addDialog,
                                              Optional displayWindow As Boolean = True) As Boolean
            Dim FunctionResult As Boolean = False
            Dim theWindow As ProductViewDialog = Nothing

            Try
                theWindow = New ProductViewDialog(logActivity, False)
                If theWindow Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new form to display Product/Service Editor|" & displayType.ToString, True, False, True, True)
                    Exit Try
                End If
                ' Lets pending window messages run before the dialog is built and shown. This
                ' happens only when a window will actually be displayed.
                If displayWindow Then Application.DoEvents()

                Select Case displayType
                    Case VbGUImgnt.displayDialogType.duplicateDialog
                        logIt("Duplicating Product/Service card", False)
                        ' The duplicate is marked by adding "*" to the end of Description before
                        ' the values are pushed, so the copy's description differs from the
                        ' original's. For example, "Setup" becomes "Setup*".
                        Description = Description & "*"
                        If Not (LanguageMgnt.currentLanguage Is Nothing) Then
                            theWindow.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.duplicatedButton)
                        End If

                    Case VbGUImgnt.displayDialogType.viewDialog
                        ' A view dialog hides OK and relabels Cancel as OK, so the only way out
                        ' leaves DialogResult other than OK.
                        theWindow.OK_Button.Visible = False
                        If Not (LanguageMgnt.currentLanguage Is Nothing) Then
                            theWindow.Cancel_Button.Text = LanguageMgnt.GetMessage(userMessageID.okButton)
                        End If

                    Case VbGUImgnt.displayDialogType.deleteDialog
                        If Not (LanguageMgnt.currentLanguage Is Nothing) Then
                            theWindow.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.deleteButton)
                        End If

                    Case VbGUImgnt.displayDialogType.changeDialog
                        If Not (LanguageMgnt.currentLanguage Is Nothing) Then
                            theWindow.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.changeButton)
                        End If

                    Case VbGUImgnt.displayDialogType.addDialog
                        If Not (LanguageMgnt.currentLanguage Is Nothing) Then
                            theWindow.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.newButton)
                        End If
                End Select

                ' If filling fails, the dialog is never shown and the result stays False. The
                ' Finally block still disposes the window.
                If Not PushToWindowBill(theWindow) Then
                    ErrorListMgnt.AddError("Push To Window Dialog|Unable to update Window dialog from Product values", True, False, True, True)
                    Exit Try
                End If

                If displayWindow Then theWindow.ShowDialog()
                ' The `Not (displayWindow)` term lets the unshown case apply the values, since a
                ' dialog that was never shown has no OK result.
                If theWindow.DialogResult = DialogResult.OK Or Not (displayWindow) Then
                    BusyMgnt.Busy(theWindow.Text & ": " & theWindow.OK_Button.Text & "...", False, False)
                    Select Case displayType
                        Case VbGUImgnt.displayDialogType.changeDialog
                            logIt("Changing product/service Invoice", False)
                            FunctionResult = SetFromWindowBill(theWindow)

                        Case VbGUImgnt.displayDialogType.deleteDialog
                            logIt("Deleting product/service Invoice", False)
                            ' Delete only confirms. The caller receives True and does the removal
                            ' itself, and no field is read from the dialog.
                            FunctionResult = True

                        Case VbGUImgnt.displayDialogType.addDialog
                            logIt("Adding product/service Invoice", False)
                            FunctionResult = SetFromWindowBill(theWindow)

                        Case VbGUImgnt.displayDialogType.duplicateDialog
                            logIt("Duplicating product/service Invoice", False)
                            FunctionResult = SetFromWindowBill(theWindow)
                    End Select
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- displaying window invoice operation failed: " & CInt(displayType) & "|" & ex.Message, False, False, True, True)
            Finally
                ' The Finally block disposes the dialog on every path, including an early Exit Try
                ' or an exception, so no window handle outlives this call.
                theWindow?.Dispose()
                theWindow = Nothing
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Writes each field into a fixed row of the SetProduct list: 0 created, 1 changed, 2
        ''' reference, 3 name, 4 code, 5 quantity, 6 unit price, 7 discount, 8 tax, 9 total, 10 main
        ''' category, 11 categories, 12 description. SubItems(0) carries the value. SubItems(1).Tag
        ''' carries a type label such as "Date", "String", "Percent" or "NoEdit" for that row.
        ''' SetFromWindowBill reads the same rows back.
        ''' </summary>
        Public Function PushToWindowBill(ByRef theWindow As ProductViewDialog) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If theWindow Is Nothing Then
                    Exit Function
                End If

                theWindow.SetProduct.Items(0).SubItems(0).Text = Created.ToShortDateString
                ' The Tag keeps the full DateTime while the text shows only the short date.
                theWindow.SetProduct.Items(0).SubItems(0).Tag = Created
                theWindow.SetProduct.Items(0).SubItems(1).Tag = "Date"

                theWindow.SetProduct.Items(1).SubItems(0).Text = Changed.ToShortDateString
                ' As in the editor, the changed row's Tag holds the current time, while its text
                ' still shows the stored Changed date.
                theWindow.SetProduct.Items(1).SubItems(0).Tag = Now
                theWindow.SetProduct.Items(1).SubItems(1).Tag = "Date"

                ' Empty text fields are not written, so the row keeps whatever text the dialog
                ' already had for it.
                If Len(Reference) > 0 Then
                    theWindow.SetProduct.Items(2).SubItems(0).Text = Reference
                End If
                theWindow.SetProduct.Items(2).SubItems(1).Tag = "String"

                If Len(Name) > 0 Then
                    theWindow.SetProduct.Items(3).SubItems(0).Text = Name
                End If
                theWindow.SetProduct.Items(3).SubItems(1).Tag = "String"

                If Len(Code) > 0 Then
                    theWindow.SetProduct.Items(4).SubItems(0).Text = Code
                End If
                theWindow.SetProduct.Items(4).SubItems(1).Tag = "String"

                If Len(Description) > 0 Then
                    ' Description is stored in row 12, after the category rows, not next to the
                    ' other text fields.
                    theWindow.SetProduct.Items(12).SubItems(0).Text = Description
                End If
                theWindow.SetProduct.Items(12).SubItems(1).Tag = "String"

                theWindow.SetProduct.Items(5).SubItems(0).Text = Quantity.ToString
                theWindow.SetProduct.Items(5).SubItems(1).Tag = "Long"

                theWindow.SetProduct.Items(6).SubItems(0).Text = UnitPrice.ToString
                theWindow.SetProduct.Items(6).SubItems(1).Tag = "Decimal"

                theWindow.SetProduct.Items(7).SubItems(0).Text = Discount.ToString
                theWindow.SetProduct.Items(7).SubItems(1).Tag = "Percent"
                theWindow.SetProduct.Items(8).SubItems(0).Text = Tax.ToString
                theWindow.SetProduct.Items(8).SubItems(1).Tag = "Percent"

                theWindow.SetProduct.Items(9).SubItems(0).Text = Total.ToString
                ' The total row is labelled "NoEdit", and SetFromWindowBill never reads it back.
                ' The total is recomputed from rows 5 to 8.
                theWindow.SetProduct.Items(9).SubItems(1).Tag = "NoEdit"

                theWindow.SetProduct.Items(10).SubItems(0).Text = theCategory.Category
                theWindow.SetProduct.Items(10).SubItems(1).Tag = "String"

                ' Row 11 holds two lists. The selected categories are joined with ";" in its text,
                ' and the unselected ones are joined with ";" in its Tag. Both start empty, and a
                ' separator is added only before the second and later items. For example, selected
                ' A and B give "A;B".
                theWindow.SetProduct.Items(11).SubItems(1).Tag = "StringList"
                theWindow.SetProduct.Items(11).SubItems(0).Tag = ""
                If Not (theCategory Is Nothing) Then
                    If Not (theCategory.CategorySelected Is Nothing) Then
                        For Each categoryitem In theCategory.CategorySelected
                            If Len(theWindow.SetProduct.Items(11).SubItems(0).Text) > 0 Then theWindow.SetProduct.Items(11).SubItems(0).Text = theWindow.SetProduct.Items(11).SubItems(0).Text & ";"
                            theWindow.SetProduct.Items(11).SubItems(0).Text &= categoryitem
                        Next
                    End If
                    If Not (theCategory.CategoryUnSelected Is Nothing) Then
                        For Each categoryitem In theCategory.CategoryUnSelected
                            ' The Tag starts as "" rather than Nothing, so Len and ToString work
                            ' on it from the first item onward.
                            If Len(theWindow.SetProduct.Items(11).SubItems(0).Tag) > 0 Then theWindow.SetProduct.Items(11).SubItems(0).Tag = theWindow.SetProduct.Items(11).SubItems(0).Tag.ToString & ";"
                            theWindow.SetProduct.Items(11).SubItems(0).Tag = theWindow.SetProduct.Items(11).SubItems(0).Tag.ToString & categoryitem
                        Next
                    End If
                End If

                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- pushing values to window invoice operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Reads the invoice rows back at the same indexes PushToWindowBill used. Dates and numbers
        ''' are applied only when they parse. Text rows are always copied, so an emptied row clears
        ''' its field. Each numeric setter recomputes Total.
        ''' </summary>
        Public Overloads Function SetFromWindowBill(ByRef theWindow As ProductViewDialog) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If theWindow Is Nothing Then
                    Exit Function
                End If
                ' The text holds only a short date, so a parsed value carries no time of day.
                If IsDate(theWindow.SetProduct.Items(0).SubItems(0).Text) Then
                    Created = CDate(theWindow.SetProduct.Items(0).SubItems(0).Text)
                End If
                If IsDate(theWindow.SetProduct.Items(1).SubItems(0).Text) Then
                    Changed = CDate(theWindow.SetProduct.Items(1).SubItems(0).Text)
                End If

                Reference = theWindow.SetProduct.Items(2).SubItems(0).Text
                Name = theWindow.SetProduct.Items(3).SubItems(0).Text
                Code = theWindow.SetProduct.Items(4).SubItems(0).Text
                Description = theWindow.SetProduct.Items(12).SubItems(0).Text

                If IsNumeric(theWindow.SetProduct.Items(5).SubItems(0).Text) Then
                    Quantity = CLng(theWindow.SetProduct.Items(5).SubItems(0).Text)
                End If
                If IsNumeric(theWindow.SetProduct.Items(6).SubItems(0).Text) Then
                    UnitPrice = CDec(theWindow.SetProduct.Items(6).SubItems(0).Text)
                End If
                If IsNumeric(theWindow.SetProduct.Items(7).SubItems(0).Text) Then
                    Discount = CDec(theWindow.SetProduct.Items(7).SubItems(0).Text)
                End If
                If IsNumeric(theWindow.SetProduct.Items(8).SubItems(0).Text) Then
                    Tax = CDec(theWindow.SetProduct.Items(8).SubItems(0).Text)
                End If

                If Not (theCategory Is Nothing) Then
                    ' The text of row 11 is split on ";" into the selected list, and row 10's text
                    ' becomes the main category. Failure is only logged and does not change the
                    ' result.
                    If Not (theCategory.SetSelectedFromTable(Split(theWindow.SetProduct.Items(11).SubItems(0).Text, ";"), theWindow.SetProduct.Items(10).SubItems(0).Text)) Then
                        logIt("Unable to set category list from table.", False)
                    End If
                End If
                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting values from window operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Returns the first Product element under /Root/&lt;theRoot&gt; whose id attribute equals
        ''' idProduct. Returns Nothing when the root or product path is missing, when no node
        ''' matches, or when an exception was logged. The root check is called with True, the same
        ''' flag DeleteXmlNode passes as addIt.
        ''' </summary>
        Public Function XmlProductExists(ByRef theXml As Global.LibraryGlobal.XmlDataMgnt.XmlMgnt, ByVal idProduct As Long, Optional theRoot As String = "Products") As Xml.XmlNode
            Dim FunctionResult As Xml.XmlNode = Nothing
            Try
                Dim thePath As String = "/Root/" & theRoot
                If theXml.isPathExist(thePath, True) >= 0 Then
                    logIt("Xml node exist: " & thePath, False)

                    ' The root check accepts a result of zero, while the product check needs a
                    ' result above zero before a search is made.
                    If theXml.isPathExist(thePath & "/" & XmlProduct, False) > 0 Then
                        logIt("Xml Product node exist: " & XmlProduct, False)

                        FunctionResult = theXml.FindElement(thePath, XmlProduct, "id", idProduct.ToString)
                    End If
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- checking Product Node exist operation failed: " & CStr(idProduct) & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Removes the Product node whose id matches this object's Id. When the product path
        ''' exists, the result is True even if no node was deleted, so a first save of a new product
        ''' is not blocked. When it does not exist, the result is True only if errorNonExisting is
        ''' False and the root path check returns zero or more.
        ''' </summary>
        Public Overloads Function DeleteXmlNode(ByRef theXml As Global.LibraryGlobal.XmlDataMgnt.XmlMgnt,
                                                Optional theRoot As String = XmlProducts,
                                                Optional errorNonExisting As Boolean = False,
                                                Optional addIt As Boolean = True,
                                                Optional uncryptKey As String = Nothing) As Boolean
            Dim FunctionResult As Boolean = False
            If Not (theXml Is Nothing) Then
                ' The store's automatic load and save flags are saved here, switched off for the
                ' edit, and put back in Finally, so even an exception leaves the caller's settings
                ' unchanged.
                Dim currentAutoLoadStact As Boolean = theXml.AutoFileLoading
                Dim currentAutoSaveStact As Boolean = theXml.AutoFileSaving
                Try
                    theXml.AutoFileLoading = False
                    theXml.AutoFileSaving = False

                    logIt("Delete- Xml values setting Load & Save to false: " & theXml.AutoFileLoading & "-" & theXml.AutoFileSaving, False)
                    Dim thePath As String = "/Root/" & theRoot
                    ' addIt is passed on to the path check, and thePath is given as its third
                    ' argument, the same way PushToXml prepares the path.
                    If theXml.isPathExist(thePath & "/" & XmlProduct, addIt, thePath) > 0 Then
                        logIt("Xml path exists: " & XmlProduct, False)
                        If theXml.DeleteElement(thePath, XmlProduct, "id", Id.ToString) Then
                            logIt("Xml product node is deleted: " & Id.ToString, False)
                        Else
                            logIt("Xml product node is not deleted: " & Id.ToString, False)
                        End If
                        FunctionResult = True
                    Else
                        logIt("Unable to delete Xml product (" & addIt & "), path does not exist: " & XmlProduct, False)

                        If Not errorNonExisting Then
                            If theXml.isPathExist(thePath, addIt) >= 0 Then FunctionResult = True
                        End If
                    End If
                Catch ex As Exception
                    ErrorListMgnt.AddError(InfoLabel & "- data deleting to Xml Doc failed." & "|" & ex.Message, False, False, True, True)
                Finally
                    theXml.AutoFileLoading = currentAutoLoadStact
                    theXml.AutoFileSaving = currentAutoSaveStact
                    logIt("Delete- Xml values setting Load & Save to default: " & theXml.AutoFileLoading & "-" & theXml.AutoFileSaving, False)
                End Try
            End If
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Loads the product whose id is idProduct from /Root/&lt;theRoot&gt;. idProduct must be
        ''' above zero. When setId is above zero, the loaded object takes that id instead, so a
        ''' stored record can be read in under a different id. Returns True only when a matching
        ''' node was found and loaded.
        ''' </summary>
        Public Overloads Function SetFromXml(ByRef theXml As Global.LibraryGlobal.XmlDataMgnt.XmlMgnt,
                                             ByVal idProduct As Long,
                                             Optional theRoot As String = XmlProducts,
                                             Optional setId As Long = Nothing,
                                             Optional uncryptKey As String = Nothing) As Boolean
            Dim FunctionResult As Boolean = False
            If Not (theXml Is Nothing) AndAlso idProduct > 0 Then
                Dim currentAutoLoadStact As Boolean = theXml.AutoFileLoading
                Dim currentAutoSaveStact As Boolean = theXml.AutoFileSaving
                Try
                    theXml.AutoFileLoading = False
                    theXml.AutoFileSaving = False

                    logIt("Xml values setting Load & Save to false: " & theXml.AutoFileLoading & "-" & theXml.AutoFileSaving, False)
                    Dim thePath As String = "/Root/" & theRoot
                    If theXml.isPathExist(thePath, True) >= 0 Then
                        logIt("Xml node exist: " & thePath, False)

                        If theXml.isPathExist(thePath & "/" & XmlProduct, False) > 0 Then
                            logIt("Xml product node exist: " & XmlProduct, False)
                            ' FindElement's result goes straight to SetFromXmlNode, which returns
                            ' False for Nothing. A missing id therefore simply leaves the result
                            ' False.
                            If SetFromXmlNode(theXml, theXml.FindElement(thePath, XmlProduct, "id", idProduct.ToString)) Then
                                logIt("Xml product node found: " & idProduct.ToString, False)

                                ' setId is applied after loading because SetFromXmlNode overwrites
                                ' Id from the node's id attribute.
                                If setId > 0 Then
                                    logIt("Set Id to another: [" & Id & "][" & setId & "]", False)
                                    Id = setId
                                End If
                                FunctionResult = True
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ErrorListMgnt.AddError(InfoLabel & "- data seting from id failed: " & CStr(idProduct) & "|" & ex.Message, False, False, True, True)
                Finally
                    theXml.AutoFileLoading = currentAutoLoadStact
                    theXml.AutoFileSaving = currentAutoSaveStact
                    logIt("SetFrom- Xml values setting Load & Save to default: " & theXml.AutoFileLoading & "-" & theXml.AutoFileSaving, False)
                End Try
            End If
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Loads fields from one Product node in the shape PushToXml writes. The id attribute is
        ''' required: without it an error is logged, False is returned and nothing else is read. For
        ''' any other element or attribute that is absent, the current value is kept, except the
        ''' dates, which fall back to Now.
        ''' </summary>
        Public Function SetFromXmlNode(ByRef theXml As Global.LibraryGlobal.XmlDataMgnt.XmlMgnt,
                                       ByVal theNode As Xml.XmlNode) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If theNode Is Nothing Then
                    Exit Function
                End If
                Dim theSubNode As Xml.XmlNode = Nothing
                Dim theAttNode As Xml.XmlAttribute = Nothing

                theAttNode = CType(theNode.Attributes.GetNamedItem("id"), Xml.XmlAttribute)
                If Not (theAttNode Is Nothing) Then
                    Id = CLng(theAttNode.InnerText)
                Else
                    ErrorListMgnt.AddError(InfoLabel & "- unable to load Product node with empty: id" & "|" & theNode.Name, False, False, True, True)
                    Exit Function
                End If

                ' Created and Changed are set to Now first, so a missing or unparsable date
                ' attribute results in the current time instead of the previous value.
                Created = Now
                theAttNode = CType(theNode.Attributes.GetNamedItem("created"), Xml.XmlAttribute)
                If Not (theAttNode Is Nothing) AndAlso IsDate(theAttNode.InnerText) Then
                    Created = CDate(theAttNode.InnerText)
                End If

                Changed = Now
                theAttNode = CType(theNode.Attributes.GetNamedItem("changed"), Xml.XmlAttribute)
                If Not (theAttNode Is Nothing) AndAlso IsDate(theAttNode.InnerText) Then
                    Changed = CDate(theAttNode.InnerText)
                End If

                theAttNode = CType(theNode.Attributes.GetNamedItem("Personal"), Xml.XmlAttribute)
                If Not (theAttNode Is Nothing) Then
                    Personal = CBool(theAttNode.InnerText)
                End If

                theAttNode = CType(theNode.Attributes.GetNamedItem("Reminder"), Xml.XmlAttribute)
                If Not (theAttNode Is Nothing) Then
                    Reminder = CBool(theAttNode.InnerText)
                End If

                theSubNode = theNode.SelectSingleNode("Name")
                If Not (theSubNode Is Nothing) Then
                    Name = theSubNode.InnerText
                End If

                theSubNode = theNode.SelectSingleNode("Reference")
                If Not (theSubNode Is Nothing) Then
                    Reference = theSubNode.InnerText
                End If

                theSubNode = theNode.SelectSingleNode("Code")
                If Not (theSubNode Is Nothing) Then
                    Code = theSubNode.InnerText
                End If

                theSubNode = theNode.SelectSingleNode("Description")
                If Not (theSubNode Is Nothing) Then
                    Description = theSubNode.InnerText
                End If

                theSubNode = theNode.SelectSingleNode("Tags")
                If Not (theSubNode Is Nothing) Then
                    Tags = theSubNode.InnerText
                End If
                ' The Price element carries two values: its text is the unit price and its "value"
                ' attribute is the quantity, matching the AddElement call in PushToXml. The Total
                ' element is not read, because the setters recompute it.
                theSubNode = theNode.SelectSingleNode("Price")
                If Not (theSubNode Is Nothing) Then
                    theAttNode = CType(theSubNode.Attributes.GetNamedItem("value"), Xml.XmlAttribute)
                    If Not (theAttNode Is Nothing) Then
                        Quantity = CLng(theAttNode.InnerText)
                    End If
                    If IsNumeric(theSubNode.InnerText) Then
                        UnitPrice = CDec(theSubNode.InnerText)
                    End If
                End If
                theSubNode = theNode.SelectSingleNode("Discount")
                If Not (theSubNode Is Nothing) Then
                    Discount = CDec(theSubNode.InnerText)
                End If
                theSubNode = theNode.SelectSingleNode("Tax")
                If Not (theSubNode Is Nothing) Then
                    Tax = CDec(theSubNode.InnerText)
                End If

                ' The whole product node is passed to the category object, which reads its own
                ' part of it.
                theCategory.SetFromXmlNode(theXml, theNode)

                theSubNode = theNode.SelectSingleNode("Rank")
                If Not (theSubNode Is Nothing) AndAlso IsNumeric(theSubNode.InnerText) Then
                    Rank = CInt(theSubNode.InnerText)
                End If

                theSubNode = theNode.SelectSingleNode("Web")
                If Not (theSubNode Is Nothing) Then
                    Web = Trim(theSubNode.InnerText)
                    If Not (StrIn(Web, "://")) And Len(Web) > 0 Then
                        Web = "https://" & Web
                    End If
                End If

                ' The Logo element holds the base64 photo text that PushToWindow decodes for
                ' display.
                theSubNode = theNode.SelectSingleNode("Logo")
                If Not (theSubNode Is Nothing) Then
                    logIt("Loading Image content", False)
                    Photo = theSubNode.InnerText
                End If

                theSubNode = theNode.SelectSingleNode("Notes")
                If Not (theSubNode Is Nothing) Then
                    Notes = Trim(theSubNode.InnerText)
                End If

                ' The Customs element goes to the dictionary helper. A missing element is just
                ' logged.
                If Not theXml.XmlSetDictionaryList(theNode.SelectSingleNode("Customs"), customDetail) Then
                    logIt("Unable to load Xml customs list.", False)
                End If

                theSubNode = theNode.SelectSingleNode("Historical")
                If Not (theSubNode Is Nothing) Then
                    ' A Historical element replaces any existing history list with a new one
                    ' loaded from that element. Without that element, the current Histories is
                    ' kept.
                    Histories = New HistoryView.ClassHistoryList(logActivity, False)
                    If Histories Is Nothing Then
                        logIt("Unable to load Xml Historical, information in null object: " & CStr(Id), False)
                    Else
                        If Not Histories.SetFromXmlNode(theSubNode, True) Then
                            logIt("Unable to set from Xml Historical data of Product object: " & CStr(Id), False)
                        End If
                    End If
                End If

                theSubNode = theNode.SelectSingleNode("ExternalLinks")
                If Not (theSubNode Is Nothing) Then
                    ' Unlike history, an existing link list is reused and filled from the
                    ' ExternalLinks element, not replaced.
                    If externalLinks Is Nothing Then
                        externalLinks = New ExternalLinkMgnt.ClassExternalLinkList(logActivity)
                    End If
                    If Not (externalLinks Is Nothing) Then
                        If Not externalLinks.SetFromXmlNode(theSubNode) Then
                            logIt("Unable to load Product external links from Xml object: " & "ExternalLinks", False)
                        End If
                    End If
                End If

                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting Product object from Xml Node failed" & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Writes this product as a new Product node under /Root/&lt;theRoot&gt;. By default the
        ''' previous node with the same Id is deleted first, so saving replaces it. With
        ''' dontDeletePrevious True, no delete is done and an existing node with the same id stays
        ''' beside the new one. The result is that of the final AddNode.
        ''' </summary>
        Public Overloads Function PushToXml(ByRef theXml As Global.LibraryGlobal.XmlDataMgnt.XmlMgnt,
                                            Optional dontDeletePrevious As Boolean = False,
                                            Optional theRoot As String = XmlProducts,
                                            Optional uncryptKey As String = Nothing) As Boolean
            Dim FunctionResult As Boolean = False
            If Not (theXml Is Nothing) Then
                Dim currentAutoLoadStact As Boolean = theXml.AutoFileLoading
                Dim currentAutoSaveStact As Boolean = theXml.AutoFileSaving
                Try
                    theXml.AutoFileLoading = False
                    theXml.AutoFileSaving = False

                    logIt("Push Xml values setting Load & Save to false: " & theXml.AutoFileLoading & "-" & theXml.AutoFileSaving, False)
                    Dim thePath As String = "/Root/" & theRoot
                    Dim theNode As Xml.XmlNode = Nothing

                    ' If the delete step fails, nothing is written and False is returned, so a
                    ' save never adds a second copy in that case.
                    If Not dontDeletePrevious Then
                        If DeleteXmlNode(theXml, theRoot) Then
                        Else
                            ErrorListMgnt.AddError(InfoLabel & "- unable to push values to Xml Product database" & "|" & "deleting operation failed from: " & thePath, False, False, True, True)
                            Exit Try
                        End If
                    Else
                        theXml.isPathExist(thePath & "/" & XmlProduct, True, thePath)
                    End If

                    ' The node is built detached, attributes and children are filled in, and then
                    ' AddNode attaches it as the last step. A failure part-way through adds
                    ' nothing.
                    theNode = theXml.CreateNode(thePath, XmlProduct)
                    If theNode Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- unable to add product node.|" & thePath & "/" & XmlProduct, False, False, True, True)
                        Exit Try
                    End If
                    ' From here on thePath points at the Product element and is given to the link
                    ' and history writers as their parent path.
                    thePath &= "/" & XmlProduct
                    logIt("Adding product Xml node: " & Id.ToString, False)

                    theXml.SetAttribute(theNode, theXml.CreateAttribute("id", Id.ToString))
                    theXml.SetAttribute(theNode, theXml.CreateAttribute("created", Created.ToString))
                    theXml.SetAttribute(theNode, theXml.CreateAttribute("changed", Changed.ToString))

                    ' Text elements are written only when non-empty, so on reload an absent
                    ' element leaves the field unchanged. Price, Discount, Tax, Total and Rank are
                    ' always written.
                    If Len(Name) > 0 Then
                        theXml.AddElement(theNode, "Name", Name, , "id")
                    End If

                    If Len(Reference) > 0 Then
                        theXml.AddElement(theNode, "Reference", Reference, , "id")
                    End If
                    If Len(Code) > 0 Then
                        theXml.AddElement(theNode, "Code", Code, , "id")
                    End If
                    If Len(Description) > 0 Then
                        theXml.AddElement(theNode, "Description", Description, , "id")
                    End If
                    If Len(Tags) > 0 Then
                        theXml.AddElement(theNode, "Tags", Tags, , "id")
                    End If

                    ' Quantity goes into the Price element's "value" attribute, where
                    ' SetFromXmlNode looks for it.
                    theXml.AddElement(theNode, "Price", UnitPrice.ToString, Quantity.ToString, "value")
                    theXml.AddElement(theNode, "Discount", Discount.ToString, , "id")
                    theXml.AddElement(theNode, "Tax", Tax.ToString, , "id")
                    theXml.AddElement(theNode, "Total", Total.ToString, , "id")

                    theXml.SetAttribute(theNode, theXml.CreateAttribute("Personal", Personal.ToString))
                    theXml.SetAttribute(theNode, theXml.CreateAttribute("Reminder", Reminder.ToString))
                    If Len(Notes) > 0 Then
                        theXml.AddElement(theNode, "Notes", Notes, , "id")
                    End If
                    theXml.AddElement(theNode, "Rank", CStr(Rank), , "id")

                    If Len(Web) > 0 Then
                        If Not (StrIn(Web, "://")) Then
                            Web = "https://" & Web
                        End If
                        theXml.AddElement(theNode, "Web", Web, , "id")
                    End If
                    ' Photo is written whenever it is not Nothing, including when it is an empty
                    ' string.
                    If Not (Photo Is Nothing) Then
                        theXml.AddElement(theNode, "Logo", Photo, , "id")
                    End If

                    ' The category writer gets the root name with any "/Root/" part removed,
                    ' together with the product node.
                    If Not theCategory.PushToXml(theXml, theRoot.Replace("/Root/", ""), theNode, , True) Then
                        logIt("Unable to save Categories to Xml database: /Root/" & theRoot, False)
                    End If

                    If Not theXml.XmlPushDictionaryList(theNode, thePath, customDetail, "Customs") Then
                        logIt("Customs list is empty.", False)
                    End If

                    If Not (externalLinks Is Nothing) Then
                        If Not (externalLinks.PushToXml(theXml, thePath, theNode, logActivity)) Then
                            logIt("Unable to save contact External links list.", False)
                        End If
                    End If

                    If Not (Histories Is Nothing) Then
                        If Not Histories.PushToXml(theXml, thePath.Replace("/Root/", ""), theNode, False) Then
                            logIt("Unable to push Xml Historical data: " & thePath, False)
                        End If
                    End If

                    FunctionResult = theXml.AddNode("/Root/" & theRoot, theNode)

                Catch ex As Exception
                    ErrorListMgnt.AddError(InfoLabel & "- data pushing to Xml Doc failed." & "|" & ex.Message, False, False, True, True)
                Finally
                    theXml.AutoFileLoading = currentAutoLoadStact
                    theXml.AutoFileSaving = currentAutoSaveStact
                    logIt("PushToXml- Xml values setting Load & Save to default: " & theXml.AutoFileLoading & "-" & theXml.AutoFileSaving, False)
                End Try
            End If
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Exports the stored Product node for idProduct to theFile. Nothing is written, and False
        ''' is returned, when the arguments fail the guard. It is also blocked when the node's
        ''' Personal attribute is true and displayPrivate is False. Otherwise the result is that of
        ''' XmlDataMgnt.WriteNodeToFile.
        ''' </summary>
        Public Function WriteXmlNodeToFile(ByRef theXml As Global.LibraryGlobal.XmlDataMgnt.XmlMgnt,
                                           ByVal idProduct As Long,
                                           ByVal theFile As String,
                                           Optional theRoot As String = XmlProducts,
                                           Optional displayPrivate As Boolean = True) As Boolean
            Dim FunctionResult As Boolean = False
            ' A store that is Nothing, an id of zero or less, or an empty file name returns False
            ' before any flag is touched.
            If theXml Is Nothing Or idProduct <= 0 Or Len(theFile) <= 0 Then
                Exit Function
            End If
            Dim currentAutoLoadStact As Boolean = theXml.AutoFileLoading
            Dim currentAutoSaveStact As Boolean = theXml.AutoFileSaving
            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                Dim theNode As Xml.XmlNode = XmlProductExists(theXml, idProduct, theRoot)
                Dim thePrivate As Xml.XmlAttribute = CType(theNode.Attributes.GetNamedItem("Personal"), Xml.XmlAttribute)
                ' Only a Personal attribute that is present and true blocks the export, and only
                ' when displayPrivate is False. A node without the attribute is always written.
                If Not (thePrivate Is Nothing) AndAlso CBool(thePrivate.InnerText) And Not (displayPrivate) Then
                    logIt("Xml Product node witing is stopped. Private record is not authorized.", False)
                Else
                    FunctionResult = XmlDataMgnt.WriteNodeToFile(theNode, theFile)
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- writing Xml node to file failed: " & CStr(idProduct) & "|" & ex.Message, False, False, True, True)
            Finally
                theXml.AutoFileLoading = currentAutoLoadStact
                theXml.AutoFileSaving = currentAutoSaveStact
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Adds or updates one custom field keyed by theType. With acceptNulContent False, blank or
        ''' whitespace-only content is refused. With replaceIfExist False, an existing key keeps its
        ''' value and False is returned. For example, setting "Color" to "Red" and then to "Blue"
        ''' without replacement leaves "Red".
        ''' </summary>
        Public Function SetCustom(ByVal theContent As String, ByVal theType As String,
                                  Optional replaceIfExist As Boolean = True,
                                  Optional acceptNulContent As Boolean = True) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If Not (acceptNulContent) AndAlso Len(Trim(theContent)) <= 0 Then
                    Exit Try
                End If

                ' The dictionary is created on the first custom field. This is also the only way
                ' customDetail becomes non-Nothing here apart from loading and the window.
                If customDetail Is Nothing Then
                    customDetail = New Dictionary(Of String, String)
                End If

                If Not (customDetail Is Nothing) Then
                    If Not customDetail.ContainsKey(theType) Then
                        customDetail.Add(theType, theContent)

                    Else
                        If replaceIfExist Then
                            customDetail.Item(theType) = theContent
                        Else
                            Exit Try
                        End If
                    End If
                    FunctionResult = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting custom field operation failed: " & theType & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Returns a new dictionary holding the same keys and values, so adding or removing entries
        ''' in the result does not change customDetail. Returns Nothing when there are no custom
        ''' fields.
        ''' </summary>
        Public Function GetCustomValues() As Dictionary(Of String, String)
            Dim FunctionResult As Dictionary(Of String, String) = Nothing
            Try
                If Not (customDetail Is Nothing) Then
                    FunctionResult = New Dictionary(Of String, String)
                    For Each CustomType In customDetail.Keys
                        FunctionResult.Add(CustomType, customDetail.Item(CustomType))
                    Next
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to get customs list." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Creates the link list on first use and adds one labelled link of the given type. Returns
        ''' the list's own result, or False after a logged error.
        ''' </summary>
        Private Function SetExternalLink(ByVal theContent As String, ByVal theLabel As String, Optional linkType As ExternalLinkMgnt.ExternalType = ExternalLinkMgnt.ExternalType.web) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                If externalLinks Is Nothing Then externalLinks = New ExternalLinkMgnt.ClassExternalLinkList(logActivity)
                If Not (externalLinks Is Nothing) Then
                    FunctionResult = externalLinks.AddLinkValue(theLabel, theContent, linkType)
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting external link operation failed: " & theLabel & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Maps one grid row onto this product by column name, or by header text when the name is
        ''' empty, from "Column1" to "Column16". Empty cells and unknown columns are skipped. Values
        ''' are trimmed and parsed as each field needs. Returns True only when Name is non-empty
        ''' afterwards, so a row without a name is reported as not imported even if other fields
        ''' were set.
        ''' </summary>
        Public Function Import(dataRow As DataGridViewRow) As Boolean
            Dim FunctionResult As Boolean = False
            ' theHeader is declared outside the loop so the error message can name the column
            ' being processed when an exception occurred.
            Dim theHeader As String = Nothing
            Try
                If dataRow Is Nothing Then Exit Try

                Dim theCellValue As String = Nothing
                For CellColumnIndex = 0 To dataRow.Cells.Count - 1
                    If Not (dataRow.Cells(CellColumnIndex).Value Is Nothing) AndAlso Len(dataRow.Cells(CellColumnIndex).Value.ToString) > 0 Then
                        theCellValue = Trim(dataRow.Cells(CellColumnIndex).Value.ToString)

                        theHeader = dataRow.DataGridView.Columns(CellColumnIndex).Name
                        If Len(theHeader) <= 0 Then theHeader = dataRow.DataGridView.Columns(CellColumnIndex).HeaderText

                        Select Case theHeader
                            Case "Column1"
                                ' After a normal construction theCategory already exists, so a
                                ' Column1 value is normally appended to the selected list. A new
                                ' category built from the value as its main category is created
                                ' only when none exists.
                                If theCategory Is Nothing Then
                                    theCategory = New ClassCategoryMgnt.ClassCategory(logActivity, theCellValue)
                                Else
                                    If theCategory.CategorySelected Is Nothing Then theCategory.CategorySelected = New List(Of String)
                                    If Not (theCategory.CategorySelected Is Nothing) Then theCategory.CategorySelected.Add(theCellValue)
                                End If

                            Case "Column2"
                                If IsDate(theCellValue) Then
                                    Created = CDate(theCellValue)
                                End If

                            Case "Column3"
                                ' CBool is applied without a check, so text it cannot convert
                                ' raises an exception. That stops the import at this column, and
                                ' the error names it through theHeader.
                                Personal = CBool(theCellValue)

                            Case "Column4"
                                Reminder = CBool(theCellValue)

                            Case "Column5"
                                Reference = theCellValue

                            Case "Column6"
                                Name = theCellValue

                            Case "Column7"
                                Code = theCellValue

                            Case "Column8"
                                If IsNumeric(theCellValue) Then
                                    UnitPrice = CDec(theCellValue)
                                End If

                            Case "Column9"
                                Description = theCellValue

                            Case "Column10"
                                If IsNumeric(theCellValue) Then
                                    Tax = CDec(theCellValue)
                                End If

                            Case "Column11"
                                Web = theCellValue
                                If Not (StrIn(Web, "://")) And Len(Web) > 0 Then
                                    Web = "https://" & Web
                                End If

                            Case "Column12"
                                Notes = theCellValue

                            Case "Column13"
                                If IsNumeric(theCellValue) Then Rank = CInt(theCellValue)

                            Case "Column14"
                                ' Columns 14 to 16 each become a link of type myself, labelled
                                ' with a language label followed by " 1", " 2" or " 3". The result
                                ' of SetExternalLink is not checked.
                                SetExternalLink(theCellValue, LanguageMgnt.GetClassLabel("Contact", 26) & " 1", ExternalLinkMgnt.ExternalType.myself)

                            Case "Column15"
                                SetExternalLink(theCellValue, LanguageMgnt.GetClassLabel("Contact", 26) & " 2", ExternalLinkMgnt.ExternalType.myself)

                            Case "Column16"
                                SetExternalLink(theCellValue, LanguageMgnt.GetClassLabel("Contact", 26) & " 3", ExternalLinkMgnt.ExternalType.myself)

                        End Select
                    End If
                Next

                If Len(Name) > 0 Then
                    FunctionResult = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- importing Product row values operation failed: " & theHeader & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

    End Class

End Module
