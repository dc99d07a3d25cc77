Imports System.Xml
Imports LibraryGlobal

''' <summary>
''' The jobs of the invoice card (jobs.md E11-E14, H06, and D20 its product lines), run from the
''' program's start on a book that each test makes, through the card's own handlers.
''' </summary>
Public Class InvoiceCardTests
    Implements IDisposable

    ' Each test ends on the harness's checks: no error recorded, no window left unanswered.
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    ' The company, the contact and the products of the test's books, as the program stores them.
    Private Const Companies As String = "<Companies><Company id=""200"" created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" Personal=""False"" Reminder=""False"">" &
        "<CompanyName>Acme</CompanyName><Addresses><Address key=""Office"" default=""True""><Street>2 avenue Basse</Street><Zipcode>75001</Zipcode><City>Paris</City></Address></Addresses>" &
        "<Rank>0</Rank><Email Emailing=""False"">info@acme.example</Email><Phones><Phone><Data>0908070605</Data><Type>Office</Type></Phone></Phones></Company></Companies>"
    Private Const Contacts As String = "<Contacts><Contact id=""300"" created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"">" &
        "<Contact id=""301"" created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" Personal=""False"" Reminder=""False"" Gender=""0""><Firstname>Anne</Firstname><Lastname>MARTIN</Lastname><Rank>0</Rank>" &
        "<Addresses><Address key=""Home"" default=""True""><Street>1 rue Haute</Street><Zipcode>69001</Zipcode><City>Lyon</City></Address></Addresses>" &
        "<Phones><Phone><Data>0102030405</Data><Type>Home</Type></Phone></Phones></Contact>" &
        "<Professional id=""302""><Company id=""0"">Acme</Company></Professional></Contact></Contacts>"
    Private Const Products As String = "<Products><Product id=""100"" created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" Personal=""False"" Reminder=""False"">" &
        "<Name>Chair</Name><Reference>CH-1</Reference><Price value=""1"">50</Price><Discount>0</Discount><Tax>20</Tax><Rank>0</Rank></Product></Products>"

    ' Opens the main window on a new book holding the company Acme, the contact Anne Martin and
    ' the product Chair, and shows the Invoices page.
    Private Function OpenBook() As AddressBookForm
        Harness.Start()
        CardsHelp.Messages.Clear()
        Dim theBook As String = Harness.NewBook()
        For Each theFile In {"Company", "Contact", "Product"}
            File.WriteAllText(theBook & theFile & ".xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Root>" &
                              If(theFile = "Company", Companies, If(theFile = "Contact", Contacts, Products)) & "</Root>")
        Next
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.TabDatabase.SelectedTab = theMain.TabPageInvoice
        Harness.Pump(100)
        Return theMain
    End Function

    ' Adds an invoice from the main window: fillIt fills its card and presses OK or Cancel.
    Private Shared Sub AddInvoice(theMain As AddressBookForm, fillIt As Action(Of InvoiceDialog))
        Harness.Answer(Of InvoiceDialog)(fillIt)
        theMain.ToolInvoiceAdd.PerformClick()
    End Sub

    ' The stored invoice titled theTitle.
    Private Shared Function Stored(theTitle As String) As XmlNode
        Dim theFile As New XmlDocument
        theFile.Load(Harness.MainDir & "Book" & Path.DirectorySeparatorChar & "Invoice.xml")
        Return theFile.SelectSingleNode("/Root/Invoices/Invoice[Title='" & theTitle & "']")
    End Function

    <Fact>
    Public Sub E11_HeaderTypeStatusCategoryDateAndId()
        Dim theMain As AddressBookForm = OpenBook()
        Dim theId As String = Nothing
        AddInvoice(theMain, Sub(d)
                                d.ListInvoiceType.SelectedIndex = InvoiceMgnt.InvoiceType.Quote
                                d.ListInvoiceStatus.SelectedIndex = InvoiceMgnt.InvoiceStatus.Finished
                                CardsHelp.ReplyChecks(New Dictionary(Of String, Boolean), "Repair")
                                d.ButtonCategory.PerformClick()
                                d.DateTimeBilling.Value = New Date(2026, 3, 5)
                                d.ButtonCreateID.PerformClick()
                                theId = d.TextID.Text
                                d.TextTitle.Text = "Chairs"
                                d.TextRef.Text = "REF-1"
                                d.OK_Button.PerformClick()
                            End Sub)
        Dim theNode As XmlNode = Stored("Chairs")
        Assert.Equal("Quote", theNode.Attributes("type").Value)
        Assert.Equal("Finished", theNode.Attributes("status").Value)
        Assert.Contains("Repair", theNode.SelectNodes("Categories/Category").Cast(Of XmlNode).Select(Function(n) n.InnerText))
        Assert.Equal(New Date(2026, 3, 5).ToShortDateString, theNode.SelectSingleNode("Date").InnerText)
        ' The id: year-month of the date, first letters of type and status, then a number of now.
        Assert.StartsWith("2026-3QF", theId)
        Assert.Equal(theId, theNode.SelectSingleNode("Document_id").InnerText)
        Assert.Equal("REF-1", theNode.SelectSingleNode("Reference").InnerText)
        Assert.Equal(1, theMain.DataGridInvoice.Rows.Count)
    End Sub

    ' Answers the picking of a company or contact: its row theRow in the list, its first
    ' address, then the message that the address is in.
    Private Shared Sub ReplyPick(Optional theRow As Integer = 0)
        Harness.Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(d)
                                                                         d.DataGVlist.ClearSelection()
                                                                         d.DataGVlist.Rows(theRow).Selected = True
                                                                         d.OK_Button.PerformClick()
                                                                     End Sub)
        CardsHelp.ReplyButton("OK_Button")
        CardsHelp.ReplyOk()
    End Sub

    Private Shared Function Lines(theList As ListView) As List(Of String)
        Return theList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).Where(Function(t) Len(t) > 0).ToList
    End Function

    <Fact>
    Public Sub E12_ShipperRecipientAndDeliveryPicked()
        Dim theMain As AddressBookForm = OpenBook()
        CardsHelp.WatchOpened()
        Dim theShown As New Dictionary(Of String, List(Of String))
        AddInvoice(theMain, Sub(d)
                                d.TextTitle.Text = "Chairs"
                                ReplyPick()
                                d.ButtonShipperCompany.PerformClick()
                                ReplyPick()
                                d.ButtonRecipientContact.PerformClick()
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
        Assert.Equal({"tel:0102030405", "mailto:info@acme.example"}, CardsHelp.OpenedTargets())
        Dim theNode As XmlNode = Stored("Chairs")
        Assert.StartsWith("200]|[", theNode.SelectSingleNode("Addresses/Shipper").Attributes("tag").Value)
        Assert.StartsWith("300]|[", theNode.SelectSingleNode("Addresses/Recipient").Attributes("tag").Value)
        Assert.Equal("Recipient", theNode.SelectSingleNode("Addresses/Delivry").Attributes("equalContentThan").Value)
        Assert.Contains("Acme", theNode.SelectSingleNode("Addresses/Shipper").InnerText)
    End Sub

End Class
