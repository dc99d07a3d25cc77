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
    Public Sub B01_ContactsAreListedWithTheColoursOfPrivateAndReminder()
        AddContact("Martin", "Anne")
        AddContact("Durand", "Paul", Sub(d) d.CheckPersonal.Checked = True)
        AddContact("Petit", "Lea", Sub(d) d.CheckReminder.Checked = True)

        ' Opened again from its folder, as the start does with a book, private contacts shown.
        Harness.ShowMain(theBook)
        theMain.ToolContactOptionHidePrivate.PerformClick()
        Assert.Equal({"DURAND", "MARTIN", "PETIT"}, theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(n) n))
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor().ToArgb, Row("DURAND").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor().ToArgb, Row("PETIT").DefaultCellStyle.BackColor.ToArgb)
        Assert.NotEqual(AddressBookGeneric.GetTableRemindColor().ToArgb, Row("MARTIN").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(3, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
        Assert.Equal("3", theMain.ListContactMetric.Items(0).SubItems(1).Text)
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
        Assert.Equal({theBook & "Contact.html"}, Harness.Opened())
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
        Dim theOpened As String() = Harness.Opened(5000, 3).ToArray
        Assert.Equal(3, theOpened.Length)
        Assert.Single(theOpened, Function(o) o Like "mailto:*@example.org,*@example.org")
        Assert.Single(theOpened, Function(o) o Like "mailto:*@example.org;*@example.org")
        Assert.Contains("tel:+33123456789", theOpened)

        ' A contact without a phone: the program says so and calls nobody.
        SelectRows("PETIT")
        Dim theMessage As Func(Of String) = AnswerMessage()
        theMain.ToolContactPhone.PerformButtonClick()
        Assert.NotNull(theMessage())
        Assert.Empty(Harness.Opened(300))
    End Sub

    <Fact>
    Public Sub TheFreeEditionRefusesAContactPast26()
        For i As Integer = 1 To 26
            AddContact("Name" & i, "First")
        Next
        Assert.Equal(26, theMain.DataGridContact.Rows.Count)
        Dim theMessage As Func(Of String) = AnswerMessage()
        theMain.ToolContactAdd.PerformClick()
        Assert.Contains("26", theMessage())
        Assert.Equal(26, theMain.DataGridContact.Rows.Count)
        Assert.Equal(26, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
        ' Nor can a copy be made.
        SelectRows("NAME1")
        theMessage = AnswerMessage()
        theMain.ToolContactDuplicate.PerformClick()
        Assert.Contains("26", theMessage())
        Assert.Equal(26, ContactFile().SelectNodes("/Root/Contacts/Contact").Count)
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
        ' Cancel keeps the contact as it was.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextFirstname.Text = "Other"
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactChange.PerformClick()
        Assert.Equal("Annie", Stored("MARTIN").SelectSingleNode("Contact/Firstname").InnerText)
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

        ' Hidden again, at the next opening too.
        theMain.ToolContactOptionHidePrivate.PerformClick()
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
        Harness.ShowMain(theBook)
        Assert.Equal(0, theMain.DataGridContact.Rows.Count)
    End Sub

    ' The names of the selected rows.
    Private Function Selected() As String()
        Return theMain.DataGridContact.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(n) n).ToArray
    End Function

    ' Answers the next window that asks a text with theValue and OK.
    Private Sub AnswerText(theValue As String)
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = theValue
                                    Harness.Click(f, "OK_Button")
                                End Sub)
    End Sub

    ' Answers the next check list window: checks the items named, unchecks the others, OK.
    Private Sub AnswerCheckList(ParamArray theChecked() As String)
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "CheckListValues")
                                    For i As Integer = 0 To theList.Items.Count - 1
                                        theList.SetItemChecked(i, theChecked.Contains(CStr(theList.Items(i))))
                                    Next
                                    Harness.Click(f, "OK_Button")
                                End Sub)
    End Sub

    <Fact>
    Public Sub B09_QuickAdvancedAndTypeAheadSearchSelectTheRows()
        AddContact("Martin", "Anne", Sub(d) d.TextJob.Text = "Baker")
        AddContact("Durand", "Paul", Sub(d) d.TextJob.Text = "Banker")
        AddContact("Petit", "Lea", Sub(d) d.TextJob.Text = "Florist")
        AnswerText("ker")
        Dim theCount As Func(Of String) = AnswerMessage()
        theMain.ToolContactSearch.PerformButtonClick()
        Assert.Equal({"DURAND", "MARTIN"}, Selected())
        Assert.EndsWith("2", theCount())

        ' Advanced: in one column, whole value.
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = "Florist"
                                    Dim theColumns As ComboBox = Harness.Find(Of ComboBox)(f, "ComboColumn")
                                    theColumns.SelectedIndex = theColumns.Items.IndexOf("Job")
                                    Harness.Find(Of CheckBox)(f, "CheckWholeText").Checked = True
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        theMain.ToolContactSearchAdvanced.PerformClick()
        Assert.Equal({"PETIT"}, Selected())

        ' Typing in the grid selects the first row of the sorted column starting with the letters.
        theMain.DataGridContact.Sort(theMain.DataGridContact.Columns(0), ComponentModel.ListSortDirection.Ascending)
        Dim onKeyUp As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each theKey As Keys In {Keys.M, Keys.A}
            onKeyUp.Invoke(theMain.DataGridContact, {New KeyEventArgs(theKey)})
        Next
        Assert.Equal({"MARTIN"}, Selected())
    End Sub

    <Fact>
    Public Sub B10_ExtendedSearchOpensTheChosenContact()
        AddContact("Martin", "Anne", Sub(d) d.TextNotes.Text = "met at the flower show")
        AddContact("Durand", "Paul")
        ' The words asked in the system's input box.
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Descendants(f).OfType(Of TextBox).Single.Text = "flower"
                                    DirectCast(f.AcceptButton, Button).PerformClick()
                                End Sub)
        Dim theFound As String() = Nothing
        Harness.Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(f)
                                                                         theFound = f.DataGVlist.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray
                                                                         f.DataGVlist.Rows(0).Selected = True
                                                                         f.OK_Button.PerformClick()
                                                                     End Sub)
        Dim theOpened As String = Nothing
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             theOpened = d.TextLastname.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactSearchExtended.PerformClick()
        Assert.Equal({"MARTIN"}, theFound)
        Assert.Equal("MARTIN", theOpened)
    End Sub

    <Fact>
    Public Sub B11_B12_TagSearchAndDuplicatesSelectTheRows()
        AddContact("Martin", "Anne", Sub(d) d.TextTags.Text = "vip client")
        AddContact("Durand", "Paul", Sub(d) d.TextTags.Text = "supplier;VIP")
        AddContact("Petit", "Lea", Sub(d) d.TextTags.Text = "vips")
        AddContact("Petit", "Lea", Sub(d) d.TextTags.Text = "vips")
        AnswerText("vip")
        Dim theCount As Func(Of String) = AnswerMessage()
        theMain.ToolContactSearchTags.PerformClick()
        Assert.Equal({"DURAND", "MARTIN"}, Selected())
        Assert.EndsWith("2", theCount())

        theCount = AnswerMessage()
        theMain.ToolContactSearchDuplicate.PerformClick()
        Assert.Equal({"PETIT", "PETIT"}, Selected())
        Assert.EndsWith("2", theCount())
    End Sub

    <Fact>
    Public Sub B13_ThePrintOfTheListIsOffered()
        AddContact("Martin", "Anne")
        Dim theShown As String = Nothing
        If Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            Harness.Answer(Of PrintPreviewDialog)(Sub(f)
                                                      theShown = f.Document.DocumentName
                                                      f.Close()
                                                  End Sub)
            theMain.ToolContactPrint.PerformClick()
            Assert.NotNull(theShown)
        Else
            ' No printer on the machine: the program says so.
            Dim theMessage As Func(Of String) = AnswerMessage()
            theMain.ToolContactPrint.PerformClick()
            Assert.False(String.IsNullOrEmpty(theMessage()))
        End If
    End Sub

    <Fact>
    Public Sub B14_TheChosenColumnsAreShownAndKeptInTheBook()
        AddContact("Martin", "Anne", Sub(d) AddEmailAndPhone(d, "anne@example.org", "0102"))
        AnswerCheckList("Lastname", "Email")
        theMain.ToolContactOption.PerformButtonClick()
        Dim theShown As String() = theMain.DataGridContact.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray
        Assert.Equal({"Lastname", "Email"}, theShown.Take(2))
        Assert.DoesNotContain("City", theShown)
        Assert.Equal("anne@example.org", CStr(Row("MARTIN").Cells(1).Value))
        Assert.Equal({"Lastname", "Email"}, ContactFile().SelectNodes("/Root/Preferences/Contact/English/Columns/*").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        ' The book opened again shows the same columns.
        Harness.ShowMain(theBook)
        Assert.Equal(theShown, theMain.DataGridContact.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray)
    End Sub

    <Fact>
    Public Sub B15_CheckedCategoriesFilterTheList()
        AddContact("Martin", "Anne", Sub(d) d.ComboCategory.Text = "Client")
        AddContact("Durand", "Paul", Sub(d) d.ComboCategory.Text = "Supplier")
        Dim theCategories As List(Of String) = theMain.ListCategoryContact.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
        Assert.Contains("Client", theCategories)
        Assert.Contains("Supplier", theCategories)
        theMain.ListCategoryContact.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Client").Checked = True
        Assert.Equal({"MARTIN"}, theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        AnswerCheckList("Supplier")
        theMain.ToolContactOptionChooseCategory.PerformClick()
        Assert.Equal({"DURAND"}, theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        theMain.ToolContactOptionUnselectCategory.PerformClick()
        Assert.Equal(2, theMain.DataGridContact.Rows.Count)
    End Sub

    <Fact>
    Public Sub B21_MassMailingReachesTheContactsWhoAcceptIt()
        AddContact("Martin", "Anne", Sub(d)
                                         AddEmailAndPhone(d, "anne@example.org", "0102")
                                         d.CheckEmail.Checked = True
                                     End Sub)
        AddContact("Durand", "Paul", Sub(d) AddEmailAndPhone(d, "paul@example.org", "0103"))
        Dim theListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        theListener.Start()
        Dim theMails As New List(Of String)
        Dim theServer As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub() ServeSmtp(theListener, theMails))
        Try
            SelectRows("MARTIN", "DURAND")
            Harness.Answer(Of LibraryGlobal.DialogEmailing)(Sub(f)
                                                                Assert.Equal("anne@example.org", f.TextReceivers.Text)
                                                                f.TextSmtpServer.Text = "127.0.0.1"
                                                                f.NumericSmtpPort.Value = CType(theListener.LocalEndpoint, Net.IPEndPoint).Port
                                                                f.TextFrom.Text = "office@example.org"
                                                                f.TextSubject.Text = "News"
                                                                f.TextMessage.Text = "Hello <" & CStr(f.EmailTagList.Items(5)) & ">,"
                                                                f.OK_Button.PerformClick()
                                                            End Sub)
            theMain.ToolContactEmailEmailing.PerformClick()
        Finally
            theListener.Stop()
            theServer.Wait(5000)
        End Try
        Assert.Single(theMails)
        Assert.Contains("RCPT TO:<anne@example.org>", theMails(0))
        Assert.Contains("Hello Anne,", theMails(0))
        Assert.Contains("send with", theMails(0))
    End Sub

    ' A minimal SMTP server on the test's own port: each mail's commands and data as one text.
    Private Shared Sub ServeSmtp(theListener As Net.Sockets.TcpListener, theMails As List(Of String))
        Try
            Do
                Using theClient As Net.Sockets.TcpClient = theListener.AcceptTcpClient(), theStream As Net.Sockets.NetworkStream = theClient.GetStream(),
                      theReader As New StreamReader(theStream, Text.Encoding.ASCII), theWriter As New StreamWriter(theStream, Text.Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                    theWriter.WriteLine("220 localhost")
                    Dim theMail As New Text.StringBuilder
                    Dim theLine As String = theReader.ReadLine()
                    Do While theLine IsNot Nothing
                        theMail.AppendLine(theLine)
                        If theLine.StartsWith("DATA") Then
                            theWriter.WriteLine("354 go")
                            Do
                                theLine = theReader.ReadLine()
                                If theLine Is Nothing OrElse theLine = "." Then Exit Do
                                theMail.AppendLine(theLine)
                            Loop
                            SyncLock theMails
                                theMails.Add(theMail.ToString)
                            End SyncLock
                        End If
                        theWriter.WriteLine(If(theLine IsNot Nothing AndAlso theLine.StartsWith("QUIT"), "221 bye", "250 ok"))
                        If theLine Is Nothing OrElse theLine.StartsWith("QUIT") Then Exit Do
                        theLine = theReader.ReadLine()
                    Loop
                End Using
            Loop
        Catch ex As Exception When TypeOf ex Is Net.Sockets.SocketException OrElse TypeOf ex Is ObjectDisposedException
            ' The listener stopped.
        End Try
    End Sub

    ' Raises an event of a control as the user would (a double-click, a lost focus).
    Private Shared Sub Raise(theControl As Control, theMethod As String)
        GetType(Control).GetMethod(theMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(theControl, {EventArgs.Empty})
    End Sub

    ' Answers the next picker of records: selects the row holding theValue, OK.
    Private Sub AnswerPick(theValue As String)
        Harness.Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(f)
                                                                         f.DataGVlist.ClearSelection()
                                                                         f.DataGVlist.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) String.Equals(Convert.ToString(c.Value), theValue, StringComparison.OrdinalIgnoreCase))).Selected = True
                                                                         f.OK_Button.PerformClick()
                                                                     End Sub)
    End Sub

    ' Answers the next check list window that takes new items: adds theNew, OK.
    Private Sub AnswerNewItem(theNew As String)
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextNewValue").Text = theNew
                                    Harness.Click(f, "Add_Button")
                                    Harness.Click(f, "OK_Button")
                                End Sub)
    End Sub

    <Fact>
    Public Sub B25_TheIdentityEnteredInTheCardIsStored()
        AddContact("Durand", "Paul")
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             d.TextCompany.Text = "Flowers Ltd"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
        Dim thePhoto As String = Harness.MainDir & "photo.png"
        Using theImage As New Drawing.Bitmap(40, 30)
            theImage.Save(thePhoto, Drawing.Imaging.ImageFormat.Png)
        End Using

        AddContact("Martin", "Anne", Sub(d)
                                         d.ComboTitle.Text = "Mrs"
                                         d.TextSecondName.Text = "Marie"
                                         Raise(d.LabelGenderType, "OnDoubleClick")
                                         AnswerNewItem("Belgian")
                                         d.ButtonNationalitySelect.PerformClick()
                                         AnswerNewItem("Client")
                                         d.ButtonCategorySelect.PerformClick()
                                         d.ButtonStar3.PerformClick()
                                         d.TextNotes.Text = "Likes roses"
                                         Harness.AnswerFile(thePhoto)
                                         d.MenuLogoLoad.PerformClick()
                                         ' The partner, the company and the dates are on the card's details.
                                         d.ButtonDetails.PerformClick()
                                         d.CheckBirthday.Checked = True
                                         d.DateBirthday.Value = New Date(1980, 5, 17)
                                         AnswerPick("DURAND")
                                         d.ButtonSelectPartner.PerformClick()
                                         AnswerPick("Flowers Ltd")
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
        Assert.Equal(CStr(Stored("DURAND").Attributes("id").Value), theText("Contact/Partner/@id"))
        Assert.Equal("Flowers Ltd", theText("Professional/Company"))
        Assert.Equal(New Date(1980, 5, 17), CDate(theText("Contact/Celebrations/Celebration[@value='Birthday']/Data")))
        Assert.Equal("3", theText("Contact/Rank"))
        Assert.Equal("Likes roses", theText("Contact/Notes"))
        Using theLogo As New IO.MemoryStream(Convert.FromBase64String(theText("Contact/Logo"))), theImage As Drawing.Image = Drawing.Image.FromStream(theLogo)
            Assert.Equal(40, theImage.Width)
        End Using
        ' The new category joins the list of the main window.
        Assert.Contains("Client", theMain.ListCategoryContact.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub B26_AddressesWithTheZipLookupAndTheMap()
        ' A zip code known to the book's postal codes (entered in their window from the main menu).
        Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                             z.DataGridZipCod.Rows.Add("75001", "PARIS", "ILE-DE-FRANCE", "FRANCE")
                                             z.DataGridZipCod.Rows.Add("69001", "LYON", "RHONE", "FRANCE")
                                             z.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()

        AddContact("Martin", "Anne", Sub(d)
                                         AnswerText("Home")
                                         d.ToolAddressAdd.PerformClick()
                                         d.TextStreet.Text = "1 rue de Rivoli"
                                         d.TextZipCode.Text = "75001"
                                         Raise(d.TextZipCode, "OnLostFocus")
                                         Assert.Equal("PARIS", d.TextCity.Text)
                                         d.ButtonAddressMapGoogle.PerformClick()
                                         ' A second address, its city picked in the postal codes.
                                         AnswerText("Office")
                                         d.ToolAddressAdd.PerformClick()
                                         Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                                                              z.DataGridZipCod.ClearSelection()
                                                                              z.DataGridZipCod.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "LYON").Selected = True
                                                                              z.OK_Button.PerformClick()
                                                                          End Sub)
                                         d.ButtonDisplayZipcod.PerformClick()
                                         Assert.Equal("69001", d.TextZipCode.Text)
                                     End Sub)
        Dim theAddresses As Xml.XmlNode = Stored("MARTIN").SelectSingleNode("Contact/Addresses")
        Assert.Equal("1 rue de Rivoli", theAddresses.SelectSingleNode("Address[@key='Home']/Street").InnerText)
        Assert.Equal("PARIS", theAddresses.SelectSingleNode("Address[@key='Home']/City").InnerText)
        Assert.Equal("LYON", theAddresses.SelectSingleNode("Address[@key='Office']/City").InnerText)
        Dim theMap As String = Harness.Opened().Single
        Assert.StartsWith("https://www.google.com/maps?q=", theMap)
        Assert.Contains("PARIS", theMap)
        Assert.Contains("75001", theMap)
    End Sub

    Private Sub AnswerNo()
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, "No_Button"))
    End Sub

    ' Exports a list of the card to a CSV file, clears it and reads it back from the file (the
    ' program's own buttons); gives back the file's lines.
    Private Function ExportClearImport(theGrid As DataGridView, theExport As ToolStripButton, theClear As ToolStripButton, theImport As ToolStripButton, theFile As String,
                                       Optional askedOnImport As Boolean = True) As String()
        AnswerNo()
        Harness.AnswerFile(theFile)
        theExport.PerformClick()
        AnswerYes()
        theClear.PerformClick()
        Assert.Equal(0, theGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        If askedOnImport Then AnswerNo()
        Harness.AnswerFile(theFile)
        theImport.PerformClick()
        Return File.ReadAllLines(theFile)
    End Function

    <Fact>
    Public Sub B27_PhonesAndEmailsAreCalledMailedAndGoThroughCsv()
        Dim thePhones As String() = Nothing, theEmails As String() = Nothing
        AddContact("Martin", "Anne", Sub(d)
                                         d.DataGridPhone.Rows.Add("+33 1 11 11 11 11")
                                         d.DataGridPhone.Rows.Add("06 22 22 22 22")
                                         d.DataGridEmail.Rows.Add("anne@example.org")
                                         d.DataGridPhone.ClearSelection()
                                         d.DataGridPhone.Rows(1).Selected = True
                                         d.ToolPhoneCall.PerformClick()
                                         d.DataGridEmail.Rows(0).Selected = True
                                         d.ToolEmailEmail.PerformClick()
                                         thePhones = ExportClearImport(d.DataGridPhone, d.ToolPhoneExport, d.ToolPhoneClear, d.ToolPhoneImport, Harness.MainDir & "phones.csv")
                                         theEmails = ExportClearImport(d.DataGridEmail, d.ToolEmailExport, d.ToolEmailClear, d.ToolEmailImport, Harness.MainDir & "emails.csv")
                                     End Sub)
        Assert.Contains(thePhones, Function(l) l.StartsWith("06 22 22 22 22"))
        Assert.Contains(theEmails, Function(l) l.StartsWith("anne@example.org"))
        Dim theCard As Xml.XmlNode = Stored("MARTIN")
        Assert.Equal({"+33 1 11 11 11 11", "06 22 22 22 22"}, theCard.SelectNodes("Contact/Phones/Phone/Data").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        Assert.Equal({"anne@example.org"}, theCard.SelectNodes("Contact/Emails/Email/Data").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        Dim theOpened As String() = Harness.Opened(5000, 2).ToArray
        Assert.Contains("tel:0622222222", theOpened)
        Assert.Contains("mailto:anne@example.org", theOpened)
    End Sub

    <Fact>
    Public Sub B28_HistoryEntriesAreAddedChangedDeletedAndGoThroughCsv()
        Dim theLines As String() = Nothing
        AddContact("Martin", "Anne", Sub(d)
                                         d.ButtonHistory.PerformClick()
                                         For Each theText As String In {"Called about the order", "Sent the catalogue"}
                                             Harness.Answer(Of Form)(Sub(f)
                                                                         Harness.Find(Of TextBox)(f, "TextInformation").Text = theText
                                                                         Harness.Find(Of ComboBox)(f, "ComboStatus").SelectedIndex = 1
                                                                         Harness.Click(f, "OK_Button")
                                                                     End Sub)
                                             d.ToolActionAdd.PerformClick()
                                         Next
                                         d.DataGridHistory.ClearSelection()
                                         d.DataGridHistory.Rows(0).Selected = True
                                         Harness.Answer(Of Form)(Sub(f)
                                                                     Harness.Find(Of TextBox)(f, "TextInformation").Text = "Called twice about the order"
                                                                     Harness.Click(f, "OK_Button")
                                                                 End Sub)
                                         d.ToolActionChange.PerformClick()
                                         theLines = ExportClearImport(d.DataGridHistory, d.ToolActionExport, d.ToolActionClear, d.ToolActionImport, Harness.MainDir & "history.csv", False)
                                         d.DataGridHistory.ClearSelection()
                                         d.DataGridHistory.Rows(1).Selected = True
                                         AnswerYes()
                                         d.ToolActionDelete.PerformClick()
                                     End Sub)
        Assert.Equal(3, theLines.Length)
        Assert.Equal({"Called twice about the order"}, Stored("MARTIN").SelectNodes("Historical/*").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
    End Sub

    <Fact>
    Public Sub B29_LinksAndColleaguesOfTheCard()
        AddContact("Durand", "Paul", Sub(d) d.DataGridPhone.Rows.Add("01 44 44 44 44"))
        Dim theLinks As String() = Nothing
        AddContact("Martin", "Anne", Sub(d)
                                         d.ButtonLink.PerformClick()
                                         Harness.Answer(Of Form)(Sub(f)
                                                                     Harness.Find(Of TextBox)(f, "TextLabel").Text = "Shop"
                                                                     Harness.Find(Of TextBox)(f, "TextData").Text = "https://shop.example.org/"
                                                                     Harness.Click(f, "OK_Button")
                                                                 End Sub)
                                         d.ToolLinkAdd.PerformClick()
                                         theLinks = ExportClearImport(d.DataGridLink, d.ToolLinkExport, d.ToolLinkClear, d.ToolLinkImport, Harness.MainDir & "links.csv", False)
                                         ' The colleague picked among the contacts, and called.
                                         d.ButtonDetails.PerformClick()
                                         AnswerPick("DURAND")
                                         d.ToolColleagueAdd.PerformClick()
                                         d.DataGridColleague.ClearSelection()
                                         d.DataGridColleague.Rows(0).Selected = True
                                         d.ToolColleaguePhone.PerformClick()
                                     End Sub)
        Assert.Contains(theLinks, Function(l) l.Contains("https://shop.example.org/"))
        Dim theCard As Xml.XmlNode = Stored("MARTIN")
        Assert.Equal("https://shop.example.org/", theCard.SelectSingleNode("Contact/ExternalLinks/Link/Data").InnerText)
        Assert.Equal(Stored("DURAND").Attributes("id").Value, theCard.SelectSingleNode("Professional/Colleagues/Colleague/@id").Value)
        Assert.Contains("tel:0144444444", Harness.Opened())
    End Sub

    <Fact>
    Public Sub B30_CustomFieldsAreStoredAndTheirLabelsOfferedToTheNextCard()
        Dim theLines As String() = Nothing
        AddContact("Martin", "Anne", Sub(d)
                                         d.ButtonDetails.PerformClick()
                                         d.DataGridCustom.Rows.Add("Shoe size", "38")
                                         d.DataGridCustom.Rows.Add("Pet", "Cat")
                                         d.ToolCustomDefaultLabel.PerformClick()
                                         theLines = ExportClearImport(d.DataGridCustom, d.ToolCustomExport, d.ToolCustomClear, d.ToolCustomImport, Harness.MainDir & "custom.csv")
                                     End Sub)
        Assert.Equal(3, theLines.Length)
        Assert.Equal({"Shoe size=38", "Pet=Cat"}, Stored("MARTIN").SelectNodes("Contact/Customs/Custom").Cast(Of Xml.XmlNode).Select(Function(n) n.SelectSingleNode("Label").InnerText & "=" & n.SelectSingleNode("Data").InnerText))
        Dim theLabels As String() = Nothing
        AddContact("Durand", "Paul", Sub(d) theLabels = d.DataGridCustom.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray)
        Assert.Equal({"Shoe size", "Pet"}, theLabels)
    End Sub

End Class
