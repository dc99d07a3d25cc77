''' <summary>
''' The jobs of the Contacts page and of the contact card, run from the program's start
''' on a book that each test makes, through the main window's and the card's own handlers.
''' </summary>
Public Class ContactsTests
    Inherits ProgramTest

    ''' <summary>
    ''' Used as a path prefix: file names are appended straight to it (theBook &amp; "Contact.xml"),
    ''' so the value carries its own trailing separator.
    ''' </summary>
    Private ReadOnly theBook As String
    ''' <summary>
    ''' Later tests call Harness.ShowMain again without storing its result and keep asserting on
    ''' this field.
    ''' </summary>
    Private ReadOnly theMain As AddressBookForm

    ' Every test starts the program on a new book of its own.
    Public Sub New()
        ' The book has to exist before the window is shown, because ShowMain is given its path.
        theBook = Harness.NewBook()
        theMain = Harness.ShowMain(theBook)
    End Sub

    ' Adds a contact through the Add button and its card; fillIt fills more of the card.
    Private Sub AddContact(theLastname As String, theFirstname As String, Optional fillIt As Action(Of ContactDialog) = Nothing)
        ' The handler is registered before the Add click. The assertions that follow the click
        ' expect the card already filled and closed by then. fillIt runs after both names are
        ' typed and before OK, so it can overwrite them or open the card's own sub-dialogs,
        ' registering their answers inside itself.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextLastname.Text = theLastname
                                             d.TextFirstname.Text = theFirstname
                                             If fillIt IsNot Nothing Then fillIt(d)
                                             d.OK_Button.PerformClick()
                                         End Sub)
        ' Raises the Add button's Click handler as a user click would. The card opened by that
        ' handler is answered by the handler registered just above.
        theMain.ToolContactAdd.PerformClick()
    End Sub

    ' The contact file of the book.
    Private Function ContactFile() As Xml.XmlDocument
        ' Called afresh at each check rather than kept, so every check reads the file as the
        ' preceding click left it.
        Return Harness.LoadXml(theBook & "Contact.xml")
    End Function

    ' The stored contact of a last name (as the card writes it, in capitals).
    Private Function Stored(theLastname As String) As Xml.XmlNode
        ' The XPath '=' compares whole strings, so "MARTIN*" finds a contact whose last name is
        ' literally MARTIN* rather than acting as a wildcard. With no match SelectSingleNode gives
        ' Nothing, which Assert.Null relies on after a delete. A name holding an apostrophe would
        ' end the quoted literal early.
        Return ContactFile().SelectSingleNode("/Root/Contacts/Contact[Contact/Lastname='" & theLastname & "']")
    End Function

    ' The grid row of a last name.
    Private Function Row(theLastname As String) As DataGridViewRow
        ' Single throws when no row or more than one row carries the name, so only names unique in
        ' the grid can be passed. The first cell is compared exactly, hence the capitals at the
        ' call sites.
        Return theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = theLastname)
    End Function

    ' Selects the rows of these last names only.
    Private Sub SelectRows(ParamArray theLastnames() As String)
        ' Column 0 holds the last name, the same column Row reads.
        Harness.SelectOnly(theMain.DataGridContact, 0, theLastnames)
    End Sub

    Private Shared Sub AddEmailAndPhone(d As ContactDialog, theEmail As String, thePhone As String)
        ' Rows.Add with one value fills the first cell of a new row, so each grid gets exactly one
        ' entry.
        d.DataGridEmail.Rows.Add(theEmail)
        d.DataGridPhone.Rows.Add(thePhone)
    End Sub

    <Fact>
    Public Sub ContactsAreListedWithTheColoursOfPrivateAndReminder()
        AddContact("Martin", "Anne")
        ' CheckPersonal makes the contact private; the same checkbox drives the hidden-private
        ' filter tested further down.
        AddContact("Durand", "Paul", Sub(d) d.CheckPersonal.Checked = True)
        AddContact("Petit", "Lea", Sub(d) d.CheckReminder.Checked = True)

        ' Opened again from its folder, as the start does with a book, private contacts shown.
        Harness.ShowMain(theBook)
        ' Private contacts start hidden, so this click shows them; without it DURAND would be
        ' missing from the list.
        theMain.ToolContactOptionHidePrivate.PerformClick()
        ' Sorted before comparing because the grid's own row order is not part of the check.
        Assert.Equal({"DURAND", "MARTIN", "PETIT"}, theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(n) n))
        ' Colours are compared by ToArgb because Color equality also weighs whether a colour is
        ' named, so two equal-looking colours could differ.
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor().ToArgb, Row("DURAND").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor().ToArgb, Row("PETIT").DefaultCellStyle.BackColor.ToArgb)
        ' Only rules out the reminder colour for a plain contact and leaves its actual colour
        ' unchecked.
        Assert.NotEqual(AddressBookGeneric.GetTableRemindColor().ToArgb, Row("MARTIN").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(3, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
        ' The first metric line shows the count as text in its second column: three contacts give
        ' "3".
        Assert.Equal("3", theMain.ListContactMetric.Items(0).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub TheCardOfTheSelectedContactIsBuiltFromItsNode()
        AddContact("Martin", "Anne")
        AddContact("Durand", "Paul", Sub(d) d.TextJob.Text = "Buyer")
        SelectRows("DURAND")
        ' Lets the selection change be handled before ContactNode.xml is read; the file is
        ' expected to hold DURAND only.
        Harness.Pump()
        ' The card's data (the XSL input) is the selected contact; the book's XSL makes the page of it.
        Dim theNode As Xml.XmlDocument = Harness.LoadXml(theBook & "ContactNode.xml")
        Assert.Contains("DURAND", theNode.OuterXml)
        Assert.DoesNotContain("MARTIN", theNode.OuterXml)
        Dim thePage As New IO.StringWriter
        Dim theXsl As New Xml.Xsl.XslCompiledTransform
        theXsl.Load(theBook & "Contact-EN.xsl")
        ' No XSLT arguments are passed; the transform output is captured in memory instead of a
        ' file, then searched for the job typed in the card.
        theXsl.Transform(theBook & "ContactNode.xml", Nothing, thePage)
        Assert.Contains("Buyer", thePage.ToString)
    End Sub

    <Fact>
    Public Sub TheSelectedContactOpensAsAWebPage()
        AddContact("Martin", "Anne", Sub(d) d.TextJob.Text = "Florist")
        SelectRows("MARTIN")
        theMain.ToolContactDisplayWeb.PerformClick()
        ' Exactly one thing is opened, the HTML page written into the book's folder, and it
        ' carries the job entered in the card.
        Assert.Equal({theBook & "Contact.html"}, Harness.Opened())
        Assert.Contains("Florist", File.ReadAllText(theBook & "Contact.html"))
    End Sub

    <Fact>
    Public Sub MailCopyAndCallTheSelectedContacts()
        AddContact("Martin", "Anne", Sub(d) AddEmailAndPhone(d, "anne@example.org", "+33 1 23 45 67 89"))
        AddContact("Durand", "Paul", Sub(d) AddEmailAndPhone(d, "paul@example.org", "01.02.03.04.05"))
        AddContact("Petit", "Lea")
        SelectRows("MARTIN", "DURAND")
        ' The email button, its send item and its copy item are all clicked. The copy item fills
        ' the clipboard with the addresses joined by ";".
        theMain.ToolContactEmail.PerformButtonClick()
        theMain.ToolContactEmailEmail.PerformClick()
        theMain.ToolContactEmailCopy.PerformClick()
        ' Split on ";" and sorted, since the order of the selected rows is not fixed.
        Assert.Equal({"anne@example.org", "paul@example.org"}, Clipboard.GetText().Split(";"c).OrderBy(Function(m) m))
        theMain.ToolContactPhoneCopy.PerformClick()
        ' The copy keeps the numbers as typed, spaces and dots included, unlike the dialled form
        ' checked below.
        Assert.Equal({"+33 1 23 45 67 89", "01.02.03.04.05"}, Clipboard.GetText().Split(";"c).OrderBy(Function(p) p))
        SelectRows("MARTIN")
        ' Only MARTIN is selected for the call, so one number is dialled.
        theMain.ToolContactPhone.PerformButtonClick()
        ' The compose window and the mail program get the addresses, the dialler the number.
        Dim theOpened As String() = Harness.Opened(5000, 3).ToArray
        Assert.Equal(3, theOpened.Length)
        ' Like's "*" matches any run of characters. One opening must join the two addresses with a
        ' comma and another with a semicolon, each exactly once.
        Assert.Single(theOpened, Function(o) o Like "mailto:*@example.org,*@example.org")
        Assert.Single(theOpened, Function(o) o Like "mailto:*@example.org;*@example.org")
        ' The dialled form drops the spaces: "+33 1 23 45 67 89" becomes "tel:+33123456789".
        Assert.Contains("tel:+33123456789", theOpened)

        ' A contact without a phone: the program says so and calls nobody.
        SelectRows("PETIT")
        ' Registered before the click that shows the message box. The returned function gives the
        ' text of that box once it has been answered.
        Dim theMessage As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolContactPhone.PerformButtonClick()
        Assert.Equal("No phone number in the selection.", theMessage())
        ' With a short wait, nothing at all has been opened for a contact without a phone.
        Assert.Empty(Harness.Opened(300))
    End Sub

    <Fact>
    Public Sub TheFreeEditionRefusesAContactPast26()
        ' 25 contacts: the free edition still lets one more in.
        Harness.AddContacts(theBook, Enumerable.Repeat("07200;Aubenas;Ardeche;France", 25).ToArray)
        Harness.ShowMain(theBook)
        AddContact("Martin", "Anne")
        Assert.Equal(26, theMain.DataGridContact.Rows.Count)
        Dim theMessage As Func(Of String) = Harness.Press("OK_Button")
        ' The 27th is refused: the message names the limit, and neither the grid nor the file
        ' grows.
        theMain.ToolContactAdd.PerformClick()
        Assert.Contains("26", theMessage())
        Assert.Equal(26, theMain.DataGridContact.Rows.Count)
        Assert.Equal(26, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
        ' Nor can a copy be made.
        SelectRows("Lee101")
        theMessage = Harness.Press("OK_Button")
        ' Duplicating is held to the same limit as adding and writes nothing.
        theMain.ToolContactDuplicate.PerformClick()
        Assert.Contains("26", theMessage())
        Assert.Equal(26, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
        ' Confirms the run has no licence, the condition under which the limit applies.
        Assert.True(LibraryGlobal.LicenceKeyManagement.currentLicence.IsNone)
    End Sub

    <Fact>
    Public Sub ChangeTheSelectedContactInItsCard()
        AddContact("Martin", "Anne")
        SelectRows("MARTIN")
        ' The card opens on the selected contact and shows its last name as stored, in capitals.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             Assert.Equal("MARTIN", d.TextLastname.Text)
                                             d.TextFirstname.Text = "Annie"
                                             d.TextJob.Text = "Baker"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactChange.PerformClick()
        ' Column 1 of the default columns holds the first name; the grid and the file both take
        ' the new value.
        Assert.Equal("Annie", CStr(Row("MARTIN").Cells(1).Value))
        Assert.Equal("Annie", Stored("MARTIN").SelectSingleNode("Contact/Firstname").InnerText)
        ' A change rewrites the existing node and adds no second one.
        Assert.Equal(1, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
        ' Cancel keeps the contact as it was.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextFirstname.Text = "Other"
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactChange.PerformClick()
        Assert.Equal("Annie", Stored("MARTIN").SelectSingleNode("Contact/Firstname").InnerText)
    End Sub

    <Fact>
    Public Sub DuplicateDeleteAndClear()
        AddContact("Martin", "Anne")
        AddContact("Durand", "Paul")
        SelectRows("MARTIN")
        ' Duplicate asks a question first; Yes lets it go ahead.
        Harness.Press("Yes_Button")
        theMain.ToolContactDuplicate.PerformClick()
        Assert.Equal(3, theMain.DataGridContact.Rows.Count)
        ' The copy is stored under the last name with an asterisk appended, and the original stays
        ' in place.
        Assert.NotNull(Stored("MARTIN*"))
        Assert.NotNull(Stored("MARTIN"))

        ' Deleting asks first; No keeps the contact.
        SelectRows("DURAND")
        Harness.Press("No_Button")
        ' With No, the delete leaves the node in the file.
        theMain.ToolContactDelete.PerformClick()
        Assert.NotNull(Stored("DURAND"))
        Harness.Press("Yes_Button")
        ' With Yes, the node goes from the file and the grid drops to two rows, the original and
        ' its copy.
        theMain.ToolContactDelete.PerformClick()
        Assert.Null(Stored("DURAND"))
        Assert.Equal(2, theMain.DataGridContact.Rows.Count)

        Harness.Press("Yes_Button")
        ' Clear asks too; Yes empties both the grid and the file.
        theMain.ToolContactClear.PerformClick()
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
        Assert.Equal(0, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
    End Sub

    <Fact>
    Public Sub PrivateContactsAreShownOnDemandAndSelectionsMarked()
        AddContact("Martin", "Anne")
        AddContact("Durand", "Paul", Sub(d) d.CheckPersonal.Checked = True)
        ' Private contacts are not listed until asked for; the choice is kept in the preferences.
        Assert.Equal(1, theMain.DataGridContact.Rows.Count)
        theMain.ToolContactOptionHidePrivate.PerformClick()
        Assert.Equal(2, theMain.DataGridContact.Rows.Count)
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor().ToArgb, Row("DURAND").DefaultCellStyle.BackColor.ToArgb)
        ' The toggle is written to the "Global" preferences, so a later opening shows the same
        ' choice.
        Assert.True(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("ToolContactOptionHidePrivate", False, "Global")))

        SelectRows("MARTIN")
        ' The reminder flag is stored as a "True" attribute on the contact's inner Contact
        ' element, and the row takes the reminder colour.
        theMain.ToolContactOptionSetReminder.PerformClick()
        Assert.Equal("True", Stored("MARTIN").SelectSingleNode("Contact/@Reminder").Value)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor().ToArgb, Row("MARTIN").DefaultCellStyle.BackColor.ToArgb)
        ' Selected again so the next option applies to MARTIN alone, whatever the previous click
        ' left selected.
        SelectRows("MARTIN")
        theMain.ToolContactOptionSetPrivate.PerformClick()
        Assert.Equal("True", Stored("MARTIN").SelectSingleNode("Contact/@Personal").Value)
        ' A contact that is both a reminder and private gets its own combined colour, not either
        ' single one.
        Assert.Equal(AddressBookGeneric.GetTableRemindPrivateColor().ToArgb, Row("MARTIN").DefaultCellStyle.BackColor.ToArgb)

        ' Hidden again, at the next opening too.
        theMain.ToolContactOptionHidePrivate.PerformClick()
        ' Both contacts are private by now, so hiding private ones empties the list.
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
        Harness.ShowMain(theBook)
        ' The reopened window applies the stored preference and still lists nothing.
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
    End Sub

    ' The names of the selected rows.
    Private Function Selected() As String()
        ' The third argument restricts the values to the selected rows. Sorting makes the result
        ' independent of grid order, and duplicate names are kept: two PETIT rows give {"PETIT",
        ' "PETIT"}.
        Return Harness.Values(theMain.DataGridContact, 0, True).OrderBy(Function(n) n).ToArray
    End Function

    <Fact>
    Public Sub QuickAdvancedAndTypeAheadSearchSelectTheRows()
        AddContact("Martin", "Anne", Sub(d) d.TextJob.Text = "Baker")
        AddContact("Durand", "Paul", Sub(d) d.TextJob.Text = "Banker")
        AddContact("Petit", "Lea", Sub(d) d.TextJob.Text = "Florist")
        ' "ker" is found inside "Baker" and "Banker" but not "Florist", so the search selects two
        ' rows.
        Harness.AnswerText("ker")
        Dim theCount As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolContactSearch.PerformButtonClick()
        Assert.Equal({"DURAND", "MARTIN"}, Selected())
        ' Only the end of the reported message is checked: it must close with the count, 2.
        Assert.EndsWith("2", theCount())

        ' Advanced: in one column, whole value.
        Harness.AnswerText("Florist", "Job", True)
        theMain.ToolContactSearchAdvanced.PerformClick()
        ' Searching the Job column for the whole value "Florist" selects PETIT alone.
        Assert.Equal({"PETIT"}, Selected())

        ' Typing in the grid selects the first row of the sorted column starting with the letters.
        theMain.DataGridContact.Sort(theMain.DataGridContact.Columns(0), ComponentModel.ListSortDirection.Ascending)
        For Each theKey As Keys In {Keys.M, Keys.A}
            ' OnKeyUp is protected on the grid, so it is invoked by name. M then A gives the
            ' prefix "MA"; among DURAND, MARTIN and PETIT only MARTIN starts with it.
            Harness.Run(theMain.DataGridContact, "OnKeyUp", New KeyEventArgs(theKey))
        Next
        Assert.Equal({"MARTIN"}, Selected())
    End Sub

    <Fact>
    Public Sub ExtendedSearchOpensTheChosenContact()
        AddContact("Martin", "Anne", Sub(d) d.TextNotes.Text = "met at the flower show")
        AddContact("Durand", "Paul")
        ' The words asked in the system's input box.
        Harness.AnswerInput("flower")
        Dim theFound As New List(Of String)
        ' theFound collects the entries offered by the pick list; each starts with the last name
        ' followed by "|".
        Harness.AnswerPick(theFound:=theFound)
        Dim theOpened As String = Nothing
        ' The chosen contact's card is opened; it is read and then cancelled, so nothing is
        ' changed.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             theOpened = d.TextLastname.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactSearchExtended.PerformClick()
        Assert.StartsWith("MARTIN|", theFound.Single())
        Assert.Equal("MARTIN", theOpened)
    End Sub

    <Fact>
    Public Sub TagSearchAndDuplicatesSelectTheRows()
        ' Tags are split on spaces and on ";" and compared whole and without regard to case. "vip
        ' client" and "supplier;VIP" match "vip"; "vips" does not.
        AddContact("Martin", "Anne", Sub(d) d.TextTags.Text = "vip client")
        AddContact("Durand", "Paul", Sub(d) d.TextTags.Text = "supplier;VIP")
        AddContact("Petit", "Lea", Sub(d) d.TextTags.Text = "vips")
        ' A second, identical contact, so that the duplicate search has a pair to find;
        ' Row("PETIT") would now throw, since two rows share the name.
        AddContact("Petit", "Lea", Sub(d) d.TextTags.Text = "vips")
        Harness.AnswerText("vip")
        Dim theCount As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolContactSearchTags.PerformClick()
        Assert.Equal({"DURAND", "MARTIN"}, Selected())
        Assert.EndsWith("2", theCount())

        theCount = Harness.Press("OK_Button")
        theMain.ToolContactSearchDuplicate.PerformClick()
        ' Both identical rows are selected and the message ends with their count, 2.
        Assert.Equal({"PETIT", "PETIT"}, Selected())
        Assert.EndsWith("2", theCount())
    End Sub

    <Fact>
    Public Sub ThePrintOfTheListIsOffered()
        AddContact("Martin", "Anne")
        ' The returned function gives the title the print was offered with, once the print has
        ' been answered.
        Dim theTitle As Func(Of String) = Harness.AnswerPrint()
        theMain.ToolContactPrint.PerformClick()
        ' The print is titled after the Contacts tab's own text.
        Assert.Equal(theMain.TabPageContact.Text, theTitle())
    End Sub

    <Fact>
    Public Sub TheChosenColumnsAreShownAndKeptInTheBook()
        AddContact("Martin", "Anne", Sub(d) AddEmailAndPhone(d, "anne@example.org", "0102"))
        ' Lastname and Email are checked and every other column unchecked.
        Harness.AnswerChecks({"Lastname", "Email"}, uncheckOthers:=True)
        theMain.ToolContactOption.PerformButtonClick()
        Dim theShown As String() = theMain.DataGridContact.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray
        ' Only the first two visible headers are pinned; City is checked to be hidden.
        Assert.Equal({"Lastname", "Email"}, theShown.Take(2))
        Assert.DoesNotContain("City", theShown)
        ' With the new layout, column 1 of the row holds the email instead of the first name.
        Assert.Equal("anne@example.org", CStr(Row("MARTIN").Cells(1).Value))
        ' The chosen columns are written into the book's contact file under its English
        ' preferences, in the chosen order.
        Assert.Equal({"Lastname", "Email"}, ContactFile().SelectNodes("/Root/Preferences/Contact/English/Columns/*").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        ' The book opened again shows the same columns.
        Harness.ShowMain(theBook)
        ' After reopening, the visible headers match those shown before, in the same order.
        Assert.Equal(theShown, theMain.DataGridContact.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray)
    End Sub

    <Fact>
    Public Sub CheckedCategoriesFilterTheList()
        AddContact("Martin", "Anne", Sub(d) d.ComboCategory.Text = "Client")
        AddContact("Durand", "Paul", Sub(d) d.ComboCategory.Text = "Supplier")
        ' Categories typed on cards appear in the main window's category list.
        Dim theCategories As List(Of String) = theMain.ListCategoryContact.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
        Assert.Contains("Client", theCategories)
        Assert.Contains("Supplier", theCategories)
        ' Setting Checked on a ListView item raises ItemChecked, which filters the grid at once to
        ' the Client contact.
        theMain.ListCategoryContact.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Client").Checked = True
        Assert.Equal({"MARTIN"}, theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        Harness.AnswerChecks({"Supplier"}, uncheckOthers:=True)
        ' Choosing categories in the dialog replaces the checks: only Supplier stays, so only
        ' DURAND is listed.
        theMain.ToolContactOptionChooseCategory.PerformClick()
        Assert.Equal({"DURAND"}, theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        ' Clearing the category choice lists every contact again.
        theMain.ToolContactOptionUnselectCategory.PerformClick()
        Assert.Equal(2, theMain.DataGridContact.Rows.Count)
    End Sub

    <Fact>
    Public Sub MassMailingReachesTheContactsWhoAcceptIt()
        AddContact("Martin", "Anne", Sub(d)
                                         AddEmailAndPhone(d, "anne@example.org", "0102")
                                         ' CheckEmail marks the contact as one who accepts mass
                                         ' mailing; DURAND's card leaves it clear.
                                         d.CheckEmail.Checked = True
                                     End Sub)
        AddContact("Durand", "Paul", Sub(d) AddEmailAndPhone(d, "paul@example.org", "0103"))
        ' A local SMTP listener receives what the dialog sends; the dialog is pointed at its
        ' address and port. Using closes it at the end.
        Using theServer As New SmtpListener
            SelectRows("MARTIN", "DURAND")
            Harness.Answer(Of LibraryGlobal.DialogEmailing)(Sub(f)
                                                                ' Of the two selected contacts, only the one who
                                                                ' accepts mailing is filled in as a receiver.
                                                                Assert.Equal("anne@example.org", f.TextReceivers.Text)
                                                                f.TextSmtpServer.Text = "127.0.0.1"
                                                                f.NumericSmtpPort.Value = theServer.Port
                                                                f.TextFrom.Text = "office@example.org"
                                                                f.TextSubject.Text = "News"
                                                                ' The message holds a tag from the dialog's own list
                                                                ' in angle brackets; the check below expects it
                                                                ' replaced by the recipient's first name.
                                                                f.TextMessage.Text = "Hello <" & CStr(f.EmailTagList.Items(5)) & ">,"
                                                                f.OK_Button.PerformClick()
                                                            End Sub)
            theMain.ToolContactEmailEmailing.PerformClick()
            ' A single mail is expected, addressed to the accepting contact, with the tag filled
            ' in and the program's footer text added.
            Dim theMails As List(Of String) = theServer.Mails(1)
            Assert.Single(theMails)
            Assert.Contains("RCPT TO:<anne@example.org>", theMails(0))
            Assert.Contains("Hello Anne,", theMails(0))
            Assert.Contains("send with", theMails(0))
        End Using
    End Sub

    <Fact>
    Public Sub TheIdentityEnteredInTheCardIsStored()
        AddContact("Durand", "Paul")
        ' A company is created first so that the card below can pick it from the existing
        ' companies.
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             d.TextCompany.Text = "Flowers Ltd"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
        Dim thePhoto As String = Harness.MainDir & "photo.png"
        ' A 40 by 30 image is written as PNG to serve as the photo; its width is checked again
        ' once it is stored.
        Using theImage As New Drawing.Bitmap(40, 30)
            theImage.Save(thePhoto, Drawing.Imaging.ImageFormat.Png)
        End Using

        AddContact("Martin", "Anne", Sub(d)
                                         d.ComboTitle.Text = "Mrs"
                                         d.TextSecondName.Text = "Marie"
                                         ' The label's protected OnDoubleClick is invoked by name;
                                         ' the gender is then expected stored as the attribute
                                         ' value "1".
                                         Harness.Run(d.LabelGenderType, "OnDoubleClick", EventArgs.Empty)
                                         ' Each selection dialog is answered with a new entry,
                                         ' "Belgian" and "Client", rather than an existing one.
                                         Harness.AnswerChecks(theNew:={"Belgian"})
                                         d.ButtonNationalitySelect.PerformClick()
                                         Harness.AnswerChecks(theNew:={"Client"})
                                         d.ButtonCategorySelect.PerformClick()
                                         ' The third star stores a rank of "3".
                                         d.ButtonStar3.PerformClick()
                                         d.TextNotes.Text = "Likes roses"
                                         Harness.AnswerFile(thePhoto)
                                         d.MenuLogoLoad.PerformClick()
                                         ' The partner, the company and the dates are on the card's details.
                                         d.ButtonDetails.PerformClick()
                                         d.CheckBirthday.Checked = True
                                         d.DateBirthday.Value = New Date(1980, 5, 17)
                                         ' The partner and the company are picked by their shown
                                         ' names from the existing contacts and companies.
                                         Harness.AnswerPick("DURAND")
                                         d.ButtonSelectPartner.PerformClick()
                                         Harness.AnswerPick("Flowers Ltd")
                                         d.ButtonSelectCompany.PerformClick()
                                     End Sub)
        Dim theCard As Xml.XmlNode = Stored("MARTIN")
        Dim theText = Function(thePath As String) theCard.SelectSingleNode(thePath).InnerText
        Assert.Equal("Mrs", theText("Contact/Title"))
        Assert.Equal("Marie", theText("Contact/Secondname"))
        Assert.Equal("1", theText("Contact/@Gender"))
        Assert.Equal("Belgian", theText("Contact/Nationality"))
        Assert.Equal("Client", theText("Categories/Category"))
        Assert.Equal("DURAND Paul", theText("Contact/Partner"))
        ' The partner is kept both as "LASTNAME Firstname" text and as the id of DURAND's node.
        Assert.Equal(CStr(Stored("DURAND").Attributes("id").Value), theText("Contact/Partner/@id"))
        Assert.Equal("Flowers Ltd", theText("Professional/Company"))
        ' The birthday is stored as a celebration whose value attribute is Birthday.
        Assert.Equal(New Date(1980, 5, 17), CDate(theText("Contact/Celebrations/Celebration[@value='Birthday']/Data")))
        Assert.Equal("3", theText("Contact/Rank"))
        Assert.Equal("Likes roses", theText("Contact/Notes"))
        ' The photo is stored as Base64 in the Logo element; decoding it gives back the
        ' 40-pixel-wide image.
        Using theLogo As New IO.MemoryStream(Convert.FromBase64String(theText("Contact/Logo"))), theImage As Drawing.Image = Drawing.Image.FromStream(theLogo)
            Assert.Equal(40, theImage.Width)
        End Using
        ' The new category joins the list of the main window.
        Assert.Contains("Client", theMain.ListCategoryContact.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub AddressesWithTheZipLookupAndTheMap()
        ' A zip code known to the book's postal codes (entered in their window from the main menu).
        Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                             ' Rows are entered in the postal code window opened
                                             ' from the main menu; OK stores them in the book.
                                             z.DataGridZipCod.Rows.Add("75001", "PARIS", "ILE-DE-FRANCE", "FRANCE")
                                             z.DataGridZipCod.Rows.Add("69001", "LYON", "RHONE", "FRANCE")
                                             z.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()

        AddContact("Martin", "Anne", Sub(d)
                                         Harness.AnswerText("Home")
                                         ' The prompt answered "Home" names the new address; that
                                         ' name becomes its key attribute in the file.
                                         d.ToolAddressAdd.PerformClick()
                                         d.TextStreet.Text = "1 rue de Rivoli"
                                         ' A zip code that is not known finds nothing, and the next one is still looked up.
                                         d.TextZipCode.Text = "75999"
                                         ' The lookup runs when the zip box loses focus, so
                                         ' OnLostFocus is invoked by name after each value.
                                         Harness.Run(d.TextZipCode, "OnLostFocus", EventArgs.Empty)
                                         d.TextZipCode.Text = "75001"
                                         Harness.Run(d.TextZipCode, "OnLostFocus", EventArgs.Empty)
                                         ' 75999 is not among the codes, while 75001 fills the
                                         ' city with PARIS.
                                         Assert.Equal("PARIS", d.TextCity.Text)
                                         ' The map button opens an address search URL that carries
                                         ' the city and the zip code.
                                         d.ButtonAddressMapGoogle.PerformClick()
                                         ' A second address, its city picked in the postal codes.
                                         Harness.AnswerText("Office")
                                         d.ToolAddressAdd.PerformClick()
                                         Harness.AnswerZip("LYON")
                                         ' Picking LYON in the postal code list fills the zip with
                                         ' 69001, and the city too.
                                         d.ButtonDisplayZipcod.PerformClick()
                                         Assert.Equal("69001", d.TextZipCode.Text)
                                     End Sub)
        Dim theAddresses As Xml.XmlNode = Stored("MARTIN").SelectSingleNode("Contact/Addresses")
        Assert.Equal("1 rue de Rivoli", theAddresses.SelectSingleNode("Address[@key='Home']/Street").InnerText)
        Assert.Equal("PARIS", theAddresses.SelectSingleNode("Address[@key='Home']/City").InnerText)
        Assert.Equal("LYON", theAddresses.SelectSingleNode("Address[@key='Office']/City").InnerText)
        ' Single fails if anything other than the one map address was opened.
        Dim theMap As String = Harness.Opened().Single
        Assert.StartsWith("https://www.google.com/maps?q=", theMap)
        Assert.Contains("PARIS", theMap)
        Assert.Contains("75001", theMap)
    End Sub

    ' Exports a list of the card to a CSV file, clears it and reads it back from the file (the
    ' program's own buttons); gives back the file's lines.
    Private Function ExportClearImport(theGrid As DataGridView, theExport As ToolStripButton, theClear As ToolStripButton, theImport As ToolStripButton, theFile As String,
                                       Optional askedOnImport As Boolean = True) As String()
        ' Export asks a question before writing, answered No, then takes the file name from the
        ' file answer.
        Harness.Press("No_Button")
        Harness.AnswerFile(theFile)
        theExport.PerformClick()
        Harness.Press("Yes_Button")
        ' Clear asks for confirmation; after Yes only the grid's new-row placeholder may remain.
        theClear.PerformClick()
        Assert.Equal(0, theGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        ' Some grids ask on import and others do not; callers pass False for the ones that do not
        ' ask, so no unused answer is left waiting.
        If askedOnImport Then Harness.Press("No_Button")
        Harness.AnswerFile(theFile)
        theImport.PerformClick()
        ' The lines are read after the import, so the file holds what was exported.
        Return File.ReadAllLines(theFile)
    End Function

    <Fact>
    Public Sub PhonesAndEmailsAreCalledMailedAndGoThroughCsv()
        Dim thePhones As String() = Nothing, theEmails As String() = Nothing
        AddContact("Martin", "Anne", Sub(d)
                                         d.DataGridPhone.Rows.Add("+33 1 11 11 11 11")
                                         d.DataGridPhone.Rows.Add("06 22 22 22 22")
                                         d.DataGridEmail.Rows.Add("anne@example.org")
                                         d.DataGridPhone.ClearSelection()
                                         ' Only the second phone is selected, so the call dials
                                         ' it: "06 22 22 22 22" becomes "tel:0622222222".
                                         d.DataGridPhone.Rows(1).Selected = True
                                         d.ToolPhoneCall.PerformClick()
                                         d.DataGridEmail.Rows(0).Selected = True
                                         d.ToolEmailEmail.PerformClick()
                                         ' Both grids go through export, clear and import inside
                                         ' the card, before it is closed with OK.
                                         thePhones = ExportClearImport(d.DataGridPhone, d.ToolPhoneExport, d.ToolPhoneClear, d.ToolPhoneImport, Harness.MainDir & "phones.csv")
                                         theEmails = ExportClearImport(d.DataGridEmail, d.ToolEmailExport, d.ToolEmailClear, d.ToolEmailImport, Harness.MainDir & "emails.csv")
                                     End Sub)
        Assert.Contains(thePhones, Function(l) l.StartsWith("06 22 22 22 22"))
        Assert.Contains(theEmails, Function(l) l.StartsWith("anne@example.org"))
        Dim theCard As Xml.XmlNode = Stored("MARTIN")
        ' After the round trip both phones are stored, in their original order.
        Assert.Equal({"+33 1 11 11 11 11", "06 22 22 22 22"}, theCard.SelectNodes("Contact/Phones/Phone/Data").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        Assert.Equal({"anne@example.org"}, theCard.SelectNodes("Contact/Emails/Email/Data").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        ' Collected once, both the call and the mail are expected; their order is not asserted.
        Dim theOpened As String() = Harness.Opened(5000, 2).ToArray
        Assert.Contains("tel:0622222222", theOpened)
        Assert.Contains("mailto:anne@example.org", theOpened)
    End Sub

    <Fact>
    Public Sub HistoryEntriesAreAddedChangedDeletedAndGoThroughCsv()
        Dim theLines As String() = Nothing
        AddContact("Martin", "Anne", Sub(d)
                                         d.ButtonHistory.PerformClick()
                                         For Each theText As String In {"Called about the order", "Sent the catalogue"}
                                             ' Each record dialog is answered with its information
                                             ' text and a Current status; the two entries are
                                             ' added in turn.
                                             Harness.AnswerRecord("TextInformation", theText, "ComboStatus", "Current")
                                             d.ToolActionAdd.PerformClick()
                                         Next
                                         d.DataGridHistory.ClearSelection()
                                         d.DataGridHistory.Rows(0).Selected = True
                                         Harness.AnswerRecord("TextInformation", "Called twice about the order")
                                         ' The first entry is reworded in place through the change
                                         ' dialog.
                                         d.ToolActionChange.PerformClick()
                                         ' Two entries give three lines in the exported file, one
                                         ' more than the entries.
                                         theLines = ExportClearImport(d.DataGridHistory, d.ToolActionExport, d.ToolActionClear, d.ToolActionImport, Harness.MainDir & "history.csv", False)
                                         d.DataGridHistory.ClearSelection()
                                         d.DataGridHistory.Rows(1).Selected = True
                                         Harness.Press("Yes_Button")
                                         ' The second entry is deleted after the confirmation, so
                                         ' only the reworded one is stored.
                                         d.ToolActionDelete.PerformClick()
                                     End Sub)
        Assert.Equal(3, theLines.Length)
        ' The only stored history entry is the reworded first one, which shows the import kept the
        ' entries in the same order.
        Assert.Equal({"Called twice about the order"}, Stored("MARTIN").SelectNodes("Historical/*").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
    End Sub

    <Fact>
    Public Sub LinksAndColleaguesOfTheCard()
        AddContact("Durand", "Paul", Sub(d) d.DataGridPhone.Rows.Add("01 44 44 44 44"))
        Dim theLinks As String() = Nothing
        AddContact("Martin", "Anne", Sub(d)
                                         d.ButtonLink.PerformClick()
                                         ' The record dialog is answered with the link's label and
                                         ' address.
                                         Harness.AnswerRecord("TextLabel", "Shop", "TextData", "https://shop.example.org/")
                                         d.ToolLinkAdd.PerformClick()
                                         theLinks = ExportClearImport(d.DataGridLink, d.ToolLinkExport, d.ToolLinkClear, d.ToolLinkImport, Harness.MainDir & "links.csv", False)
                                         ' The colleague picked among the contacts, and called.
                                         d.ButtonDetails.PerformClick()
                                         Harness.AnswerPick("DURAND")
                                         ' The colleague is picked by last name among the existing
                                         ' contacts; the card keeps the id of DURAND's node.
                                         d.ToolColleagueAdd.PerformClick()
                                         d.DataGridColleague.ClearSelection()
                                         d.DataGridColleague.Rows(0).Selected = True
                                         ' Calling the selected colleague dials DURAND's phone
                                         ' with its spaces removed.
                                         d.ToolColleaguePhone.PerformClick()
                                     End Sub)
        ' The export file carries the link address before the clear and import.
        Assert.Contains(theLinks, Function(l) l.Contains("https://shop.example.org/"))
        Dim theCard As Xml.XmlNode = Stored("MARTIN")
        Assert.Equal("https://shop.example.org/", theCard.SelectSingleNode("Contact/ExternalLinks/Link/Data").InnerText)
        Assert.Equal(Stored("DURAND").Attributes("id").Value, theCard.SelectSingleNode("Professional/Colleagues/Colleague/@id").Value)
        Assert.Contains("tel:0144444444", Harness.Opened())
    End Sub

    <Fact>
    Public Sub CustomFieldsAreStoredAndTheirLabelsOfferedToTheNextCard()
        Dim theLines As String() = Nothing
        AddContact("Martin", "Anne", Sub(d)
                                         d.ButtonDetails.PerformClick()
                                         d.DataGridCustom.Rows.Add("Shoe size", "38")
                                         d.DataGridCustom.Rows.Add("Pet", "Cat")
                                         ' Stores the current custom labels as defaults for new
                                         ' cards; the next card below starts with them.
                                         d.ToolCustomDefaultLabel.PerformClick()
                                         theLines = ExportClearImport(d.DataGridCustom, d.ToolCustomExport, d.ToolCustomClear, d.ToolCustomImport, Harness.MainDir & "custom.csv")
                                     End Sub)
        ' Two custom fields give three lines in the exported file.
        Assert.Equal(3, theLines.Length)
        ' Each stored custom field keeps its label and value, in the order they were entered.
        Assert.Equal({"Shoe size=38", "Pet=Cat"}, Stored("MARTIN").SelectNodes("Contact/Customs/Custom").Cast(Of Xml.XmlNode).Select(Function(n) n.SelectSingleNode("Label").InnerText & "=" & n.SelectSingleNode("Data").InnerText))
        Dim theLabels As String() = Nothing
        ' The new-row placeholder is skipped; the default labels are read in order, with no
        ' values.
        AddContact("Durand", "Paul", Sub(d) theLabels = d.DataGridCustom.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray)
        Assert.Equal({"Shoe size", "Pet"}, theLabels)
    End Sub

End Class
