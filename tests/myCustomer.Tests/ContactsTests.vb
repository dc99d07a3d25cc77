''' <summary>
''' The jobs of the Contacts page and of the contact card (jobs.md B01-B30), run from the program's start
''' on a book that each test makes, through the main window's and the card's own handlers.
''' </summary>
Public Class ContactsTests
    Implements IDisposable

    Private ReadOnly theBook As String
    Private ReadOnly theMain As AddressBookForm

    ' Every test starts the program on a new book of its own.
    Public Sub New()
        Harness.Start()
        theBook = Harness.NewBook()
        theMain = Harness.ShowMain(theBook)
    End Sub

    ' Each test ends on the harness's checks: no error recorded, no window left unanswered.
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    ' Adds a contact through the Add button and its card; fillIt fills more of the card.
    Private Sub AddContact(theLastname As String, theFirstname As String, Optional fillIt As Action(Of ContactDialog) = Nothing)
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextLastname.Text = theLastname
                                             d.TextFirstname.Text = theFirstname
                                             If fillIt IsNot Nothing Then fillIt(d)
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
    End Sub

    ' The contact file of the book.
    Private Function ContactFile() As Xml.XmlDocument
        Dim theFile As New Xml.XmlDocument
        theFile.Load(theBook & "Contact.xml")
        Return theFile
    End Function

    ' The stored contact of a last name (as the card writes it, in capitals).
    Private Function Stored(theLastname As String) As Xml.XmlNode
        Return ContactFile().SelectSingleNode("/Root/Contacts/Contact[Contact/Lastname='" & theLastname & "']")
    End Function

    ' The grid row of a last name.
    Private Function Row(theLastname As String) As DataGridViewRow
        Return theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = theLastname)
    End Function

    ' Selects the rows of these last names only.
    Private Sub SelectRows(ParamArray theLastnames() As String)
        theMain.DataGridContact.ClearSelection()
        For Each theName As String In theLastnames
            Row(theName).Selected = True
        Next
    End Sub

    ' Answers the next message window with OK and gives back its text (empty when it has none).
    Private Function AnswerMessage() As Func(Of String)
        Dim theText As String = Nothing
        Harness.Answer(Of Form)(Sub(f)
                                    theText = String.Join("", f.Controls.Find("LabelMessage", True).Select(Function(c) c.Text))
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        Return Function() theText
    End Function

    Private Sub AnswerYes()
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, "Yes_Button"))
    End Sub

    Private Shared Sub AddEmailAndPhone(d As ContactDialog, theEmail As String, thePhone As String)
        d.DataGridEmail.Rows.Add(theEmail)
        d.DataGridPhone.Rows.Add(thePhone)
    End Sub

    <Fact>
    Public Sub B01_ContactsAreListedWithTheColourOfTheReminder()
        AddContact("Martin", "Anne")
        AddContact("Petit", "Lea", Sub(d) d.CheckReminder.Checked = True)

        ' Opened again from its folder, as the start does with a book.
        Harness.ShowMain(theBook)
        Assert.Equal({"MARTIN", "PETIT"}, theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(n) n))
        Assert.Equal(AddressBookGeneric.GetTableRemindColor().ToArgb, Row("PETIT").DefaultCellStyle.BackColor.ToArgb)
        Assert.NotEqual(AddressBookGeneric.GetTableRemindColor().ToArgb, Row("MARTIN").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(2, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
        Assert.Equal("2", theMain.ListContactMetric.Items(0).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub B02_TheCardOfTheSelectedContactIsBuiltFromItsNode()
        AddContact("Martin", "Anne")
        AddContact("Durand", "Paul", Sub(d) d.TextJob.Text = "Buyer")
        SelectRows("DURAND")
        Harness.Pump()
        ' The card's data (the XSL input) is the selected contact; the book's XSL makes the page of it.
        Dim theNode As New Xml.XmlDocument
        theNode.Load(theBook & "ContactNode.xml")
        Assert.Contains("DURAND", theNode.OuterXml)
        Assert.DoesNotContain("MARTIN", theNode.OuterXml)
        Dim thePage As New IO.StringWriter
        Dim theXsl As New Xml.Xsl.XslCompiledTransform
        theXsl.Load(theBook & "Contact-EN.xsl")
        theXsl.Transform(theBook & "ContactNode.xml", Nothing, thePage)
        Assert.Contains("Buyer", thePage.ToString)
    End Sub

    <Fact>
    Public Sub B03_TheSelectedContactOpensAsAWebPage()
        AddContact("Martin", "Anne", Sub(d) d.TextJob.Text = "Florist")
        SelectRows("MARTIN")
        theMain.ToolContactDisplayWeb.PerformClick()
        Assert.Equal({theBook & "Contact.html"}, Harness.Opened(1))
        Assert.Contains("Florist", File.ReadAllText(theBook & "Contact.html"))
    End Sub

    <Fact>
    Public Sub B19_B20_B22_B23_MailCopyAndCallTheSelectedContacts()
        AddContact("Martin", "Anne", Sub(d) AddEmailAndPhone(d, "anne@example.org", "+33 1 23 45 67 89"))
        AddContact("Durand", "Paul", Sub(d) AddEmailAndPhone(d, "paul@example.org", "01.02.03.04.05"))
        AddContact("Petit", "Lea")
        SelectRows("MARTIN", "DURAND")
        theMain.ToolContactEmail.PerformButtonClick()
        theMain.ToolContactEmailEmail.PerformClick()
        theMain.ToolContactEmailCopy.PerformClick()
        Assert.Equal({"anne@example.org", "paul@example.org"}, Clipboard.GetText().Split(";"c).OrderBy(Function(m) m))
        theMain.ToolContactPhoneCopy.PerformClick()
        Assert.Equal({"+33 1 23 45 67 89", "01.02.03.04.05"}, Clipboard.GetText().Split(";"c).OrderBy(Function(p) p))
        SelectRows("MARTIN")
        theMain.ToolContactPhone.PerformButtonClick()
        ' The compose window and the mail program get the addresses, the dialler the number.
        Dim theOpened As String() = Harness.Opened(3)
        Assert.Equal(3, theOpened.Length)
        Assert.Single(theOpened, Function(o) o Like "mailto:*@example.org,*@example.org")
        Assert.Single(theOpened, Function(o) o Like "mailto:*@example.org;*@example.org")
        Assert.Contains("tel:+33123456789", theOpened)

        ' A contact without a phone: the program says so and calls nobody.
        SelectRows("PETIT")
        Dim theMessage As Func(Of String) = AnswerMessage()
        theMain.ToolContactPhone.PerformButtonClick()
        Assert.NotNull(theMessage())
        Assert.Equal(3, Harness.Opened(4).Length)
    End Sub

    <Fact>
    Public Sub TheFreeEditionRefusesThe26thContact()
        For i As Integer = 1 To 25
            AddContact("Name" & i, "First")
        Next
        Assert.Equal(25, theMain.DataGridContact.Rows.Count)
        Dim theMessage As Func(Of String) = AnswerMessage()
        theMain.ToolContactAdd.PerformClick()
        Assert.Contains("25", theMessage())
        Assert.Equal(25, theMain.DataGridContact.Rows.Count)
        Assert.Equal(25, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
        Assert.True(LibraryGlobal.LicenceKeyManagement.currentLicence.IsNone)
    End Sub

    <Fact>
    Public Sub B05_ChangeTheSelectedContactInItsCard()
        AddContact("Martin", "Anne")
        SelectRows("MARTIN")
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             Assert.Equal("MARTIN", d.TextLastname.Text)
                                             d.TextFirstname.Text = "Annie"
                                             d.TextJob.Text = "Baker"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactChange.PerformClick()
        Assert.Equal("Annie", CStr(Row("MARTIN").Cells(1).Value))
        Assert.Equal("Annie", Stored("MARTIN").SelectSingleNode("Contact/Firstname").InnerText)
        Assert.Equal(1, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
    End Sub

    <Fact>
    Public Sub B06_B07_B08_DuplicateDeleteAndClear()
        AddContact("Martin", "Anne")
        AddContact("Durand", "Paul")
        SelectRows("MARTIN")
        AnswerYes()
        theMain.ToolContactDuplicate.PerformClick()
        Assert.Equal(3, theMain.DataGridContact.Rows.Count)
        Assert.NotNull(Stored("MARTIN*"))
        Assert.NotNull(Stored("MARTIN"))

        ' Deleting asks first; No keeps the contact.
        SelectRows("DURAND")
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, "No_Button"))
        theMain.ToolContactDelete.PerformClick()
        Assert.NotNull(Stored("DURAND"))
        AnswerYes()
        theMain.ToolContactDelete.PerformClick()
        Assert.Null(Stored("DURAND"))
        Assert.Equal(2, theMain.DataGridContact.Rows.Count)

        AnswerYes()
        theMain.ToolContactClear.PerformClick()
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
        Assert.Equal(0, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
    End Sub

    <Fact>
    Public Sub B16_B17_B18_PrivateContactsAreShownOnDemandAndSelectionsMarked()
        AddContact("Martin", "Anne")
        AddContact("Durand", "Paul", Sub(d) d.CheckPersonal.Checked = True)
        ' Private contacts are not listed until asked for; the choice is kept in the preferences.
        Assert.Equal(1, theMain.DataGridContact.Rows.Count)
        theMain.ToolContactOptionHidePrivate.PerformClick()
        Assert.Equal(2, theMain.DataGridContact.Rows.Count)
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor().ToArgb, Row("DURAND").DefaultCellStyle.BackColor.ToArgb)
        Assert.True(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("ToolContactOptionHidePrivate", False, "Global")))

        SelectRows("MARTIN")
        theMain.ToolContactOptionSetReminder.PerformClick()
        Assert.Equal("True", Stored("MARTIN").SelectSingleNode("Contact/@Reminder").Value)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor().ToArgb, Row("MARTIN").DefaultCellStyle.BackColor.ToArgb)
        SelectRows("MARTIN")
        theMain.ToolContactOptionSetPrivate.PerformClick()
        Assert.Equal("True", Stored("MARTIN").SelectSingleNode("Contact/@Personal").Value)
        Assert.Equal(AddressBookGeneric.GetTableRemindPrivateColor().ToArgb, Row("MARTIN").DefaultCellStyle.BackColor.ToArgb)

        theMain.ToolContactOptionHidePrivate.PerformClick()
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
    End Sub

End Class
