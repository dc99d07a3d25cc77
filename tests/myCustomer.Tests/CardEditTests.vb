''' <summary>
''' Cards opened again: what was typed in a contact, company or product card is kept and
''' shown, from the program's start on a book of each test's own, through the main window's buttons.
''' </summary>
Public Class CardEditTests
    Inherits ProgramTest

    ''' <summary>
    ''' Path prefix of this test's own book: Stored and the assertions find its files by appending a
    ''' type and ".xml" to it, as in theBook &amp; "Contact.xml".
    ''' </summary>
    Private ReadOnly theBook As String
    Private ReadOnly theMain As AddressBookForm

    Public Sub New()
        ' xUnit builds a new instance for each test, so each test makes its own book here and
        ' shows the main window on it before the test body runs.
        theBook = Harness.NewBook()
        theMain = Harness.ShowMain(theBook)
    End Sub

    ' Opens the card of theButton (on the selected row for a change), lets fillIt work in it, OK.
    Private Sub Card(Of T As Form)(theButton As ToolStripItem, fillIt As Action(Of T))
        ' The answer is registered before theButton is clicked, so it is in place when the card
        ' opens. After fillIt, the OK item is looked up by name among the items of every tool
        ' strip in the card, and Single fails the test if there is none or more than one.
        Harness.Answer(Of T)(Sub(d)
                                 fillIt(d)
                                 Harness.Descendants(d).OfType(Of ToolStrip).SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)).Single(Function(i) i.Name = "OK_Button").PerformClick()
                             End Sub)
        ' The click on theButton opens the card that the answer above fills and confirms.
        theButton.PerformClick()
    End Sub

    ' The node at thePath of the book's file theType.xml.
    Private Function Stored(theType As String, thePath As String) As Xml.XmlNode
        ' The file is read at each call, so the assertions check what the program wrote to the
        ' book and not what its windows hold.
        Return Harness.LoadXml(theBook & theType & ".xml").SelectSingleNode(thePath)
    End Function

    ''' <summary>
    ''' Each prefix ends with "/" so a child path can be appended, as in Martin &amp;
    ''' "Contact/Firstname". The filter looks for 'MARTIN' although AddMartin types "Martin", so
    ''' these tests rely on the last name being kept in capitals.
    ''' </summary>
    Private Const Martin As String = "/Root/Contacts/Contact[Contact/Lastname='MARTIN']/"
    Private Const Acme As String = "/Root/Companies/Company[CompanyName='Acme']/"
    Private Const Chair As String = "/Root/Products/Product[Name='Chair']/"

    ''' <summary>
    ''' fillIt is optional and is invoked through ?. after the last name is typed, so a caller can
    ''' add to the card or override the name.
    ''' </summary>
    Private Sub AddMartin(Optional fillIt As Action(Of ContactDialog) = Nothing)
        Card(Of ContactDialog)(theMain.ToolContactAdd, Sub(d)
                                                           d.TextLastname.Text = "Martin"
                                                           fillIt?.Invoke(d)
                                                       End Sub)
        ' Only the MARTIN row (column 0) is left selected, so a later ToolContactChange opens this
        ' contact's card.
        Harness.SelectOnly(theMain.DataGridContact, 0, "MARTIN")
    End Sub

    Private Sub AddChair(fillIt As Action(Of ProductDialog))
        ' The Products page is shown first so the product buttons and grid work on it.
        theMain.TabDatabase.SelectedTab = theMain.TabPageProduct
        Card(Of ProductDialog)(theMain.ToolProductAdd, Sub(d)
                                                           d.TextProduct.Text = "Chair"
                                                           fillIt(d)
                                                       End Sub)
        ' The product typed in TextProduct is found in the grid's "Label" column.
        Harness.SelectOnly(theMain.DataGridProduct, "Label", "Chair")
    End Sub

    <Fact>
    Public Sub ContactAndCompanyWithAColleagueAreChanged()
        ' Durand is added first, so Martin's card has another contact to pick as a colleague.
        Card(Of ContactDialog)(theMain.ToolContactAdd, Sub(d) d.TextLastname.Text = "Durand")
        AddMartin(Sub(d)
                      ' The details are shown and the pick of DURAND is registered before
                      ' ToolColleagueAdd opens the pick window.
                      d.ButtonDetails.PerformClick()
                      Harness.AnswerPick("DURAND")
                      d.ToolColleagueAdd.PerformClick()
                  End Sub)
        ' Only the first name is changed, so the Colleague assertion checks that a colleague set
        ' earlier survives a change that does not touch it.
        Card(Of ContactDialog)(theMain.ToolContactChange, Sub(d) d.TextFirstname.Text = "Anne")
        Assert.Equal("Anne", Stored("Contact", Martin & "Contact/Firstname").InnerText)
        Assert.NotNull(Stored("Contact", Martin & "Professional/Colleagues/Colleague"))

        ' The company card takes MARTIN as a colleague in the same way: details shown, pick
        ' registered, then add.
        Card(Of CompanyDialog)(theMain.ToolCompanyAdd, Sub(d)
                                                           d.TextCompany.Text = "Acme"
                                                           d.ButtonDetails.PerformClick()
                                                           Harness.AnswerPick("MARTIN")
                                                           d.ToolColleagueAdd.PerformClick()
                                                       End Sub)
        ' Acme is selected so ToolCompanyChange opens its card.
        Harness.SelectOnly(theMain.DataGridCompany, "Company", "Acme")
        Card(Of CompanyDialog)(theMain.ToolCompanyChange, Sub(d) d.TextNotes.Text = "Met twice")
        Assert.Equal("Met twice", Stored("Company", Acme & "Notes").InnerText)
        ' The colleague is checked only by its last name appearing somewhere in the saved
        ' Colleagues XML.
        Assert.Contains("MARTIN", Stored("Company", Acme & "Colleagues").InnerXml)
    End Sub

    <Fact>
    Public Sub CustomFieldsOfContactsAndProductsAreShownAgainAndKept()
        ' Set inside the card's lambda while the card is open and read once the Change click has
        ' returned.
        Dim theShown As String() = Nothing
        AddMartin(Sub(d) d.DataGridCustom.Rows.Add("Pet", "Cat"))
        ' Column 1 holds the value, since the rows were added as label then value ("Pet", "Cat").
        Card(Of ContactDialog)(theMain.ToolContactChange, Sub(d) theShown = Harness.Values(d.DataGridCustom, 1))
        Assert.Equal({"Cat"}, theShown)
        Assert.Equal("Cat", Stored("Contact", Martin & "Contact/Customs/Custom[Label='Pet']/Data").InnerText)

        AddChair(Sub(d) d.DataGridCustom.Rows.Add("Color", "Red"))
        Card(Of ProductDialog)(theMain.ToolProductChange, Sub(d) theShown = Harness.Values(d.DataGridCustom, 1))
        Assert.Equal({"Red"}, theShown)
        Assert.Equal("Red", Stored("Product", Chair & "Customs/Custom[Label='Color']/Data").InnerText)
    End Sub

    <Fact>
    Public Sub ACustomFieldOfTheContactCardBecomesAColumnOfTheContactsList()
        ' The details must be shown before the custom grid is filled. "Pet" is checked in the
        ' window that ToolCustomDefaultValue opens, which is answered here.
        Card(Of ContactDialog)(theMain.ToolContactAdd, Sub(d)
                                                           d.ButtonDetails.PerformClick()
                                                           d.DataGridCustom.Rows.Add("Pet", "Cat")
                                                           Harness.AnswerChecks({"Pet"})
                                                           d.ToolCustomDefaultValue.PerformClick()
                                                       End Sub)
        ' The field checked becomes a column of the Contacts list, with the contact's value.
        Assert.Equal({"Cat"}, Harness.Values(theMain.DataGridContact, "Pet"))
    End Sub

    ' In a card: shows its links, adds one labelled theLabel.
    Private Shared Sub AddLink(theLinks As ToolStripItem, theAdd As ToolStripItem, theLabel As String)
        theLinks.PerformClick()
        Harness.AnswerRecord("TextLabel", theLabel, "TextData", "https://example.org/" & theLabel)
        theAdd.PerformClick()
    End Sub

    ' In a card: shows its links, opens the first one, gives back the label its window shows, types theNew.
    Private Shared Function ChangeFirstLink(theLinks As ToolStripItem, theGrid As DataGridView, theChange As ToolStripItem, theNew As String) As String
        ' The handler accepts only a form with a TextLabel control anywhere among its children
        ' (Find with True), so other windows are not answered by it. It reads the old label before
        ' typing theNew.
        Dim theShown As String = Nothing
        Harness.Answer(Of Form)(Sub(f)
                                    theShown = Harness.Find(Of TextBox)(f, "TextLabel").Text
                                    Harness.Find(Of TextBox)(f, "TextLabel").Text = theNew
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find("TextLabel", True).Length > 0)
        ' The links are shown, then every row is deselected and only row 0 selected, so theChange
        ' works on the first link alone.
        theLinks.PerformClick()
        theGrid.ClearSelection()
        theGrid.Rows(0).Selected = True
        theChange.PerformClick()
        ' theShown was filled by the handler while theChange's click ran.
        Return theShown
    End Function

    <Fact>
    Public Sub TheLabelOfALinkIsKeptAndShownAgain()
        Dim theShown As String = Nothing
        AddMartin(Sub(d) AddLink(d.ButtonLink, d.ToolLinkAdd, "Shop"))
        ' The label is checked as saved before any change.
        Assert.Equal("Shop", Stored("Contact", Martin & "Contact/ExternalLinks/Link/LinkLabel").InnerText)
        Card(Of ContactDialog)(theMain.ToolContactChange, Sub(d) theShown = ChangeFirstLink(d.ButtonLink, d.DataGridLink, d.ToolLinkChange, "Web shop"))
        ' The old label is what the link window showed; the new one is what was saved.
        Assert.Equal("Shop", theShown)
        Assert.Equal("Web shop", Stored("Contact", Martin & "Contact/ExternalLinks/Link/LinkLabel").InnerText)

        AddChair(Sub(d) AddLink(d.ButtonLink, d.ToolLinkAdd, "Maker"))
        Card(Of ProductDialog)(theMain.ToolProductChange, Sub(d) theShown = ChangeFirstLink(d.ButtonLink, d.DataGridLink, d.ToolLinkChange, "Maker's page"))
        Assert.Equal("Maker", theShown)
        Assert.Equal("Maker's page", Stored("Product", Chair & "ExternalLinks/Link/LinkLabel").InnerText)
    End Sub

    <Fact>
    Public Sub BothAddressesTypedInANewCompanyCardAreKept()
        Card(Of CompanyDialog)(theMain.ToolCompanyAdd, Sub(d)
                                                           d.TextCompany.Text = "Acme"
                                                           ' Each pair is an address label and its city, e.g.
                                                           ' Office in LYON, then Depot in NICE.
                                                           For Each theAddress As String() In {({"Office", "LYON"}), ({"Depot", "NICE"})}
                                                               Harness.AnswerText(theAddress(0))
                                                               d.ButtonAddressAdd.PerformClick()
                                                               ' The city is typed after ButtonAddressAdd, so it
                                                               ' belongs to the address that was just added and
                                                               ' shown.
                                                               d.TextCity.Text = theAddress(1)
                                                           Next
                                                       End Sub)
        Harness.SelectOnly(theMain.DataGridCompany, "Company", "Acme")
        Dim theCities As New List(Of String)
        Card(Of CompanyDialog)(theMain.ToolCompanyChange, Sub(d)
                                                              For Each theType As String In {"Office", "Depot"}
                                                                  ' The combo's drop-down open and close handlers are
                                                                  ' run on either side of the selection, as a user's
                                                                  ' choice through the list would run them, so the
                                                                  ' card shows the city of the chosen address.
                                                                  Harness.Run(d.ComboAddressType, "OnDropDown", EventArgs.Empty)
                                                                  d.ComboAddressType.SelectedItem = theType
                                                                  Harness.Run(d.ComboAddressType, "OnDropDownClosed", EventArgs.Empty)
                                                                  theCities.Add(d.TextCity.Text)
                                                              Next
                                                          End Sub)
        ' In the order of the types read: Office gives LYON, Depot gives NICE.
        Assert.Equal({"LYON", "NICE"}, theCities)
    End Sub

End Class
