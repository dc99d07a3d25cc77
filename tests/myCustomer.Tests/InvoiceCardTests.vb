''' <summary>
''' The jobs of the invoice card, run from the
''' program's start on a book that each test makes, through the card's own handlers.
''' </summary>
Public Class InvoiceCardTests
    Inherits ProgramTest

    ' The company, the contact and the products of the test's books, as the program stores them.
    Private Const Companies As String = "<Companies><Company id=""200"" created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" Personal=""False"" Reminder=""False"">" &
        "<CompanyName>Acme</CompanyName><Addresses><Address key=""Office"" default=""True""><Street>2 avenue Basse</Street><Zipcode>75001</Zipcode><City>Paris</City></Address></Addresses>" &
        "<Rank>0</Rank><Email Emailing=""False"">info@acme.example</Email><Phones><Phone><Data>0908070605</Data><Type>Office</Type></Phone></Phones></Company></Companies>"
    ''' <summary>
    ''' A contact nests: an outer Contact (id 300) holds the inner Contact (id 301) with the names,
    ''' address and phone. A Professional part ties it to the company by name. A picked contact is
    ''' later tagged with the outer id.
    ''' </summary>
    Private Const Contacts As String = "<Contacts><Contact id=""300"" created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"">" &
        "<Contact id=""301"" created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" Personal=""False"" Reminder=""False"" Gender=""0""><Firstname>Anne</Firstname><Lastname>MARTIN</Lastname><Rank>0</Rank>" &
        "<Addresses><Address key=""Home"" default=""True""><Street>1 rue Haute</Street><Zipcode>69001</Zipcode><City>Lyon</City></Address></Addresses>" &
        "<Phones><Phone><Data>0102030405</Data><Type>Home</Type></Phone></Phones></Contact>" &
        "<Professional id=""302""><Company id=""0"">Acme</Company></Professional></Contact></Contacts>"
    ''' <summary>
    ''' The one product is priced 50, with no discount and a tax of 20 percent. A line of one such
    ''' product totals 50 × 1.20 = 60.
    ''' </summary>
    Private Const Products As String = "<Products><Product id=""100"" created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" Personal=""False"" Reminder=""False"">" &
        "<Name>Chair</Name><Reference>CH-1</Reference><Price value=""1"">50</Price><Discount>0</Discount><Tax>20</Tax><Rank>0</Rank></Product></Products>"

    ''' <summary>
    ''' It is set in the constructor. xUnit builds a new instance of the class for every test, so
    ''' each test gets its own book and main window.
    ''' </summary>
    Private ReadOnly theMain As AddressBookForm

    ' Every test opens the main window on a new book holding the company Acme, the contact Anne
    ' Martin and the product Chair, and shows the Invoices page.
    Public Sub New()
        Dim theBook As String = Harness.NewBook()
        ' The three record files are written before ShowMain, so the window opens on a book that
        ' already holds them.
        Harness.WriteRecords(theBook, "Company", Companies)
        Harness.WriteRecords(theBook, "Contact", Contacts)
        Harness.WriteRecords(theBook, "Product", Products)
        theMain = Harness.ShowMain(theBook)
        theMain.TabDatabase.SelectedTab = theMain.TabPageInvoice
        Harness.Pump(100)
    End Sub

    ' Adds an invoice from the main window: fillIt fills its card and presses OK or Cancel.
    Private Sub AddInvoice(fillIt As Action(Of InvoiceDialog))
        ' The card opens from the toolbar click, and the queued handler is what fills it and ends
        ' it with OK or Cancel.
        Harness.Answer(Of InvoiceDialog)(fillIt)
        theMain.ToolInvoiceAdd.PerformClick()
    End Sub

    ' The stored invoice titled theTitle.
    Private Shared Function Stored(theTitle As String) As Xml.XmlNode
        ' The book made by NewBook() with no name lies in the Book folder of MainDir. The result
        ' is Nothing when no invoice has that title, which the cancel test relies on.
        Return Harness.LoadXml(Harness.MainDir & "Book" & Path.DirectorySeparatorChar & "Invoice.xml").SelectSingleNode("/Root/Invoices/Invoice[Title='" & theTitle & "']")
    End Function

    <Fact>
    Public Sub HeaderTypeStatusCategoryDateAndId()
        ' It is filled inside the card's handler and read by nothing in this test until the
        ' handler has run.
        Dim theId As String = Nothing
        Dim theOffered As New List(Of String)
        AddInvoice(Sub(d)
                                ' The enumeration values serve as list indexes, so these asserts
                                ' hold only while the enumeration order matches the order of the
                                ' list.
                                d.ListInvoiceType.SelectedIndex = InvoiceMgnt.InvoiceType.Quote
                                d.ListInvoiceStatus.SelectedIndex = InvoiceMgnt.InvoiceStatus.Finished
                                ' The category window opened by the next click is answered by
                                ' adding Repair. It also records every category the window
                                ' offered.
                                Harness.AnswerChecks(theNew:={"Repair"}, theOffered:=theOffered)
                                d.ButtonCategory.PerformClick()
                                d.DateTimeBilling.Value = New Date(2026, 3, 5)
                                ' The id is built from the date, type and status already set, so
                                ' this click must come after them.
                                d.ButtonCreateID.PerformClick()
                                theId = d.TextID.Text
                                d.TextTitle.Text = "Chairs"
                                d.TextRef.Text = "REF-1"
                                d.OK_Button.PerformClick()
                            End Sub)
        Dim theNode As Xml.XmlNode = Stored("Chairs")
        Assert.Equal("Quote", theNode.Attributes("type").Value)
        Assert.Equal("Finished", theNode.Attributes("status").Value)
        Assert.Contains("Repair", theNode.SelectNodes("Categories/Category").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        ' A book with no invoice categories of its own offers the default ones.
        Assert.Equal(AddressBookMgnt.GetDefaultInvoiceCategories().OrderBy(Function(c) c), theOffered.Intersect(AddressBookMgnt.GetDefaultInvoiceCategories()).OrderBy(Function(c) c))
        Assert.DoesNotContain("", theOffered)
        ' The date is stored as the short date text of the current culture.
        Assert.Equal(New Date(2026, 3, 5).ToShortDateString, theNode.SelectSingleNode("Date").InnerText)
        ' The id: year-month of the date, first letters of type and status, then a number of now.
        Assert.StartsWith("2026-3QF", theId)
        Assert.Equal(theId, theNode.SelectSingleNode("Document_id").InnerText)
        Assert.Equal("REF-1", theNode.SelectSingleNode("Reference").InnerText)
        Assert.Equal(1, theMain.DataGridInvoice.Rows.Count)
    End Sub

    <Fact>
    Public Sub TitleRequiredAndCancelStoresNothing()
        Dim theStates As New List(Of Boolean)
        AddInvoice(Sub(d)
                                d.TextTitle.Text = "Chairs"
                                ' The OK button follows the title: enabled while it has text,
                                ' disabled once it is emptied.
                                theStates.Add(d.OK_Button.Enabled)
                                d.TextTitle.Text = ""
                                theStates.Add(d.OK_Button.Enabled)
                                d.Cancel_Button.PerformClick()
                            End Sub)
        Assert.Equal({True, False}, theStates)
        Assert.Equal(0, theMain.DataGridInvoice.Rows.Count)
        Assert.Null(Stored("Chairs"))
    End Sub

    ' Answers the picking of a company or contact: the first in the list, its first address, then
    ' the message that the address is in.
    Private Shared Sub ReplyPick()
        ' The three answers serve in turn the pick window, the window of the record's addresses,
        ' and the message that closes the pick.
        Harness.AnswerPick()
        Harness.Press("OK_Button")
        Harness.Press("OK_Button")
    End Sub

    Private Shared Function Lines(theList As ListView) As List(Of String)
        ' Lines with empty text are dropped, so the lists compare only the shown values.
        Return theList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).Where(Function(t) Len(t) > 0).ToList
    End Function

    <Fact>
    Public Sub ShipperRecipientAndDeliveryPicked()
        Dim theShown As New Dictionary(Of String, List(Of String))
        AddInvoice(Sub(d)
                                d.TextTitle.Text = "Chairs"
                                ReplyPick()
                                ' The company becomes the shipper and the contact the recipient,
                                ' each through one full pick.
                                d.ButtonShipperCompany.PerformClick()
                                ReplyPick()
                                d.ButtonRecipientContact.PerformClick()
                                ' Ticking delivery fills it with the recipient's lines.
                                d.CheckDelivry.Checked = True
                                theShown("Shipper") = Lines(d.SetShipper)
                                theShown("Recipient") = Lines(d.SetRecipient)
                                theShown("Delivry") = Lines(d.SetDelivry)
                                ' The picked ones are called and mailed from the card.
                                d.ButtonRecipientPhone.PerformClick()
                                d.ButtonShipperEmail.PerformClick()
                                d.OK_Button.PerformClick()
                            End Sub)
        Assert.Contains("Acme", theShown("Shipper"))
        Assert.Contains("2 avenue Basse", theShown("Shipper"))
        Assert.Contains("1 rue Haute", theShown("Recipient"))
        Assert.Equal(theShown("Recipient"), theShown("Delivry"))
        ' Opened waits up to 5000 ms for two opened links. They are sorted because the two may
        ' come in either order.
        Assert.Equal({"mailto:info@acme.example", "tel:0102030405"}, Harness.Opened(5000, 2).OrderBy(Function(o) o))
        Dim theNode As Xml.XmlNode = Stored("Chairs")
        ' The stored Tag starts with the id of the picked record and the ]|[ separator: 200 for
        ' the company, 300 for the outer contact.
        Assert.StartsWith("200]|[", theNode.SelectSingleNode("Addresses/Shipper").Attributes("Tag").Value)
        Assert.StartsWith("300]|[", theNode.SelectSingleNode("Addresses/Recipient").Attributes("Tag").Value)
        ' The delivery is stored as a reference to the recipient rather than as its own copy of
        ' the lines.
        Assert.Equal("Recipient", theNode.SelectSingleNode("Addresses/Delivry").Attributes("equalContentThan").Value)
        Assert.Contains("Acme", theNode.SelectSingleNode("Addresses/Shipper").InnerText)
        ' The card shows them back, the delivery still following the recipient.
        theMain.DataGridInvoice.Rows(0).Selected = True
        Dim theBack As New List(Of String)
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             theBack.Add(String.Join(",", Lines(d.SetShipper)))
                                             theBack.Add(String.Join(",", Lines(d.SetRecipient)))
                                             theBack.Add(d.CheckDelivry.Checked.ToString)
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceChange.PerformClick()
        ' The reopened card shows the same lines, with the delivery box ticked again.
        Assert.Equal({String.Join(",", theShown("Shipper")), String.Join(",", theShown("Recipient")), "True"}, theBack)
    End Sub

    ' Sets the line theIndex of a product line window to theValue through its own editor
    ' (double-click: a text, a number or a percent window).
    Private Shared Sub EditLine(theWindow As ProductViewDialog, theIndex As Integer, theValue As String)
        ' The selection is cleared so that only the line at theIndex is selected when the
        ' double-click arrives.
        theWindow.SetProduct.SelectedItems.Clear()
        theWindow.SetProduct.Items(theIndex).Selected = True
        ' The editor is found by its type name. A number editor has a NumericValue box and any
        ' other a TextValue box, so the value is set whichever kind opens.
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theNumber As Control() = f.Controls.Find("NumericValue", True)
                                    If theNumber.Length > 0 Then
                                        DirectCast(theNumber(0), NumericUpDown).Value = CDec(theValue)
                                    Else
                                        Harness.Find(Of TextBox)(f, "TextValue").Text = theValue
                                    End If
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.GetType().Name = "DialogWindow")
        ' OnDoubleClick is protected and ListView has no public way to perform a double-click, so
        ' Harness.Run raises it by name.
        Harness.Run(theWindow.SetProduct, "OnDoubleClick", EventArgs.Empty)
        Harness.Pump(50)
    End Sub

    Private Shared Function Cell(theCard As InvoiceDialog, theRow As Integer, theColumn As String) As String
        ' The cell is read by column name, so changes in the column order do not affect these
        ' helpers.
        Return CStr(theCard.DataGridProductService.Rows(theRow).Cells(theColumn).Value)
    End Function

    <Fact>
    Public Sub AddressLinesEditedDeletedAndCleared()
        Dim theSteps As New List(Of String)
        AddInvoice(Sub(d)
                                d.TextTitle.Text = "Chairs"
                                ReplyPick()
                                ' Here the company is picked as the recipient rather than the
                                ' shipper.
                                d.ButtonRecipientCompany.PerformClick()
                                ' Refreshing an address whose record did not change keeps it as it is.
                                d.ButtonRecipientRefresh.PerformClick()
                                theSteps.Add(String.Join(",", Lines(d.SetRecipient)))
                                ' A line is edited, another deleted.
                                Dim theStreet As ListViewItem = d.SetRecipient.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "2 avenue Basse")
                                theStreet.Selected = True
                                ' The text window opened by Edit is answered with the new street,
                                ' and it replaces the selected line.
                                Harness.AnswerText("3 avenue Basse")
                                d.ButtonRecipientEdit.PerformClick()
                                d.SetRecipient.SelectedItems.Clear()
                                d.SetRecipient.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "info@acme.example").Selected = True
                                ' Yes confirms the deletion of the selected email line.
                                Harness.Press("Yes_Button")
                                d.ButtonRecipientDelete.PerformClick()
                                theSteps.Add(String.Join(",", Lines(d.SetRecipient)))
                                ' The shipper is picked then cleared.
                                ReplyPick()
                                d.ButtonShipperCompany.PerformClick()
                                ' Yes confirms clearing the whole shipper block.
                                Harness.Press("Yes_Button")
                                d.ButtonShipperClear.PerformClick()
                                theSteps.Add(d.SetShipper.Items.Count.ToString)
                                d.OK_Button.PerformClick()
                            End Sub)
        ' The company's lines, in order: name, email, phone, street, then zip and city. The edit
        ' changes the street and the delete removes the email, as the second step shows.
        Assert.Equal("Acme,info@acme.example,0908070605,2 avenue Basse,75001 Paris", theSteps(0))
        Assert.Equal("Acme,0908070605,3 avenue Basse,75001 Paris", theSteps(1))
        Assert.Equal("0", theSteps(2))
        Dim theNode As Xml.XmlNode = Stored("Chairs")
        Assert.Contains("3 avenue Basse", theNode.SelectSingleNode("Addresses/Recipient").InnerText)
        ' A cleared shipper is stored with no Shipper element at all.
        Assert.Null(theNode.SelectSingleNode("Addresses/Shipper"))
    End Sub

    <Fact>
    Public Sub ProductAndServiceLinesWithTotals()
        Dim theTotals As New Dictionary(Of String, String)
        Dim theLine As String = Nothing
        AddInvoice(Sub(d)
                                d.TextTitle.Text = "Chairs"
                                ' A service typed in the product line window.
                                Harness.Answer(Of ProductViewDialog)(Sub(v)
                                                                         EditLine(v, 3, "Delivery")
                                                                         EditLine(v, 5, "2")
                                                                         EditLine(v, 6, "100")
                                                                         EditLine(v, 7, "10")
                                                                         EditLine(v, 8, "20")
                                                                         theLine = v.SetProduct.Items(9).SubItems(0).Text
                                                                         v.OK_Button.PerformClick()
                                                                     End Sub)
                                d.ToolProductServiceAdd.PerformClick()
                                ' A product of the book, taken as it is.
                                Harness.AnswerPick()
                                Harness.Answer(Of ProductViewDialog)(Sub(v) v.OK_Button.PerformClick())
                                d.ToolProductServiceSelect.PerformClick()
                                theTotals("line1") = Cell(d, 0, "LabelProduct") & "/" & Cell(d, 0, "Quantity") & "/" & CDec(Cell(d, 0, "Total"))
                                theTotals("line2") = Cell(d, 1, "LabelProduct") & "/" & Cell(d, 1, "Price") & "/" & CDec(Cell(d, 1, "Total"))
                                ' The sums over both lines: quantity 2 + 1 = 3, total 216 + 60 =
                                ' 276, discount 10 percent of 200 = 20, tax 36 + 10 = 46.
                                theTotals("lines") = CDec(d.TextQuantityList.Text) & "/" & CDec(d.TextTotalList.Text) & "/" & CDec(d.TextDiscountList.Text) & "/" & CDec(d.TextTaxList.Text)
                                ' 10% off the lines, a special tax of 5% on the rest, 10% off the total with
                                ' taxes, insurance 10, delivery 20, deposit 50.
                                d.CheckDiscountNoTax.Checked = True
                                d.TextDiscountNoTaxPercent.Text = "10"
                                d.CheckSpecialTax1.Checked = True
                                d.TextSpecialTaxLabel1.Text = "Eco"
                                d.TextSpecialTax1.Text = "5"
                                d.CheckDiscountTotal.Checked = True
                                d.TextDiscountTotalPercent.Text = "10"
                                d.TextInsuranceAmount.Text = "10"
                                d.TextDelivryCostAmount.Text = "20"
                                ' A delivery tax of 10% ticked then unticked leaves no tax.
                                d.CheckDelivryTax.Checked = True
                                d.TextDelivryTaxPercent.Text = "10"
                                d.CheckDelivryTax.Checked = False
                                ' The delivery tax reads 0 and the delivery cost total keeps the
                                ' bare 20.
                                theTotals("delivery") = CDec(d.TextDelivryAmountTax.Text) & "/" & CDec(d.TextDelivryCostTotal.Text)
                                d.TextDepositAmount.Text = "50"
                                theTotals("total") = CDec(d.TextTotal.Text) & "/" & CDec(d.TextTotalTotal.Text)
                                d.OK_Button.PerformClick()
                            End Sub)
        ' The total is shown with a currency sign, trimmed here before comparing.
        Assert.Equal("216.00", theLine.TrimStart("¤$€ ".ToCharArray))
        Assert.Equal("Delivery/2/216.00", theTotals("line1"))
        Assert.Equal("Chair/50.00/60.00", theTotals("line2"))
        Assert.Equal("3.0/276.00/20.00/46.00", theTotals("lines"))
        ' 276 - 27.60 + 12.42 = 260.82; 260.82 - 26.08 + 10 + 20 - 50 = 214.74
        Assert.Equal("260.82/214.74", theTotals("total"))
        Assert.Equal("0/20.00", theTotals("delivery"))
        Dim theNode As Xml.XmlNode = Stored("Chairs")
        Assert.Equal({"Delivery", "Chair"}, theNode.SelectNodes("Grid/Row/LabelProduct").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        ' The stored amount equals the card's final total.
        Assert.Equal(214.74D, CDec(theNode.SelectSingleNode("TotalAmount/Amount").InnerText))
        Assert.Equal("Eco", theNode.SelectSingleNode("SpecificTax1/Label").InnerText)
        Assert.Equal(50D, CDec(theNode.SelectSingleNode("Deposit/Amount").InnerText))
        ' The lines come back in the card.
        Dim theLines As Integer
        theMain.DataGridInvoice.Rows(0).Selected = True
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             ' The reopened card holds both lines again.
                                             theLines = d.DataGridProductService.Rows.Count
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceChange.PerformClick()
        Assert.Equal(2, theLines)
    End Sub

    <Fact>
    Public Sub LinesChangedDuplicatedDeletedClearedAndCsv()
        Dim theCsv As String = Harness.MainDir & "lines.csv"
        Dim theSteps As New List(Of String)
        ' Joins the line names of the card's grid, in grid order.
        Dim lineNames = Function(d As InvoiceDialog) String.Join(",", d.DataGridProductService.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LabelProduct").Value)))
        AddInvoice(Sub(d)
                                d.TextTitle.Text = "Chairs"
                                Harness.AnswerPick()
                                Harness.Answer(Of ProductViewDialog)(Sub(v) v.OK_Button.PerformClick())
                                d.ToolProductServiceSelect.PerformClick()
                                ' Change: the line's window shows the line; 3 chairs.
                                d.DataGridProductService.Rows(0).Selected = True
                                Harness.Answer(Of ProductViewDialog)(Sub(v)
                                                                         theSteps.Add(v.SetProduct.Items(3).SubItems(0).Text)
                                                                         EditLine(v, 5, "3")
                                                                         v.OK_Button.PerformClick()
                                                                     End Sub)
                                d.ToolProductServiceChange.PerformClick()
                                ' 3 × 50 = 150, plus 20 percent tax gives 180. It is the only
                                ' line, so the list total is also 180.
                                theSteps.Add(Cell(d, 0, "Quantity") & "/" & CDec(Cell(d, 0, "Total")) & "/" & CDec(d.TextTotalList.Text))
                                ' Duplicate: a copy of the line, marked, changed in its window.
                                Harness.Answer(Of ProductViewDialog)(Sub(v)
                                                                         EditLine(v, 3, "Stool")
                                                                         v.OK_Button.PerformClick()
                                                                     End Sub)
                                d.ToolProductServiceDuplicate.PerformClick()
                                theSteps.Add(lineNames(d))
                                ' Export, delete the copy, clear, then import the exported lines.
                                Harness.AnswerFile(theCsv)
                                ' The export comes before the delete and the clear, so the file
                                ' holds both lines.
                                d.ToolProductServiceExport.PerformClick()
                                d.DataGridProductService.ClearSelection()
                                ' Row 1 is the copy added by Duplicate.
                                d.DataGridProductService.Rows(1).Selected = True
                                Harness.Press("Yes_Button")
                                d.ToolProductServiceDelete.PerformClick()
                                theSteps.Add(lineNames(d))
                                Harness.Press("Yes_Button")
                                ' The Yes confirms the clear, which empties the grid and brings
                                ' the list total to 0.
                                d.ToolProductServiceClear.PerformClick()
                                theSteps.Add(lineNames(d) & "/" & CDec(d.TextTotalList.Text))
                                Harness.AnswerFile(theCsv)
                                d.ToolProductServiceImport.PerformClick()
                                ' The test calls this itself after the import and before reading
                                ' the lines.
                                d.EnableToolBarProductService()
                                theSteps.Add(lineNames(d) & "/" & CDec(d.TextTotalList.Text))
                                d.OK_Button.PerformClick()
                            End Sub)
        ' The import brings both exported lines back, giving 180 + 180 = 360.
        Assert.Equal({"Chair", "3/180.00/180.00", "Chair,Stool", "Chair", "/0.00", "Chair,Stool/360.00"}, theSteps)
        Assert.Equal({"Chair", "Stool"}, Stored("Chairs").SelectNodes("Grid/Row/LabelProduct").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
    End Sub

    <Fact>
    Public Sub NotesPrivateNotesCustomFieldsAndLogo()
        Dim theLogo As String = Harness.MainDir & "logo.png"
        ' A 30 × 20 bitmap is saved as a PNG file to serve as the logo.
        Using theImage As New Drawing.Bitmap(30, 20)
            theImage.Save(theLogo, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim theText As String = Harness.MainDir & "terms.txt"
        File.WriteAllText(theText, "Paid in 30 days.")
        Dim theCustomLabels As List(Of String) = Nothing
        AddInvoice(Sub(d)
                                d.TextTitle.Text = "Chairs"
                                d.TextInformation.Text = "Thanks. "
                                ' The caret is put at the end, so the file's text is inserted
                                ' after the text already typed.
                                d.TextInformation.SelectionStart = d.TextInformation.Text.Length
                                Harness.AnswerFile(theText)
                                d.ToolNotesFile.PerformClick()
                                d.TextPrivateNotes.Text = "Good payer"
                                ' The card offers the book's custom labels; one is filled.
                                theCustomLabels = d.DataGridCustom.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList
                                ' Row 0 takes the data for the first offered custom label, which
                                ' is the label the stored Custom is looked up by.
                                d.DataGridCustom.Rows(0).Cells(1).Value = "Yes"
                                Harness.AnswerFile(theLogo)
                                d.MenuLogoLoad.PerformClick()
                                d.OK_Button.PerformClick()
                            End Sub)
        Assert.NotEmpty(theCustomLabels)
        Dim theNode As Xml.XmlNode = Stored("Chairs")
        Assert.Equal("Thanks. Paid in 30 days.", theNode.SelectSingleNode("Notes").InnerText)
        Assert.Equal("Good payer", theNode.SelectSingleNode("PrivateNotes").InnerText)
        Assert.Equal("Yes", theNode.SelectSingleNode("Customs/Custom[Label='" & theCustomLabels(0) & "']/Data").InnerText)
        ' The logo is stored as the Base64 text of the file's bytes, unchanged.
        Assert.Equal(Convert.ToBase64String(File.ReadAllBytes(theLogo)), theNode.SelectSingleNode("Logo").InnerText)
        ' Back in the card: the logo is shown and can be cleared.
        theMain.DataGridInvoice.Rows(0).Selected = True
        Dim theShown As Drawing.Size
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             ' The reopened card shows the logo at its own 30 × 20
                                             ' size. Yes then confirms clearing it.
                                             theShown = d.PictureLogo.Image.Size
                                             Harness.Press("Yes_Button")
                                             d.MenuLogoClear.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolInvoiceChange.PerformClick()
        Assert.Equal(New Drawing.Size(30, 20), theShown)
        ' Clearing the logo removes the Logo element, while the private notes stay stored.
        Assert.Null(Stored("Chairs").SelectSingleNode("Logo"))
        Assert.Equal("Good payer", Stored("Chairs").SelectSingleNode("PrivateNotes").InnerText)
    End Sub

    <Fact>
    Public Sub CardDefaultsKeptForTheNextInvoice()
        AddInvoice(Sub(d)
                                d.TextTitle.Text = "First"
                                d.ListInvoiceType.SelectedIndex = InvoiceMgnt.InvoiceType.Order
                                d.ListInvoiceStatus.SelectedIndex = InvoiceMgnt.InvoiceStatus.Differed
                                ' The type and status chosen above are saved as defaults for the
                                ' next card.
                                d.ButtonSetDefault.PerformClick()
                                ReplyPick()
                                d.ButtonShipperCompany.PerformClick()
                                d.ButtonShipperSetDefault.PerformClick()
                                d.CheckSpecialTax1.Checked = True
                                d.TextSpecialTaxLabel1.Text = "Eco"
                                d.TextSpecialTax1.Text = "5"
                                d.TextDepositAmount.Text = "50"
                                ' The tax page is shown before its default button is pressed.
                                d.TabInvoiceDetails.SelectedTab = d.TabPageTax
                                d.ButtonTaxSetDefault.PerformClick()
                                d.TextInformation.Text = "Thanks."
                                d.ToolNotesSetDefault.PerformClick()
                                ' The custom grid is emptied and given the one label that is saved
                                ' as the default.
                                d.DataGridCustom.Rows.Clear()
                                d.DataGridCustom.Rows.Add("Order form", "")
                                d.ToolCustomSetDefault.PerformClick()
                                Harness.Answer(Of ProductViewDialog)(Sub(v)
                                                                         EditLine(v, 3, "Delivery")
                                                                         EditLine(v, 6, "15")
                                                                         v.OK_Button.PerformClick()
                                                                     End Sub)
                                d.ToolProductServiceAdd.PerformClick()
                                ' The line just added is saved as the default line.
                                d.ToolProductServiceSetDefault.PerformClick()
                                d.OK_Button.PerformClick()
                            End Sub)
        Dim theNext As New List(Of String)
        AddInvoice(Sub(d)
                                ' The next card opens with each default saved above, and is then
                                ' cancelled.
                                theNext.Add(d.ListInvoiceType.SelectedIndex & "/" & d.ListInvoiceStatus.SelectedIndex)
                                theNext.Add(String.Join(",", Lines(d.SetShipper)))
                                theNext.Add(d.CheckSpecialTax1.Checked & "/" & d.TextSpecialTaxLabel1.Text & "/" & CDec(d.TextSpecialTax1.Text) & "/" & CDec(d.TextDepositAmount.Text))
                                theNext.Add(d.TextInformation.Text)
                                theNext.Add(String.Join(",", d.DataGridCustom.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value))))
                                theNext.Add(String.Join(",", d.DataGridProductService.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LabelProduct").Value) & " " & CDec(r.Cells("Price").Value))))
                                d.Cancel_Button.PerformClick()
                            End Sub)
        Assert.Equal(CInt(InvoiceMgnt.InvoiceType.Order) & "/" & CInt(InvoiceMgnt.InvoiceStatus.Differed), theNext(0))
        Assert.Contains("Acme", theNext(1))
        ' The special tax and the deposit come back together with the tax defaults.
        Assert.Equal("True/Eco/5.00/50.00", theNext(2))
        Assert.Equal("Thanks.", theNext(3))
        Assert.Equal("Order form", theNext(4))
        ' The default line keeps its name and its price of 15.
        Assert.Equal("Delivery 15.00", theNext(5))
    End Sub

End Class
