''' <summary>
''' The jobs of the Products page and of the product card, run from the program's
''' start on a book that each test makes, through the main window's and the card's own handlers.
''' </summary>
Public Class ProductsTests
    Inherits ProgramTest

    ' Opens the main window on a new book holding Product.xml made of theProducts (Product nodes)
    ' and the product categories theCategories, and shows the Products page.
    Private Function OpenWith(theProducts As String, Optional theCategories As String = Nothing) As AddressBookForm
        ' A fresh book is made for each call, so tests never share products.
        Dim theBook As String = Harness.NewBook()
        ' When categories are given, a ProductCategory node is appended to the book's properties
        ' and the file is saved before the window opens.
        If theCategories IsNot Nothing Then
            Dim theProperties As Xml.XmlDocument = Harness.LoadXml(theBook & "AddressBook.xml")
            theProperties.SelectSingleNode("/Root/AddressBook").AppendChild(theProperties.CreateElement("ProductCategory")).InnerText = theCategories
            theProperties.Save(theBook & "AddressBook.xml")
        End If
        ' With Nothing given, no product file is written, and the book opens with the products it
        ' already had.
        If theProducts IsNot Nothing Then Harness.WriteRecords(theBook, "Product", "<Products>" & theProducts & "</Products>")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        ' The Products page is shown, and Pump lets its loading finish before the grid is read.
        theMain.TabDatabase.SelectedTab = theMain.TabPageProduct
        Harness.Pump(100)
        Return theMain
    End Function

    ' A product node as the program writes it.
    Private Shared Function ProductNode(theId As Integer, theName As String, thePrice As String, Optional theTax As String = "0",
                                        Optional isPrivate As Boolean = False, Optional isReminder As Boolean = False,
                                        Optional theMore As String = "") As String
        ' The Boolean flags are joined as True or False, which are the attribute values asserted
        ' later. Name and the extra XML are inserted unescaped, so they must already be valid XML.
        ' For example, ProductNode(100, "Chair", "12.50") gives id 100, Personal False, Reminder
        ' False and Name Chair.
        Return "<Product id=""" & theId & """ created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" Personal=""" & isPrivate &
               """ Reminder=""" & isReminder & """><Name>" & theName & "</Name><Price value=""1"">" & thePrice & "</Price><Discount>0</Discount><Tax>" &
               theTax & "</Tax><Rank>0</Rank>" & theMore & "</Product>"
    End Function

    Private Shared Function Names(theMain As AddressBookForm) As String()
        ' Returns the Label column of every grid row, in grid order. Callers sort it when the
        ' order does not matter.
        Return Harness.Values(theMain.DataGridProduct, "Label")
    End Function

    Private Shared Sub SelectRow(theMain As AddressBookForm, ParamArray theNames As String())
        ' Only the named rows are left selected, and Pump lets the selection handlers run.
        Harness.SelectOnly(theMain.DataGridProduct, "Label", theNames)
        Harness.Pump(50)
    End Sub

    <Fact>
    Public Sub ListProductsOfTheBook()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "12.50", "20", theMore:="<Reference>R-1</Reference>") &
                                                  ProductNode(101, "Desk", "99", isReminder:=True))
        ' The names are sorted, so the check does not depend on the grid's order.
        Assert.Equal({"Chair", "Desk"}, Names(theMain).OrderBy(Function(n) n))
        Dim theChair As DataGridViewRow = theMain.DataGridProduct.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Label").Value) = "Chair")
        Assert.Equal("R-1", theChair.Cells("Reference").Value)
        Assert.Equal(12.5D, CDec(theChair.Cells("Price").Value))
        ' The id cell holds the id as a string, taken from the node's id attribute.
        Assert.Equal("100", theChair.Cells("id").Value)
        ' A reminder's row takes the reminder colour.
        Dim theDesk As DataGridViewRow = theMain.DataGridProduct.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Label").Value) = "Desk")
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, theDesk.DefaultCellStyle.BackColor.ToArgb)
        ' The count label shows the number of products listed.
        Assert.Equal("2", theMain.ToolProductCount.Text)
    End Sub

    <Fact>
    Public Sub CardOfTheSelectedProduct()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "12.50") & ProductNode(101, "Desk", "99"))
        SelectRow(theMain, "Desk")
        ' The card is made from the product's node (ProductNode.xml) through the book's XSL; the row
        ' stays selected only when the card was shown.
        Assert.Equal("Desk", Harness.LoadXml(BookFile("ProductNode.xml")).SelectSingleNode("//Name").InnerText)
        ' The asserts show that selecting a row writes the product's node to ProductNode.xml and
        ' leaves that row selected.
        Assert.Equal("Desk", CStr(theMain.DataGridProduct.SelectedRows(0).Cells("Label").Value))
    End Sub

    <Fact>
    Public Sub WebPageOfTheSelectedProduct()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "12.50") & ProductNode(101, "Desk", "99"))
        SelectRow(theMain, "Chair")
        theMain.ToolProductDisplayWeb.PerformClick()
        ' The web page is written into the book's folder as Product.html, and that file is the one
        ' that is opened.
        Assert.Contains("Chair", File.ReadAllText(BookFile("Product.html")))
        Assert.Equal({BookFile("Product.html")}, Harness.Opened())
    End Sub

    <Fact>
    Public Sub AddProduct()
        ' No product file is written, so the new product is the only one in the list.
        Dim theMain As AddressBookForm = OpenWith(Nothing)
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "Lamp"
                                             d.TextReference.Text = "L-7"
                                             d.TextPrice.Text = "30"
                                             d.TextTax.Text = "20"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        Assert.Equal({"Lamp"}, Names(theMain))
        ' Stored reads Product.xml from disk, so the asserts check what was saved and not only
        ' what the grid shows.
        Dim theNode As Xml.XmlNode = Stored("Lamp")
        Assert.Equal("L-7", theNode.SelectSingleNode("Reference").InnerText)
        Assert.Equal(30D, CDec(theNode.SelectSingleNode("Price").InnerText))
        Assert.Equal(20D, CDec(theNode.SelectSingleNode("Tax").InnerText))
        ' The total follows the price and tax typed in the card: 30 plus 20% tax.
        Assert.Equal(36D, CDec(theNode.SelectSingleNode("Total").InnerText))
    End Sub

    <Fact>
    Public Sub FreeEditionAddsNoProductPast25()
        ' 25 products: the free edition still lets one more in.
        Dim theMain As AddressBookForm = OpenWith(String.Concat(Enumerable.Range(1, 25).Select(Function(i) ProductNode(100 + i, "P" & i, "1"))))
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "P26"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        ' With 25 products in the book, the 26th is still accepted.
        Assert.Equal(26, StoredNames().Count)
        ' 26 products: adding and duplicating are refused with the free edition's message.
        Dim theAdd As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolProductAdd.PerformClick()
        ' Duplicate acts on the selected product, so P1 is selected before it is clicked.
        SelectRow(theMain, "P1")
        Dim theCopy As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolProductDuplicate.PerformClick()
        Assert.Equal(26, StoredNames().Count)
        ' Both refusals start with the same message, naming 26 as the maximum reached.
        Assert.All({theAdd(), theCopy()}, Sub(m) Assert.StartsWith("The free edition's maximum number of records is reached: 26", m))
    End Sub

    <Fact>
    Public Sub ChangeProduct()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "12.50", "20"))
        SelectRow(theMain, "Chair")
        Dim theShown As String = Nothing
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             ' CInt makes the tax comparison independent of how
                                             ' the dialog formats the number.
                                             theShown = d.TextProduct.Text & "/" & CInt(d.TextTax.Text)
                                             d.TextProduct.Text = "Armchair"
                                             d.TextPrice.Text = "15"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductChange.PerformClick()
        Assert.Equal("Chair/20", theShown)
        Assert.Equal({"Armchair"}, Names(theMain))
        Dim theNode As Xml.XmlNode = Stored("Armchair")
        ' A change keeps the product's id, unlike a duplicate.
        Assert.Equal("100", theNode.Attributes("id").Value)
        Assert.Equal(15D, CDec(theNode.SelectSingleNode("Price").InnerText))
    End Sub

    <Fact>
    Public Sub DuplicateProduct()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "12.50", "20"))
        SelectRow(theMain, "Chair")
        ' The copy is made once the question is confirmed, without its card.
        Harness.Press("Yes_Button")
        theMain.ToolProductDuplicate.PerformClick()
        ' The copy takes the original name with an asterisk appended.
        Assert.Equal({"Chair", "Chair*"}, Names(theMain).OrderBy(Function(n) n))
        Dim theCopy As Xml.XmlNode = Stored("Chair*")
        ' The copy gets a new id but keeps the price and tax of the original.
        Assert.NotEqual("100", theCopy.Attributes("id").Value)
        Assert.Equal(12.5D, CDec(theCopy.SelectSingleNode("Price").InnerText))
        Assert.Equal(20D, CDec(theCopy.SelectSingleNode("Tax").InnerText))
    End Sub

    <Fact>
    Public Sub DeleteSelectedProducts()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1") & ProductNode(101, "Desk", "2") & ProductNode(102, "Lamp", "3"))
        ' Two of the three rows are selected, and a single confirmation deletes both from the grid
        ' and from the file.
        SelectRow(theMain, "Chair", "Lamp")
        Harness.Press("Yes_Button")
        theMain.ToolProductDelete.PerformClick()
        Assert.Equal({"Desk"}, Names(theMain))
        Assert.Equal({"Desk"}, StoredNames())
    End Sub

    <Fact>
    Public Sub ClearProducts()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1") & ProductNode(101, "Desk", "2"))
        ' Clear needs no selection and empties both the grid and Product.xml after one
        ' confirmation.
        Harness.Press("Yes_Button")
        theMain.ToolProductClear.PerformClick()
        Assert.Empty(Names(theMain))
        Assert.Empty(StoredNames())
    End Sub

    <Fact>
    Public Sub QuickTagAndAdvancedSearch()
        ' Lamp's name does not contain desk, but its Reference DESK-1 does, which shows the quick
        ' search covers other columns and ignores case.
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1", theMore:="<Tags>wood;red</Tags>") &
                                                  ProductNode(101, "Desk", "2", theMore:="<Tags>wood</Tags>") & ProductNode(102, "Lamp", "3", theMore:="<Reference>DESK-1</Reference>"))
        ' Quick search: the rows holding the text are selected and counted.
        Harness.AnswerText("desk")
        Harness.Press("OK_Button")
        theMain.ToolProductSearch.PerformButtonClick()
        Assert.Equal({"Desk", "Lamp"}, SelectedNames(theMain))
        ' Tag search: a tag matches as a whole, whatever its case.
        Harness.AnswerText("WOOD")
        Dim theCount As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolProductSearchTags.PerformClick()
        Assert.Equal({"Chair", "Desk"}, SelectedNames(theMain))
        ' The count message ends with the number of rows found, here Chair and Desk.
        Assert.EndsWith("2", theCount())
        ' Advanced search: in one column.
        Harness.AnswerText("desk", theMain.DataGridProduct.Columns("Reference").HeaderText)
        theMain.ToolProductSearchAdvanced.PerformClick()
        Assert.Equal({"Lamp"}, SelectedNames(theMain))
    End Sub

    <Fact>
    Public Sub SearchExtendedOpensTheFoundCard()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1", theMore:="<Description>oak wood</Description>") &
                                                  ProductNode(101, "Desk", "2"))
        ' The input answer gives the text to search for, and the pick answer collects the hits it
        ' was offered into the list.
        Harness.AnswerInput("oak wood")
        Dim theFound As New List(Of String)
        Harness.AnswerPick(theFound:=theFound)
        Dim theCard As String = Nothing
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             theCard = d.TextProduct.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductSearchExtended.PerformClick()
        ' A single hit is offered, and its text begins with the product name and a bar.
        Assert.StartsWith("Chair|", theFound.Single())
        Assert.Equal("Chair", theCard)
    End Sub

    <Fact>
    Public Sub PrintTheList()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1") & ProductNode(101, "Desk", "2"))
        ' The print answer gives back the title the printout was given, which is the Products
        ' tab's text.
        Dim theTitle As Func(Of String) = Harness.AnswerPrint()
        theMain.ToolProductPrint.PerformClick()
        Assert.Equal(theMain.TabPageProduct.Text, theTitle())
    End Sub

    <Fact>
    Public Sub ExportTheListToCsv()
        ' Chair's reference holds the CSV separator, so it will be quoted in the export.
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "12.50", theMore:="<Reference>R;1</Reference>") & ProductNode(101, "Desk", "2"))
        Dim theFile As String = Harness.MainDir & "products.csv"
        Harness.Press("No_Button")
        Harness.AnswerFile(theFile)
        theMain.ToolProductExport.PerformButtonClick()
        Dim theLines As String() = File.ReadAllLines(theFile)
        ' The file holds a header line plus one line per product.
        Assert.Equal(3, theLines.Length)
        Assert.Equal("Label;Reference;Code;Price;Tax;Description", theLines(0))
        ' A value holding the separator is quoted (the question to split it was answered No).
        Assert.Contains("Chair;""R;1"";;12.50;0;", theLines)
    End Sub

    <Fact>
    Public Sub ExportSelectedProductsToXml()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "12.50") & ProductNode(101, "Desk", "2"))
        ' Only the selected product goes into the XML export.
        SelectRow(theMain, "Desk")
        Dim theFile As String = Harness.MainDir & "products.xml"
        Harness.AnswerFile(theFile)
        theMain.ToolProductExportXml.PerformClick()
        Assert.Equal({"Desk"}, Harness.LoadXml(theFile).SelectNodes("//Product/Name").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
    End Sub

    <Fact>
    Public Sub ChooseTheColumns()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "12.50", theMore:="<Code>C-9</Code>"))
        ' The label shown for the category column is read through the language manager rather than
        ' written out.
        Dim theCategory As String = LibraryGlobal.LanguageMgnt.GetClassLabel("Contact", 30)
        ' That column is checked and the Code column is unchecked in the column chooser.
        Harness.AnswerChecks({theCategory}, {"Code"})
        theMain.ToolProductOption.PerformButtonClick()
        ' The visible column headers are collected to check which columns the choice left shown.
        Dim theShown As String() = theMain.DataGridProduct.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray
        Assert.DoesNotContain("Code", theShown)
        Assert.Contains(theCategory, theShown)
        Assert.Contains("Price", theShown)
        ' The choice is kept in the products' file and read again at the next opening.
        Assert.Contains(theCategory, Harness.LoadXml(BookFile("Product.xml")).SelectNodes("/Root/Preferences/Product/*/Columns/*").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
    End Sub

    <Fact>
    Public Sub FilterByCategory()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1", theMore:="<Categories><Category>Furniture</Category></Categories>") &
                                                  ProductNode(101, "Bulb", "2", theMore:="<Categories><Category>Light</Category></Categories>") &
                                                  ProductNode(102, "Lamp", "3", theMore:="<Categories><Category>Light</Category><Category>Furniture</Category></Categories>"),
                                                  "Furniture;Light")
        Assert.Equal({"Furniture", "Light"}, theMain.ListCategoryProduct.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        ' Checking Light keeps only the products carrying that category, so Lamp, which has both,
        ' stays.
        theMain.ListCategoryProduct.Items(1).Checked = True
        Harness.Pump(50)
        Assert.Equal({"Bulb", "Lamp"}, Names(theMain).OrderBy(Function(n) n))
        ' The category window checks the chosen ones only.
        Harness.AnswerChecks({"Furniture"}, {"Light"})
        theMain.ToolProductOptionChooseCategory.PerformClick()
        Assert.Equal({"Chair", "Lamp"}, Names(theMain).OrderBy(Function(n) n))
        ' Unselecting clears the filter, so all three products are listed again.
        theMain.ToolProductOptionUnselectCategory.PerformClick()
        Assert.Equal(3, Names(theMain).Count)
    End Sub

    <Fact>
    Public Sub PrivateAndReminderFlags()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1") & ProductNode(101, "Desk", "2") & ProductNode(102, "Safe", "3", isPrivate:=True))
        ' The private products are left out of the list until the option shows them.
        Assert.Equal({"Chair", "Desk"}, Names(theMain).OrderBy(Function(n) n))
        theMain.ToolProductOptionHidePrivate.PerformClick()
        Assert.Equal({"Chair", "Desk", "Safe"}, Names(theMain).OrderBy(Function(n) n))
        SelectRow(theMain, "Chair")
        ' Chair is made private and Desk a reminder, each on the selected row. The flags go to the
        ' Personal and Reminder attributes.
        theMain.ToolProductOptionSetPrivate.PerformClick()
        SelectRow(theMain, "Desk")
        theMain.ToolProductOptionSetReminder.PerformClick()
        Assert.Equal("True", Stored("Chair").Attributes("Personal").Value)
        Assert.Equal("True", Stored("Desk").Attributes("Reminder").Value)
        Assert.Equal("False", Stored("Desk").Attributes("Personal").Value)
        ' Toggling the option again hides the private rows, now Chair and Safe, which leaves Desk
        ' alone in its reminder colour.
        theMain.ToolProductOptionHidePrivate.PerformClick()
        Assert.Equal({"Desk"}, Names(theMain))
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, theMain.DataGridProduct.Rows(0).DefaultCellStyle.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub CardFieldsCategoryCustomNotesAndLink()
        Dim theMain As AddressBookForm = OpenWith(Nothing, "Furniture;Light")
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "Chair"
                                             ' The price is not a number and is saved as 0, while
                                             ' the decimal tax is kept.
                                             d.TextPrice.Text = "abc"
                                             d.TextTax.Text = "5.5"
                                             d.TextCode.Text = "C-9"
                                             d.TextDescription.Text = "Oak chair"
                                             d.TextTags.Text = "wood"
                                             ' Categories: the book's ones offered, a new one added.
                                             Harness.AnswerChecks({"Furniture"}, theNew:={"Garden"})
                                             d.ButtonCategorySelect.PerformClick()
                                             ' The custom field is added as a row of label and
                                             ' value, saved as a Custom node with Label and Data.
                                             Dim theRow As Integer = d.DataGridCustom.Rows.Add("Color", "Red")
                                             d.TextNotes.Text = "Solid. "
                                             d.ToolNotesDate.PerformClick()
                                             Harness.AnswerText("example.org/chair")
                                             d.ButtonWebEditLink.PerformClick()
                                             Harness.ClickLink(d.TextWebSite)
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        Dim theNode As Xml.XmlNode = Stored("Chair")
        ' A price that is not a number is taken as 0.
        Assert.Equal(0D, CDec(theNode.SelectSingleNode("Price").InnerText))
        Assert.Equal(5.5D, CDec(theNode.SelectSingleNode("Tax").InnerText))
        Assert.Equal("C-9", theNode.SelectSingleNode("Code").InnerText)
        Assert.Equal("Oak chair", theNode.SelectSingleNode("Description").InnerText)
        Assert.Equal({"Furniture", "Garden"}, theNode.SelectNodes("Categories/Category").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).OrderBy(Function(n) n))
        Assert.Equal("Red", theNode.SelectSingleNode("Customs/Custom[Label='Color']/Data").InnerText)
        ' The date comes in at the caret, here before the text.
        Assert.StartsWith(Now.ToString("d"), theNode.SelectSingleNode("Notes").InnerText)
        Assert.EndsWith(" : Solid. ", theNode.SelectSingleNode("Notes").InnerText)
        Assert.Equal("https://example.org/chair", theNode.SelectSingleNode("Web").InnerText)
        Assert.Equal({"example.org/chair"}, Harness.Opened())
        ' The new category joins the page's list.
        Assert.Contains("Garden", theMain.ListCategoryProduct.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub CustomFieldsDefaultsColumnsAndCsv()
        Dim theMain As AddressBookForm = OpenWith(Nothing)
        Dim theCsv As String = Harness.MainDir & "custom.csv"
        ' First card: its labels become the default ones, its fields go to a CSV file, and the
        ' field Color becomes a column of the list.
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "Chair"
                                             d.DataGridCustom.Rows.Add("Color", "Red")
                                             d.DataGridCustom.Rows.Add("Size", "L")
                                             ' The first card's labels are made the default ones.
                                             ' The custom fields are exported to CSV after No
                                             ' answers the question. Color is checked as a default
                                             ' value, which makes it a list column.
                                             d.ToolCustomDefaultLabel.PerformClick()
                                             Harness.Press("No_Button")
                                             Harness.AnswerFile(theCsv)
                                             d.ButtonCustomExport.PerformClick()
                                             Harness.AnswerChecks({"Color"})
                                             d.ButtonCustomDefaultValue.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        ' The new Color column shows the value of the first product.
        Assert.Equal("Red", CStr(theMain.DataGridProduct.Rows(0).Cells("Color").Value))
        ' Second card: the default labels are there, the CSV file brings its fields back.
        Dim theLabels As String() = Nothing
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             ' The first column of the custom grid gives the
                                             ' labels the second card starts with.
                                             theLabels = Harness.Values(d.DataGridCustom, 0)
                                             ' The rows are cleared, so the Size value saved below
                                             ' can only have come from the import.
                                             d.DataGridCustom.Rows.Clear()
                                             d.TextProduct.Text = "Desk"
                                             Harness.Press("No_Button")
                                             Harness.AnswerFile(theCsv)
                                             d.ButtonCustomImport.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        Assert.Equal({"Color", "Size"}, theLabels)
        Assert.Equal("L", Stored("Desk").SelectSingleNode("Customs/Custom[Label='Size']/Data").InnerText)
    End Sub

    <Fact>
    Public Sub ProductImage()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1"))
        Dim thePicture As String = Harness.MainDir & "chair.png"
        ' A 20 by 10 PNG is written, so its size can be checked when the card shows it again.
        Using theImage As New Drawing.Bitmap(20, 10)
            theImage.Save(thePicture, Drawing.Imaging.ImageFormat.Png)
        End Using
        SelectRow(theMain, "Chair")
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             Harness.AnswerFile(thePicture)
                                             d.ButtonAddImage.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductChange.PerformClick()
        ' Logo holds the image file's bytes unchanged, as Base64.
        Assert.Equal(Convert.ToBase64String(File.ReadAllBytes(thePicture)), Stored("Chair").SelectSingleNode("Logo").InnerText)
        ' The card shows the image again; clearing it drops it from the product.
        Dim theShown As Drawing.Size
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             theShown = d.PicturePhoto.Image.Size
                                             ' The Yes answer confirms the clearing, after which
                                             ' the product has no Logo node.
                                             Harness.Press("Yes_Button")
                                             d.ButtonClearImage.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductChange.PerformClick()
        Assert.Equal(New Drawing.Size(20, 10), theShown)
        Assert.Null(Stored("Chair").SelectSingleNode("Logo"))
    End Sub

    <Fact>
    Public Sub LargeImageIsKeptWithAWarning()
        Dim theMain As AddressBookForm = OpenWith(Nothing)
        Dim thePicture As String = Harness.MainDir & "big.png"
        ' The 1200 by 800 image produces a warning whose text ends with its size. The image is
        ' still saved.
        Using theImage As New Drawing.Bitmap(1200, 800)
            theImage.Save(thePicture, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim theWarning As Func(Of String) = Nothing
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "Poster"
                                             Harness.AnswerFile(thePicture)
                                             theWarning = Harness.Press("OK_Button")
                                             d.MenuImageLoad.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        Assert.EndsWith(" 1200x800", theWarning())
        Assert.NotNull(Stored("Poster").SelectSingleNode("Logo"))
    End Sub

    <Fact>
    Public Sub HistoryAndLinks()
        Dim theMain As AddressBookForm = OpenWith(Nothing)
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "Chair"
                                             ' The history and link buttons are clicked before the
                                             ' add tools, and each record window is answered by
                                             ' its field names.
                                             d.ButtonHistory.PerformClick()
                                             Harness.AnswerRecord("TextInformation", "Price checked", "ComboStatus", "Current")
                                             d.ToolActionAdd.PerformClick()
                                             d.ButtonLink.PerformClick()
                                             Harness.AnswerRecord("TextLabel", "Maker", "TextData", "https://maker.example/chair")
                                             d.ToolLinkAdd.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        Dim theNode As Xml.XmlNode = Stored("Chair")
        Assert.Contains("Price checked", theNode.SelectSingleNode("Historical").InnerXml)
        Assert.Contains("https://maker.example/chair", theNode.SelectSingleNode("ExternalLinks").InnerXml)
        ' The card shows them back; a click on the link opens it.
        SelectRow(theMain, "Chair")
        Dim theRows As String = Nothing
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             ' The history text is in column 3 and the link
                                             ' address in column 4. The simulated content click on
                                             ' column 4 opens the link.
                                             theRows = CStr(d.DataGridHistory.Rows(0).Cells(3).Value) & "|" & CStr(d.DataGridLink.Rows(0).Cells(4).Value)
                                             Harness.Run(d.DataGridLink, "OnCellContentClick", New DataGridViewCellEventArgs(4, 0))
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductChange.PerformClick()
        Assert.Equal("Price checked|https://maker.example/chair", theRows)
        Assert.Equal({"https://maker.example/chair"}, Harness.Opened())
    End Sub

    <Fact>
    Public Sub RankStars()
        Dim theMain As AddressBookForm = OpenWith(ProductNode(100, "Chair", "1"))
        SelectRow(theMain, "Chair")
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             ' Clicking the third star sets the rank to 3.
                                             d.ButtonStar3.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductChange.PerformClick()
        Assert.Equal("3", Stored("Chair").SelectSingleNode("Rank").InnerText)
        ' Stars light up to the rank; clicking the lit top star lowers the rank by one.
        Dim theStars As String = Nothing
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             ' Each star's image index is joined into one string:
                                             ' 1 for a lit star and 0 for an unlit one.
                                             theStars = String.Join("", {d.ButtonStar1, d.ButtonStar2, d.ButtonStar3, d.ButtonStar4}.Select(Function(b) b.ImageIndex))
                                             ' Clicking the lit top star lowers the rank from 3 to
                                             ' 2.
                                             d.ButtonStar3.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductChange.PerformClick()
        Assert.Equal("1110", theStars)
        Assert.Equal("2", Stored("Chair").SelectSingleNode("Rank").InnerText)
    End Sub

    Private Shared Function SelectedNames(theMain As AddressBookForm) As String()
        ' The third argument restricts the values to the selected rows, and they are sorted so the
        ' checks do not depend on row order.
        Return Harness.Values(theMain.DataGridProduct, "Label", True).OrderBy(Function(n) n).ToArray
    End Function

    ' A file of the test's book.
    Private Shared Function BookFile(theName As String) As String
        ' The path assumes that the book OpenWith makes lives in the Book folder under MainDir.
        Return Harness.MainDir & "Book" & Path.DirectorySeparatorChar & theName
    End Function

    ' The names of the products kept in the book's Product.xml.
    Private Shared Function StoredNames() As String()
        ' The file is read from disk on each call, so the result reflects what was saved.
        Return Harness.LoadXml(BookFile("Product.xml")).SelectNodes("/Root/Products/Product/Name").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).ToArray
    End Function

    ' The stored node of the product named theName.
    Private Shared Function Stored(theName As String) As Xml.XmlNode
        ' theName is placed between single quotes in the XPath, so it must not contain one.
        ' SelectSingleNode returns Nothing when no product has that name.
        Return Harness.LoadXml(BookFile("Product.xml")).SelectSingleNode("/Root/Products/Product[Name='" & theName & "']")
    End Function

End Class
