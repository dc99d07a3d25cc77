''' <summary>
''' The statistics: the metrics list and chart of each page, the statistics
''' windows with their CSV export, the record counts kept in AddressBook.xml; run from the
''' program's start on a book that each test makes.
''' </summary>
Public Class StatisticsTests
    Inherits ProgramTest

    ''' <summary>
    ''' Both dates sit in one attribute string with a space on each side, so it can be spliced
    ''' between the id attribute and the attributes that follow it in every record below.
    ''' </summary>
    Private Const Stamp As String = " created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" "

    ' A book of 3 products, 2 companies, 1 contact and 2 invoices, as the program stores them.
    Private Shared ReadOnly Records As New Dictionary(Of String, String) From {
        {"Product", "<Products>" &
            "<Product id=""100""" & Stamp & "Personal=""False"" Reminder=""True""><Name>Chair</Name><Reference>R-1</Reference><Price value=""1"">12.50</Price><Tax>20</Tax><Rank>2</Rank><Categories><Category>Furniture</Category></Categories><Tags>wood</Tags></Product>" &
            "<Product id=""101""" & Stamp & "Personal=""True"" Reminder=""False""><Name>Desk</Name><Price value=""1"">99</Price><Tax>5.5</Tax><Rank>0</Rank><Categories><Category>Furniture</Category></Categories></Product>" &
            "<Product id=""102""" & Stamp & "Personal=""False"" Reminder=""False""><Name>Bulb</Name><Price value=""1"">0</Price><Tax>0</Tax><Rank>4</Rank><Categories><Category>Light</Category></Categories></Product></Products>"},
        {"Company", "<Companies>" &
            "<Company id=""200""" & Stamp & "Personal=""False"" Reminder=""False""><CompanyName>Acme</CompanyName><Rank>3</Rank><Categories><Category>Client</Category></Categories><Phones><Phone><Data>0908070605</Data><Type>Office</Type></Phone></Phones></Company>" &
            "<Company id=""201""" & Stamp & "Personal=""True"" Reminder=""False""><CompanyName>Bolt</CompanyName><Rank>0</Rank><Categories><Category>Supplier</Category></Categories></Company></Companies>"},
        {"Contact", "<Contacts><Contact id=""300""" & Stamp & "><Contact id=""301""" & Stamp & "Personal=""False"" Reminder=""True"" Gender=""1""><Firstname>Anne</Firstname><Lastname>MARTIN</Lastname><Rank>1</Rank>" &
            "<Categories><Category>Friend</Category></Categories></Contact><Professional id=""302""><Company id=""0"">Acme</Company></Professional></Contact></Contacts>"},
        {"Invoice", "<Invoices>" &
            "<Invoice id=""400""" & Stamp & "Personal=""False"" Reminder=""False"" type=""Quote"" status=""Working""><Title>First</Title><Categories><Category>Service</Category></Categories></Invoice>" &
            "<Invoice id=""401""" & Stamp & "Personal=""False"" Reminder=""True"" type=""Invoice"" status=""Finished""><Title>Second</Title><Categories><Category>Repair</Category></Categories></Invoice></Invoices>"}}

    ''' <summary>
    ''' The main window opened on the book that the constructor builds. Each test reads its lists
    ''' and clicks its tool buttons.
    ''' </summary>
    Private ReadOnly theMain As AddressBookForm

    ' Every test starts on that book.
    Public Sub New()
        ' A fresh book for each test instance, so no test sees records that another one added.
        Dim theBook As String = Harness.NewBook()
        For Each theFile In Records
            ' The records are written before the window is shown, so the metrics that the tests
            ' read are computed from them.
            Harness.WriteRecords(theBook, theFile.Key, theFile.Value)
        Next
        theMain = Harness.ShowMain(theBook)
    End Sub

    ' The rows of a metrics list: "group/label" = value.
    Private Shared Function Metrics(theList As ListView) As Dictionary(Of String, String)
        ' The key joins the group header and the row text, for example "Ranks/# Rank 4", and the
        ' value is the row's second column. ToDictionary throws if one group holds two rows with
        ' the same text.
        Return theList.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Group.Header & "/" & i.Text, Function(i) i.SubItems(1).Text)
    End Function

    <Fact>
    Public Sub MetricsListAndChartOfEachPage()
        ' Traced from Records: 3 products, and only Desk has Personal True, so # Private is 1.
        ' Only Chair has a Reference, and Bulb's price of 0 leaves 2 priced products. Bulb is the
        ' one at rank 4, and Desk's rank 0 counts as no Rank.
        Dim theProducts As Dictionary(Of String, String) = Metrics(theMain.ListProductMetric)
        Assert.Equal("3", theProducts("Global metrics/# Record"))
        Assert.Equal("1", theProducts("Global metrics/# Private"))
        Assert.Equal("1", theProducts("Global metrics/# Reference"))
        Assert.Equal("2", theProducts("Global metrics/# Price"))
        Assert.Equal("1", theProducts("Ranks/# Rank 4"))
        Assert.Equal("1", theProducts("Ranks/# no Rank"))
        Assert.Equal("3", theProducts("Created/12 last months"))
        ' Two companies, and only Bolt has Personal True.
        Assert.Equal("2", Metrics(theMain.ListCompanyMetric)("Global metrics/# Record"))
        Assert.Equal("1", Metrics(theMain.ListCompanyMetric)("Global metrics/# Private"))
        Assert.Equal("1", Metrics(theMain.ListContactMetric)("Global metrics/# Record"))
        Dim theInvoices As Dictionary(Of String, String) = Metrics(theMain.ListInvoiceMetric)
        Assert.Equal("2", theInvoices("Global metrics/# Record"))
        ' The row is found by the end of its key alone, whatever its group, and First takes the
        ' earliest match. With one Quote, one Invoice and no Receipt the values are 1, 1 and 0.
        Assert.Equal({"1", "1", "0"}, {"Quote", "Invoice", "Receipt"}.Select(Function(t) theInvoices.First(Function(m) m.Key.EndsWith("/" & t)).Value))
        ' No prospect file is written, so its list still shows the count row, with 0.
        Assert.Equal("0", Metrics(theMain.ListProspectMetric)("Global metrics/# Record"))
        ' A row of the list charts its group: one point a row, named when its value is 1 or more.
        theMain.TabDatabase.SelectedTab = theMain.TabPageProduct
        ' The selection is cleared first, so that selecting the row raises a change even if it was
        ' already selected.
        theMain.ListProductMetric.SelectedItems.Clear()
        theMain.ListProductMetric.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "# Rank 2").Selected = True
        ' Pumping messages lets the selection handler redraw the chart before it is read.
        Harness.Pump(50)
        Assert.Equal("Ranks", theMain.ChartProduct.Titles(0).Text)
        ' The five points follow the Ranks rows. Chair (rank 2), Bulb (rank 4) and Desk (no rank)
        ' give the 1 values, and the two zero points between them carry a blank label.
        Assert.Equal({"1:# Rank 4", "0: ", "1:# Rank 2", "0: ", "1:# no Rank"}, theMain.ChartProduct.Series(0).Points.Select(Function(p) p.YValues(0) & ":" & p.Label))
    End Sub

    <Fact>
    Public Sub AContactOfThreeDaysAgoCountsInTheLastSevenDays()
        ' A separate book, so the fixed-date records of the constructor's book take no part.
        Dim theBook As String = Harness.NewBook("Recent")
        ' Both dates are written with the current culture's default format, three days before now,
        ' so they fall inside the 7-day window of both Created and Changed.
        Dim theStamp As String = " created=""" & Now.AddDays(-3).ToString & """ changed=""" & Now.AddDays(-3).ToString & """ "
        Harness.WriteRecords(theBook, "Contact", "<Contacts><Contact id=""300""" & theStamp & "><Contact id=""301""" & theStamp & "><Lastname>MARTIN</Lastname></Contact></Contact></Contacts>")
        Dim theContacts As Dictionary(Of String, String) = Metrics(Harness.ShowMain(theBook).ListContactMetric)
        ' One contact (301 inside 300), both stamps three days old, so each 7-day row shows 1.
        Assert.Equal({"1", "1"}, {theContacts("Created/7 last days"), theContacts("Changed/7 last days")})
    End Sub

    ' Opens the statistics window of theButton, checks theChoice (a radio button of it), exports
    ' the values shown to a CSV file; gives back the label of the choice, the values of the chart's
    ' points, its legend, how many of the points' colours it paints, and the file's lines.
    Friend Shared Function Statistics(theButton As ToolStripItem, theChoice As String) As (Label As String, Points As String, Legend As String(), Painted As Integer, Lines As String())
        ' The export path is built from the radio button's name, so each choice writes its own
        ' file under the main folder.
        Dim theFile As String = Harness.MainDir & theChoice & ".csv"
        Dim theResult As (Label As String, Points As String, Legend As String(), Painted As Integer, Lines As String())
        ' The handler is registered before theButton is clicked at the end, since the dialog opens
        ' during that click. The predicate picks the form whose type name ends in MetricDialog.
        Harness.Answer(Of Form)(Sub(d)
                                    Dim theRadio As RadioButton = Harness.Find(Of RadioButton)(d, theChoice)
                                    ' The choice is checked first, so the chart, the legend and
                                    ' the export below all reflect it.
                                    theRadio.Checked = True
                                    theResult.Label = theRadio.Text
                                    Dim theChart As DataVisualization.Charting.Chart = Harness.Descendants(d).OfType(Of DataVisualization.Charting.Chart).First
                                    ' The Y values are joined with commas, for example "66.7,33.3"
                                    ' for the product categories.
                                    theResult.Points = String.Join(",", theChart.Series(0).Points.Select(Function(p) p.YValues(0).ToString))
                                    theResult.Legend = theChart.Legends(0).CustomItems.Select(Function(i) i.Name).ToArray
                                    Using theImage As New Drawing.Bitmap(theChart.Width, theChart.Height)
                                        theChart.DrawToBitmap(theImage, New Drawing.Rectangle(0, 0, theChart.Width, theChart.Height))
                                        ' Every second pixel in both directions across the whole
                                        ' chart. A 300 by 200 chart gives 150 × 100 = 15000
                                        ' samples.
                                        Dim thePixels As IEnumerable(Of Integer) = From x In Enumerable.Range(0, theImage.Width \ 2) From y In Enumerable.Range(0, theImage.Height \ 2) Select theImage.GetPixel(2 * x, 2 * y).ToArgb
                                        ' The count of distinct point colours found among the
                                        ' sampled pixels. A colour painted only on pixels that
                                        ' were skipped is not counted.
                                        theResult.Painted = theChart.Series(0).Points.Select(Function(p) p.Color.ToArgb).Distinct.Intersect(thePixels).Count
                                    End Using
                                    ' The file answer is queued before the export click, because
                                    ' the export asks for its path.
                                    Harness.AnswerFile(theFile)
                                    Harness.Click(d, "ButtonExport")
                                    ' Cancel closes the dialog, which ends theButton's click and
                                    ' lets the function read the file.
                                    Harness.Click(d, "Cancel_Button")
                                End Sub, Function(f) f.GetType().Name.EndsWith("MetricDialog"))
        theButton.PerformClick()
        ' Read only after PerformClick returns, which is when the dialog has exported and closed.
        theResult.Lines = File.ReadAllLines(theFile)
        Return theResult
    End Function

    <Fact>
    Public Sub ContactStatisticsAndExport()
        Dim theResult = Statistics(theMain.ToolContactStatistic, "RadioButtonReminder")
        ' Contact 301 has Reminder True and is the only contact, so it is 100% with the reminder
        ' and 0 without.
        Assert.Equal("100,0", theResult.Points)
        Assert.Equal({"Label;Value;%", theResult.Label & ";1;100%", "without;0;0%"}, theResult.Lines)
        ' The exported file is opened (xdg-open).
        Assert.Equal({Harness.MainDir & "RadioButtonReminder.csv"}, Harness.Opened())
    End Sub

    <Fact>
    Public Sub CompanyStatisticsAndExport()
        Dim theResult = Statistics(theMain.ToolCompanyStatistic, "RadioButtonCategory")
        ' Acme is in Client and Bolt in Supplier, one of two each, so 50 and 50.
        Assert.Equal("50,50", theResult.Points)
        Assert.Equal({"Label;Value;%", "Client;1;50%", "Supplier;1;50%"}, theResult.Lines)
    End Sub

    <Fact>
    Public Sub ProductStatisticsAndExport()
        Dim theResult = Statistics(theMain.ToolProductStatistic, "RadioButtonCategory")
        ' Chair and Desk are Furniture, Bulb is Light: 2 of 3 is 66.7 and 1 of 3 is 33.3, to one
        ' decimal.
        Assert.Equal("66.7,33.3", theResult.Points)
        Assert.Equal({"Furniture;2;66.7", "Light;1;33.3"}, theResult.Lines)
        ' The chart keeps a slice a value with its legend, and paints them.
        Assert.Equal({"Furniture 66.7%", "Light 33.3%"}, theResult.Legend)
        ' Both slice colours are found in the drawn image.
        Assert.Equal(2, theResult.Painted)
        theResult = Statistics(theMain.ToolProductStatistic, "RadioButtonPrice")
        ' Chair and Desk have a non-zero price (2 of 3, 66.7). Bulb's price of 0 puts it in the
        ' "without" line.
        Assert.Equal({theResult.Label & ";2;66.7", "without;1;33.3"}, theResult.Lines)
    End Sub

    <Fact>
    Public Sub InvoiceStatisticsAndExport()
        Dim theResult = Statistics(theMain.ToolInvoiceStatistic, "RadioButtonStatus")
        ' Six statuses in a fixed order. Working and Finished hold one invoice each, at the second
        ' and fourth places.
        Assert.Equal("0,50,0,50,0,0", theResult.Points)
        Assert.Contains("Working;1;50%", theResult.Lines)
        Assert.Contains("Finished;1;50%", theResult.Lines)
        theResult = Statistics(theMain.ToolInvoiceStatistic, "RadioButtonType")
        ' All five types are exported in their fixed order, the ones without any record with 0 and
        ' 0%.
        Assert.Equal({"Label;Value;%", "Quote;1;50%", "Invoice;1;50%", "Receipt;0;0%", "Order;0;0%", "Delivry;0;0%"}, theResult.Lines)
    End Sub

    <Fact>
    Public Sub RecordCountsKeptInTheBook()
        ' A product more, then the book's properties are confirmed: they keep the counts.
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "Lamp"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        ' Opening the dialog runs the handler above, which names the product and confirms it.
        theMain.ToolProductAdd.PerformClick()
        ' The properties answer is queued before the menu item whose dialog it confirms.
        Harness.AnswerProperties()
        theMain.BaseMenuItemProperties.PerformClick()
        Dim theProperties As Xml.XmlDocument = Harness.LoadXml(Harness.MainDir & "Book" & Path.DirectorySeparatorChar & "AddressBook.xml")
        ' Product goes from 3 to 4 with Lamp, and the other kinds keep the counts of Records.
        Assert.Equal({"4", "2", "1", "2"}, {"Product", "Company", "Contact", "Invoice"}.Select(Function(n) theProperties.SelectSingleNode("/Root/AddressBook/" & n).Attributes("count").Value))
    End Sub

    <Fact>
    Public Sub TheAddressCountFollowsTheContactsAddedChangedAndDeleted()
        ' Durand has no address, Petit one; both are changed, then deleted. Opening the book
        ' counts 1 address while both are in, 0 after.
        For Each theName As String In {"Durand", "Petit"}
            ' The answer is set before ToolContactAdd is clicked, once for each name.
            Harness.Answer(Of ContactDialog)(Sub(d)
                                                 d.TextLastname.Text = theName
                                                 If theName = "Petit" Then
                                                     ' The text answer is queued before ToolAddressAdd,
                                                     ' whose prompt it answers, so Petit gets an address
                                                     ' named Home.
                                                     Harness.AnswerText("Home")
                                                     d.ToolAddressAdd.PerformClick()
                                                     d.TextStreet.Text = "1 rue Haute"
                                                 End If
                                                 d.OK_Button.PerformClick()
                                             End Sub)
            theMain.ToolContactAdd.PerformClick()
        Next
        ' The grid shows the last names typed as Durand and Petit in upper case, so they are
        ' looked up that way.
        For Each theName As String In {"DURAND", "PETIT"}
            ' Exactly one row, matched on column 0, is selected before the change, so the change
            ' dialog opens on that contact.
            Harness.SelectOnly(theMain.DataGridContact, 0, theName)
            Harness.Answer(Of ContactDialog)(Sub(d)
                                                 d.TextFirstname.Text = "Paul"
                                                 d.OK_Button.PerformClick()
                                             End Sub)
            theMain.ToolContactChange.PerformClick()
        Next
        ' After both changes only Petit has an address, so the count is 1.
        Assert.Equal("1", Metrics(theMain.ListContactMetric)("Global metrics/# Address"))
        Harness.SelectOnly(theMain.DataGridContact, 0, "DURAND", "PETIT")
        ' The Yes answer is queued before the delete, which asks for confirmation.
        Harness.Press("Yes_Button")
        theMain.ToolContactDelete.PerformClick()
        ' With both contacts deleted, the address that Petit brought is no longer counted.
        Assert.Equal("0", Metrics(theMain.ListContactMetric)("Global metrics/# Address"))
    End Sub

End Class
