''' <summary>
''' What the cards and the import keep and the pages show: the program's own columns after
''' a column choice, the main category among the chosen ones, a vCard's phone and address types, an
''' imported address as the default one; run from the program's start on a book that each test makes.
''' </summary>
Public Class CardListTests
    Inherits ProgramTest

    Private ReadOnly theBook As String = Harness.NewBook()
    Private ReadOnly theMain As AddressBookForm = Harness.ShowMain(theBook)

    <Fact>
    Public Sub TheProgramsColumnsStayHiddenAfterAColumnChoice()
        For Each thePage In {(theMain.ToolContactOptionConfiguration, theMain.DataGridContact, "Lastname"),
                             (theMain.ToolCompanyOptionConfiguration, theMain.DataGridCompany, "Company"),
                             (theMain.ToolProductOptionConfiguration, theMain.DataGridProduct, "Price"),
                             (theMain.ToolProspectOptionConfiguration, theMain.DataGridProspect, "Campaign")}
            Harness.AnswerChecks({thePage.Item3}, uncheckOthers:=True)
            thePage.Item1.PerformClick()
            Assert.Equal({thePage.Item3}, thePage.Item2.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText))
        Next
    End Sub

    <Fact>
    Public Sub TheMainCategoryIsAChosenOne()
        ' A product saved with no category chosen is found under the category the page lists for it.
        theMain.TabDatabase.SelectedTab = theMain.TabPageProduct
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             d.TextProduct.Text = "Lamp"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
        theMain.ListCategoryProduct.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Service").Checked = True
        Harness.Pump(50)
        Assert.Equal({"Lamp"}, Harness.Values(theMain.DataGridProduct, "Label"))
        ' Contacts imported with their category are counted under it.
        Dim theFile As String = Harness.MainDir & "people.csv"
        File.WriteAllText(theFile, "Client;Martin" & vbCrLf)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' Category (field 1), last name (8).
        ImportExportTests.ImportFile(theMain, theFile, False, 1, 1, 8, 2)
        Assert.Equal("Client", Harness.LoadXml(theBook & "Contact.xml").SelectSingleNode("//Categories/Category").InnerText)
        Assert.Equal({"Client;1;100%"}, StatisticsTests.Statistics(theMain.ToolContactStatistic, "RadioButtonCategory").Lines.Skip(1))
    End Sub

    <Fact>
    Public Sub AVCardsPhoneAndAddressTypesAreKept()
        Dim theFile As String = Harness.MainDir & "anne.vcf"
        File.WriteAllText(theFile, "BEGIN:VCARD" & vbCrLf & "VERSION:3.0" & vbCrLf & "N:Martin;Anne;;;" & vbCrLf &
                          "TEL;TYPE=CELL:0601" & vbCrLf & "TEL;TYPE=HOME:0401" & vbCrLf & "TEL;TYPE=FAX:0402" & vbCrLf &
                          "ADR;TYPE=HOME:;;1 rue Haute;Lyon;;69001;France" & vbCrLf & "END:VCARD" & vbCrLf)
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             Harness.AnswerFile(theFile)
                                             d.ButtonImportVCard.PerformClick()
                                             d.OK_Button.PerformClick()
                                             ' A card that refuses its OK is closed: the test fails rather than waits.
                                             If d.DialogResult <> DialogResult.OK Then d.Close()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
        Dim theContact As Xml.XmlNode = Harness.LoadXml(theBook & "Contact.xml").SelectSingleNode("//Contact/Contact")
        Assert.Equal({"0601:Mobile", "0401:Home phone", "0402:Fax"}, theContact.SelectNodes("Phones/Phone").Cast(Of Xml.XmlNode).Select(Function(n) n("Data").InnerText & ":" & n("Type").InnerText))
        Assert.Equal("Home", theContact.SelectSingleNode("Addresses/Address/@key").Value)
    End Sub

    <Fact>
    Public Sub AnImportedAddressIsTheDefaultOne()
        Dim theFile As String = Harness.MainDir & "people.csv"
        File.WriteAllText(theFile, "Martin;69001;Lyon" & vbCrLf)
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' Last name (field 8), zip code (23), city (24).
        ImportExportTests.ImportFile(theMain, theFile, False, 8, 1, 23, 2, 24, 3)
        Assert.Equal({"Lyon"}, Harness.Values(theMain.DataGridContact, "City"))
        theMain.TabDatabase.SelectedTab = theMain.TabPageCompany
        ' Company name (field 6), zip code (24), city (25).
        ImportExportTests.ImportFile(theMain, theFile, False, 6, 1, 24, 2, 25, 3)
        Assert.Equal({"Lyon"}, Harness.Values(theMain.DataGridCompany, "City"))
    End Sub

End Class
