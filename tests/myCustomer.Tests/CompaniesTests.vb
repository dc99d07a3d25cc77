''' <summary>
''' The jobs of the Companies page and of the company card, run
''' from the program's start on a book that each test makes, through the main window's and the
''' card's own handlers; then the rules (the free edition's 25 companies) and error paths.
''' </summary>
Public Class CompaniesTests
    Inherits ProgramTest

    ''' <summary>
    ''' Set by StartOnNewBook at the start of each test; not ReadOnly because a test chooses when
    ''' and with which companies to start.
    ''' </summary>
    Private theBook As String
    ''' <summary>
    ''' Replaced by Reopen, so tests must read it anew after a reopen and not keep an earlier
    ''' window.
    ''' </summary>
    Private theMain As AddressBookForm

    ' The program started on a new book of the test's own (holding theCompanies).
    Private Sub StartOnNewBook(ParamArray theCompanies As String())
        ' Any companies given are written to the book before the window is shown, so they are
        ' listed on opening; with none, the book stays empty.
        theBook = Harness.NewBook()
        If theCompanies.Length > 0 Then Harness.AddCompanies(theBook, theCompanies)
        theMain = Harness.ShowMain(theBook)
    End Sub

    ' The program started again on the same book: it opens the last book at its start too (the
    ' option is on by default), so the free edition's message shows twice.
    Private Sub Reopen()
        ' The current window is disposed before the new one is shown on the same book, and the
        ' edition's messages are answered before ShowMain raises them.
        theMain.Dispose()
        Harness.AnswerShareware()
        theMain = Harness.ShowMain(theBook)
    End Sub

    ' Adds a company through the main window's Add button and its card.
    Private Sub AddCompany(theName As String, Optional fillIt As Action(Of CompanyDialog) = Nothing)
        ' The answer is registered before the Add click. fillIt runs after the name is typed, so
        ' it can also change the name, and OK is clicked last.
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             d.TextCompany.Text = theName
                                             If fillIt IsNot Nothing Then fillIt(d)
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
    End Sub

    ' The grid row of the company theName (column Company), Nothing when it is not listed.
    Private Function Row(theName As String) As DataGridViewRow
        ' Cells are compared through CStr, so an empty cell compares as an empty string. With two
        ' rows of one name, as after a duplication, the first row in the grid is returned.
        Return theMain.DataGridCompany.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("Company").Value) = theName)
    End Function

    ' Selects only the rows of these companies.
    Private Sub SelectOnly(ParamArray theNames As String())
        Harness.SelectOnly(theMain.DataGridCompany, "Company", theNames)
    End Sub

    ' The company file of the book as saved.
    Private Function Saved() As Xml.XmlDocument
        ' Read from the file at each call, so later calls see later saves.
        Return Harness.LoadXml(theBook & "Company.xml")
    End Function

    Private Function SavedCompany(theName As String) As Xml.XmlNode
        ' Nothing is returned when no saved company has this name, which lets tests assert that a
        ' company was not saved.
        Return Saved().SelectSingleNode("/Root/Companies/Company[CompanyName='" & theName & "']")
    End Function

    <Fact>
    Public Sub ListCompaniesOnOpening()
        StartOnNewBook()
        theMain.ToolCompanyOptionHidePrivate.PerformClick() ' private companies shown (hidden at first)
        ' Beta is saved as private and Acme with a reminder, so after Reopen the rows' colours
        ' must come from what was saved.
        AddCompany("Beta", Sub(d) d.CheckPersonal.Checked = True)
        AddCompany("Acme", Sub(d) d.CheckReminder.Checked = True)
        Reopen()
        ' The grid and the count shown on the page must agree.
        Assert.Equal(2, theMain.DataGridCompany.Rows.Count)
        Assert.Equal("2", theMain.ToolCompanyCount.Text)
        ' Colours are compared through ToArgb, so two Color values with the same components match
        ' even if they were made differently.
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor.ToArgb, Row("Beta").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, Row("Acme").DefaultCellStyle.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub CompanyWebPage()
        StartOnNewBook()
        AddCompany("Acme")
        SelectOnly("Acme")
        ' The page is written as Company.html in the book's folder and that file is what the
        ' program opens.
        theMain.ToolCompanyDisplayWeb.PerformClick()
        Assert.Equal({theBook & "Company.html"}, Harness.Opened())
        Assert.Contains("Acme", File.ReadAllText(theBook & "Company.html"))
    End Sub

    <Fact>
    Public Sub AddACompany()
        StartOnNewBook()
        ' The card's group is shown in the "Group" column and saved under GroupName.
        AddCompany("Acme", Sub(d) d.TextGroup.Text = "Acme Group")
        Assert.Equal(1, theMain.DataGridCompany.Rows.Count)
        Assert.Equal("Acme Group", Row("Acme").Cells("Group").Value)
        Dim theCompany As Xml.XmlNode = SavedCompany("Acme")
        Assert.Equal("Acme Group", theCompany.SelectSingleNode("GroupName").InnerText)
        ' A cancelled card adds nothing.
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             ' A name is typed before Cancel, so the check below
                                             ' shows the typed name was not saved.
                                             d.TextCompany.Text = "Nobody"
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
        ' Still one row, and nothing named Nobody in the file.
        Assert.Equal(1, theMain.DataGridCompany.Rows.Count)
        Assert.Null(SavedCompany("Nobody"))
    End Sub

    <Fact>
    Public Sub ChangeCompany()
        StartOnNewBook()
        AddCompany("Acme")
        ' The card must first show the saved name, then the name is replaced.
        ChangeCard("Acme", Sub(d)
                               Assert.Equal("Acme", d.TextCompany.Text)
                               d.TextCompany.Text = "Acme Ltd"
                           End Sub)
        ' A rename changes the company in place: one row, the new name saved and the old one gone.
        Assert.NotNull(Row("Acme Ltd"))
        Assert.Equal(1, theMain.DataGridCompany.Rows.Count)
        Assert.NotNull(SavedCompany("Acme Ltd"))
        Assert.Null(SavedCompany("Acme"))
    End Sub

    <Fact>
    Public Sub DuplicateCompanies()
        StartOnNewBook()
        ' Acme is given a group so the copy's group can be checked below.
        AddCompany("Acme", Sub(d) d.TextGroup.Text = "G")
        AddCompany("Beta")
        SelectOnly("Acme", "Beta")
        ' The Yes answer is registered before the Duplicate click that asks the question.
        Harness.Press("Yes_Button")
        theMain.ToolCompanyDuplicate.PerformClick()
        ' Two companies selected and copied: 2 + 2 = 4 rows.
        Assert.Equal(4, theMain.DataGridCompany.Rows.Count)
        Assert.Equal(2, Saved().SelectNodes("/Root/Companies/Company[CompanyName='Acme']").Count)
        ' The copy keeps the name Acme (two saved), and its group gets a "*" appended: "G" becomes
        ' "G*".
        Assert.NotNull(Saved().SelectSingleNode("/Root/Companies/Company[GroupName='G*']"))
        ' Declined: nothing is copied.
        SelectOnly("Beta")
        ' With No, Beta is not copied and the count stays at 4.
        Harness.Press("No_Button")
        theMain.ToolCompanyDuplicate.PerformClick()
        Assert.Equal(4, theMain.DataGridCompany.Rows.Count)
    End Sub

    <Fact>
    Public Sub DeleteCompanies()
        StartOnNewBook()
        AddCompany("Acme")
        AddCompany("Beta")
        AddCompany("Gamma")
        SelectOnly("Acme", "Gamma")
        ' The question's text is captured so its wording can be checked after the click.
        Dim theQuestion As Func(Of String) = Harness.Press("No_Button")
        theMain.ToolCompanyDelete.PerformClick()
        ' No was answered, so all three rows stay.
        Assert.StartsWith("Do you confirm to delete all selected records?", theQuestion())
        Assert.Equal(3, theMain.DataGridCompany.Rows.Count)
        ' With Yes, Acme and Gamma go and Beta is the only row left, in the grid and in the file.
        Harness.Press("Yes_Button")
        theMain.ToolCompanyDelete.PerformClick()
        Assert.Equal(1, theMain.DataGridCompany.Rows.Count)
        Assert.NotNull(Row("Beta"))
        Assert.Equal(1, Saved().SelectNodes("/Root/Companies/Company").Count)
    End Sub

    <Fact>
    Public Sub ClearCompanies()
        StartOnNewBook()
        AddCompany("Acme")
        AddCompany("Beta")
        ' Clearing asks first; Yes empties both the grid and the saved file.
        Harness.Press("Yes_Button")
        theMain.ToolCompanyClear.PerformClick()
        Assert.Equal(0, theMain.DataGridCompany.Rows.Count)
        Assert.Equal(0, Saved().SelectNodes("/Root/Companies/Company").Count)
    End Sub

    ' Selected companies, in the order of the grid.
    Private Function Selected() As String()
        Return Harness.Values(theMain.DataGridCompany, "Company", True)
    End Function

    <Fact>
    Public Sub QuickAndAdvancedSearch()
        StartOnNewBook()
        AddCompany("Acme", Sub(d) d.TextGroup.Text = "North")
        AddCompany("Beta", Sub(d) d.TextGroup.Text = "South")
        AddCompany("Gamma", Sub(d) d.TextGroup.Text = "North side")
        ' Quick search: part of a value, in every shown column; the count is told.
        Harness.AnswerText("north")
        ' The count message is answered with OK and its text kept; it must contain 2.
        Dim theCount As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolCompanySearch.PerformButtonClick()
        Assert.Equal({"Acme", "Gamma"}, Selected())
        Assert.Contains("2", theCount())
        ' Advanced search: whole value in one column.
        Harness.AnswerText("north", "Group", True)
        theMain.ToolCompanySearchAdvanced.PerformClick()
        Assert.Equal({"Acme"}, Selected())
    End Sub

    <Fact>
    Public Sub ExtendedSearchOpensTheChosenCompany()
        StartOnNewBook()
        AddCompany("Acme", Sub(d) d.TextNotes.Text = "makes anvils")
        AddCompany("Beta")
        ' The text asked by the extended search is answered with "anvils", found in Acme's notes.
        Harness.AnswerInput("anvils")
        Dim theFound As New List(Of String)
        ' The found list is answered and each of its lines collected in theFound, so the test can
        ' check that exactly one line names Acme.
        Harness.AnswerPick(theFound:=theFound)
        ' The card opened for the chosen company must be Acme's. The tag typed there and confirmed
        ' with OK proves the card saves.
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             Assert.Equal("Acme", d.TextCompany.Text)
                                             d.TextTags.Text = "found"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanySearchExtended.PerformClick()
        Assert.Contains("|Acme|", theFound.Single())
        Assert.Equal("found", SavedCompany("Acme").SelectSingleNode("Tags").InnerText)
        ' Nothing found: no list, no card.
        Harness.AnswerInput("zeppelin")
        theMain.ToolCompanySearchExtended.PerformClick()
    End Sub

    <Fact>
    Public Sub SearchByTagAndFindDuplicates()
        StartOnNewBook()
        ' Tags are matched regardless of case: "vip" finds "vip;paris" and "VIP lyon" but not
        ' "lyon". The second Acme has no tags, so only one Acme is selected.
        AddCompany("Acme", Sub(d) d.TextTags.Text = "vip;paris")
        AddCompany("Beta", Sub(d) d.TextTags.Text = "VIP lyon")
        AddCompany("Gamma", Sub(d) d.TextTags.Text = "lyon")
        ' A second company with the same name, for the duplicates search below.
        AddCompany("Acme")
        Harness.AnswerText("vip")
        Dim theCount As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolCompanySearchTags.PerformClick()
        Assert.Equal({"Acme", "Beta"}, Selected())
        Assert.Contains("2", theCount())
        ' The message of the duplicates search is answered with OK before the click.
        Harness.Press("OK_Button")
        theMain.ToolCompanySearchDuplicates.PerformClick()
        ' Both Acme rows are selected as duplicates.
        Assert.Equal(2, Selected().Count(Function(n) n = "Acme"))
    End Sub

    <Fact>
    Public Sub PrintCompanyList()
        StartOnNewBook()
        AddCompany("Acme")
        ' The print is answered and the document's title kept for the check below.
        Dim theTitle As Func(Of String) = Harness.AnswerPrint()
        theMain.ToolCompanyPrint.PerformClick()
        ' The printed list is titled with the Companies tab's text.
        Assert.Equal(theMain.TabPageCompany.Text, theTitle())
    End Sub

    <Fact>
    Public Sub ColumnSetOfTheList()
        StartOnNewBook()
        AddCompany("Acme", Sub(d)
                               ' An address needs a label before its fields are kept, so "Office"
                               ' is typed as its type.
                               d.ComboAddressType.Text = "Office"
                               d.TextCity.Text = "Lyon"
                               d.ComboCountry.Text = "France"
                           End Sub)
        ' Country is checked and Web Site unchecked in the column window that the Configuration
        ' button opens.
        Harness.AnswerChecks({"Country"}, {"Web Site"})
        theMain.ToolCompanyConfiguration.PerformButtonClick()
        Dim theHeaders As String() = theMain.DataGridCompany.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray
        Assert.Contains("Country", theHeaders)
        Assert.DoesNotContain("Web Site", theHeaders)
        ' The new column shows the country from the company's address.
        Assert.Equal("France", Row("Acme").Cells("Country").Value)
        ' The set is kept with the book.
        Reopen()
        ' After Reopen only the header's presence among all columns is checked, not whether it is
        ' visible.
        Assert.Contains("Country", theMain.DataGridCompany.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
    End Sub

    <Fact>
    Public Sub CustomFieldChosenAsAColumnShowsEachCompanysValue()
        StartOnNewBook()
        ' Each company gets its own value for the same custom field.
        For Each theCompany As String() In {({"Acme", "Retail"}), ({"Beta", "Bank"})}
            AddCompany(theCompany(0), Sub(d)
                                          d.DataGridCustom.Rows.Add("Sector", theCompany(1))
                                          ' The field becomes a column of the list.
                                          Harness.AnswerChecks({"Sector"})
                                          d.ButtonCustomDefaultValue.PerformClick()
                                      End Sub)
        Next
        ' Each row shows its company's value, not the field's name.
        Assert.Equal({"Bank", "Retail"}, Harness.Values(theMain.DataGridCompany, "Sector").OrderBy(Function(s) s))
    End Sub

    ' Companies listed, in the order of the grid.
    Private Function Listed() As String()
        ' The names are sorted alphabetically, so checks on Listed do not depend on the grid's
        ' sort.
        Return Harness.Values(theMain.DataGridCompany, "Company").OrderBy(Function(n) n).ToArray
    End Function

    <Fact>
    Public Sub FilterByCategories()
        StartOnNewBook()
        ' Typing in ComboCategory gives each company its category; the new categories appear in
        ' the page's list.
        AddCompany("Acme", Sub(d) d.ComboCategory.Text = "Customer")
        AddCompany("Beta", Sub(d) d.ComboCategory.Text = "Supplier")
        AddCompany("Gamma", Sub(d) d.ComboCategory.Text = "Customer")
        Dim theItems As List(Of ListViewItem) = theMain.ListCategoryCompany.Items.Cast(Of ListViewItem).ToList
        Assert.Contains("Supplier", theItems.Select(Function(i) i.Text))
        ' A checked category shows only its companies.
        theItems.First(Function(i) i.Text = "Customer").Checked = True
        Assert.Equal({"Acme", "Gamma"}, Listed())
        ' The choice window replaces the checked set.
        Harness.AnswerChecks({"Supplier"}, {"Customer"})
        theMain.ToolCompanyOptionChooseCategory.PerformClick()
        Assert.Equal({"Beta"}, Listed())
        ' Unselecting every category lists them all again.
        theMain.ToolCompanyOptionUnselectCategory.PerformClick()
        Assert.Equal({"Acme", "Beta", "Gamma"}, Listed())
    End Sub

    <Fact>
    Public Sub PrivateAndReminder()
        StartOnNewBook()
        theMain.ToolCompanyOptionHidePrivate.PerformClick() ' private companies shown (hidden at first)
        AddCompany("Acme")
        AddCompany("Beta")
        ' Set private: saved, row coloured, still listed while private companies are shown.
        SelectOnly("Acme")
        ' Setting Acme private saves it as Personal="True" and colours its row; it stays listed
        ' because private companies are shown.
        theMain.ToolCompanyOptionSetPrivate.PerformClick()
        Assert.Equal("True", SavedCompany("Acme").Attributes("Personal").Value)
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor.ToArgb, Row("Acme").DefaultCellStyle.BackColor.ToArgb)
        ' Set reminder on a private company: both colours in one.
        SelectOnly("Acme", "Beta")
        ' Reminder is set on both. Acme, private and reminded, gets the combined colour; Beta gets
        ' the reminder colour only.
        theMain.ToolCompanyOptionSetReminder.PerformClick()
        Assert.Equal("True", SavedCompany("Beta").Attributes("Reminder").Value)
        Assert.Equal(AddressBookGeneric.GetTableRemindPrivateColor.ToArgb, Row("Acme").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, Row("Beta").DefaultCellStyle.BackColor.ToArgb)
        ' Hiding private companies takes them out of the list, and the choice is kept.
        theMain.ToolCompanyOptionHidePrivate.PerformClick()
        ' With private companies hidden, only Beta is listed and keeps its reminder colour.
        Assert.Equal({"Beta"}, Listed())
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, Row("Beta").DefaultCellStyle.BackColor.ToArgb)
        ' After Reopen the hidden state is kept, and a click shows Acme again.
        Reopen()
        Assert.Equal({"Beta"}, Listed())
        theMain.ToolCompanyOptionHidePrivate.PerformClick()
        Assert.Equal({"Acme", "Beta"}, Listed())
    End Sub

    <Fact>
    Public Sub EmailTheSelectedCompanies()
        StartOnNewBook()
        ' Gamma has no e-mail address, so it adds no address to the mails below.
        AddCompany("Acme", Sub(d) d.TextEmail.Text = "info@acme.example")
        AddCompany("Beta", Sub(d) d.TextEmail.Text = "desk@beta.example")
        AddCompany("Gamma")
        SelectOnly("Acme", "Beta", "Gamma")
        ' Compose and mail program: a new mail to the selected addresses.
        theMain.ToolCompanyEmail.PerformButtonClick()
        theMain.ToolCompanyEmailEmail.PerformClick()
        ' Two openings are expected, each a mailto link carrying both addresses.
        Dim theMails As List(Of String) = Harness.Opened()
        Assert.Equal(2, theMails.Count)
        Assert.All(theMails, Sub(m)
                                 Assert.StartsWith("mailto:", m)
                                 Assert.Contains("info@acme.example", m)
                                 Assert.Contains("desk@beta.example", m)
                             End Sub)
        ' Copy: the addresses on the clipboard.
        theMain.ToolCompanyEmailCopy.PerformClick()
        ' The copied addresses are split on ";" and sorted, so the copy's order does not matter.
        Assert.Equal({"desk@beta.example", "info@acme.example"}, Clipboard.GetText().Split(";"c).OrderBy(Function(m) m).ToArray)
    End Sub

    <Fact>
    Public Sub MassEmailing()
        StartOnNewBook()
        ' Acme is checked for mails and has a phone and notes, which fill the template's fields.
        AddCompany("Acme", Sub(d)
                               d.TextEmail.Text = "info@acme.example"
                               d.CheckEmail.Checked = True
                               d.DataGridPhone.Rows.Add("01 23 45 67 89", Nothing)
                               d.TextNotes.Text = "Anvil notes"
                           End Sub)
        ' Beta's mail box is unchecked, so Beta must be left out of the receivers.
        AddCompany("Beta", Sub(d)
                               d.TextEmail.Text = "desk@beta.example"
                               d.CheckEmail.Checked = False
                           End Sub)
        ' Echo, with no phone and no notes, gets none of the company mailed before it.
        AddCompany("Echo", Sub(d)
                               d.TextEmail.Text = "desk@echo.example"
                               d.CheckEmail.Checked = True
                           End Sub)
        Using theServer As New SmtpListener
            SelectOnly("Acme", "Beta", "Echo")
            Harness.Answer(Of LibraryGlobal.DialogEmailing)(Sub(d)
                                                                ' Only companies checked for mails are receivers, in
                                                                ' selection order: Acme then Echo, not Beta.
                                                                Assert.Equal("info@acme.example;desk@echo.example", d.TextReceivers.Text)
                                                                d.TextSmtpServer.Text = "127.0.0.1"
                                                                d.NumericSmtpPort.Value = theServer.Port
                                                                d.TextFrom.Text = "me@example.org"
                                                                d.TextSubject.Text = "News"
                                                                d.TextMessage.Text = "Dear <Company name>, <Main phone> <Email> [<Notes>]"
                                                                d.OK_Button.PerformClick()
                                                            End Sub)
            theMain.ToolCompanyEmailEmailing.PerformClick()
            ' Two mails are asked of the listener. The first is taken as Acme's, while Echo's is
            ' found by its RCPT line, whatever its place.
            Dim theMails As List(Of String) = theServer.Mails(2)
            Assert.Equal(2, theMails.Count)
            Assert.Contains("RCPT TO:<info@acme.example>", theMails(0))
            Assert.Contains("Dear Acme, 01 23 45 67 89 info@acme.example [Anvil notes]", theMails(0))
            Assert.Contains("Dear Echo,  desk@echo.example []", theMails.Single(Function(m) m.Contains("RCPT TO:<desk@echo.example>")))
            ' The free edition signs its mails.
            Assert.Contains("send with", theMails(0))
        End Using
        ' No selected company takes mails: told so, nothing sent.
        SelectOnly("Beta")
        Dim theMessage As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolCompanyEmailEmailing.PerformClick()
        Assert.Contains("0", theMessage())
    End Sub

    <Fact>
    Public Sub CallAndCopyPhones()
        StartOnNewBook()
        ' The first phone row is given a number and the second cell left empty.
        AddCompany("Acme", Sub(d) d.DataGridPhone.Rows.Add("01 23 45 67 89", Nothing))
        AddCompany("Beta", Sub(d) d.DataGridPhone.Rows.Add("+33 4 00 00 00 00", Nothing))
        SelectOnly("Acme")
        theMain.ToolCompanyPhone.PerformButtonClick()
        ' The number is dialled as a tel: link with its spaces removed, "01 23 45 67 89" giving
        ' tel:0123456789.
        Assert.Equal({"tel:0123456789"}, Harness.Opened())
        SelectOnly("Acme", "Beta")
        theMain.ToolCompanyPhoneCopy.PerformClick()
        ' Both numbers are copied as typed, split on ";" and sorted for the check.
        Assert.Equal({"+33 4 00 00 00 00", "01 23 45 67 89"}, Clipboard.GetText().Split(";"c).OrderBy(Function(m) m).ToArray)
        ' A company without a phone: told so, nothing dialled.
        AddCompany("Gamma")
        SelectOnly("Gamma")
        ' The message for a company without a phone is answered before the click.
        Harness.Press("OK_Button")
        theMain.ToolCompanyPhone.PerformButtonClick()
        ' Opened is given 300 here, and nothing may have been opened.
        Assert.Empty(Harness.Opened(300))
    End Sub

    <Fact>
    Public Sub FreeEditionRefusesACompanyPast26()
        ' 25 companies: the free edition still lets one more in.
        StartOnNewBook(Enumerable.Range(1, 25).Select(Function(i) "Company " & i).ToArray)
        ' The 26th goes in through a card.
        AddCompany("Company 26")
        Assert.Equal(26, theMain.DataGridCompany.Rows.Count)
        ' Over 25: adding and duplicating are refused with the edition's message, no card shown.
        Dim theAdd As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolCompanyAdd.PerformClick()
        SelectOnly("Company 1")
        Dim theCopy As Func(Of String) = Harness.Press("OK_Button")
        theMain.ToolCompanyDuplicate.PerformClick()
        Assert.Contains("26", theAdd())
        Assert.Contains("26", theCopy())
        ' Neither the grid nor the file gained a 27th company.
        Assert.Equal(26, theMain.DataGridCompany.Rows.Count)
        Assert.Equal(26, Saved().SelectNodes("/Root/Companies/Company").Count)
    End Sub

    ' Opens the card of theName from the main window (Change), lets fillIt work in it, then OK.
    Private Sub ChangeCard(theName As String, fillIt As Action(Of CompanyDialog))
        ' The answer is registered before the row is selected and Change is clicked.
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             fillIt(d)
                                             d.OK_Button.PerformClick()
                                         End Sub)
        ' Only theName's row is selected, so Change opens its card.
        SelectOnly(theName)
        theMain.ToolCompanyChange.PerformClick()
    End Sub

    <Fact>
    Public Sub CardIdentityGroupCategoryRankLogoNotes()
        StartOnNewBook()
        theMain.ToolCompanyOptionHidePrivate.PerformClick() ' private companies shown (hidden at first)
        AddCompany("Acme", Sub(d) d.TextGroup.Text = "Acme Holding")
        Dim theLogo As String = Harness.MainDir & "logo.png"
        ' A 40 by 20 PNG is written for the logo; its bytes are compared with the saved logo
        ' below.
        Using theImage As New Drawing.Bitmap(40, 20)
            theImage.Save(theLogo, Drawing.Imaging.ImageFormat.Png)
        End Using
        File.WriteAllText(Harness.MainDir & "note.txt", "from a file")
        AddCompany("Beta", Sub(d)
                               ' The group is picked among the companies of the book.
                               Harness.AnswerPick()
                               d.ButtonListCompany.PerformClick()
                               Assert.Equal("Acme Holding", d.TextGroup.Text)
                               ' Categories: the book's one unchecked, two new ones.
                               Harness.AnswerChecks(theUnchecked:={"Service"}, theNew:={"Customer", "Partner"})
                               d.ButtonCategorySelect.PerformClick()
                               d.ButtonStar3.PerformClick()
                               Harness.AnswerFile(theLogo)
                               d.MenuLogoLoad.PerformClick()
                               d.TextNotes.Text = "Met at the fair. "
                               ' The caret is put at the end of the notes, so the file's text is
                               ' inserted after "Met at the fair. ".
                               d.TextNotes.SelectionStart = d.TextNotes.TextLength
                               Harness.AnswerFile(Harness.MainDir & "note.txt")
                               d.ButtonNotesFile.PerformClick()
                               d.CheckPersonal.Checked = True
                           End Sub)
        Dim theCompany As Xml.XmlNode = SavedCompany("Beta")
        Assert.Equal("Acme Holding", theCompany.SelectSingleNode("GroupName").InnerText)
        ' The group is linked to Acme by its id, saved as an attribute of GroupName.
        Assert.Equal(SavedCompany("Acme").Attributes("id").Value, theCompany.SelectSingleNode("GroupName").Attributes("id").Value)
        Dim theCategories As String() = theCompany.SelectNodes("Categories/Category").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).ToArray
        Assert.Equal({"Customer", "Partner"}, theCategories.OrderBy(Function(c) c).ToArray)
        ' ButtonStar3 gives rank 3.
        Assert.Equal("3", theCompany.SelectSingleNode("Rank").InnerText)
        ' The logo is saved as Base64 of the file's bytes, so the image is kept byte for byte.
        Assert.Equal(Convert.ToBase64String(File.ReadAllBytes(theLogo)), theCompany.SelectSingleNode("Logo").InnerText)
        Assert.Equal("Met at the fair. from a file", theCompany.SelectSingleNode("Notes").InnerText)
        Assert.Equal("True", theCompany.Attributes("Personal").Value)
        ' The card shows what was saved; the logo is cleared and rank lowered, the date noted.
        ChangeCard("Beta", Sub(d)
                               ' The third star shows lit (image 1) and the fourth unlit (0),
                               ' matching rank 3.
                               Assert.Equal(1, d.ButtonStar3.ImageIndex)
                               Assert.Equal(0, d.ButtonStar4.ImageIndex)
                               Assert.NotNull(d.PictureLogo.Image)
                               ' Clearing the logo asks first; Yes is registered before the click.
                               Harness.Press("Yes_Button")
                               d.MenuLogoClear.PerformClick()
                               d.ButtonStar2.PerformClick()
                               ' The caret is moved to the start, so the date goes before the old
                               ' notes.
                               d.TextNotes.SelectionStart = 0
                               d.ButtonNotesDate.PerformClick()
                           End Sub)
        theCompany = SavedCompany("Beta")
        ' After ButtonStar2 the saved rank is 1.
        Assert.Equal("1", theCompany.SelectSingleNode("Rank").InnerText)
        ' A cleared logo may be saved as an empty element or left out.
        Assert.True(theCompany.SelectSingleNode("Logo") Is Nothing OrElse theCompany.SelectSingleNode("Logo").InnerText = "")
        ' The date is followed by " : " and then the old notes.
        Assert.EndsWith(" : Met at the fair. from a file", theCompany.SelectSingleNode("Notes").InnerText)
    End Sub

    <Fact>
    Public Sub CardAddressesZipLookupAndMap()
        StartOnNewBook()
        AddCompany("Acme", Sub(d)
                               ' The label asked by ButtonAddressAdd is answered before the click,
                               ' and the new address takes it as its type.
                               Harness.AnswerText("Office")
                               d.ButtonAddressAdd.PerformClick()
                               Assert.Equal("Office", d.ComboAddressType.Text)
                               d.TextStreet.Text = "1 rue Neuve"
                               d.TextZipCode.Text = "69001"
                               d.TextCity.Text = "LYON"
                               d.ComboCountry.Text = "France"
                               ' Maps of the address.
                               d.ButtonAddressMap.PerformButtonClick()
                               d.ButtonAddressMapRequest.PerformClick()
                               ' A new label keeps the address shown.
                               Harness.AnswerText("Head office")
                               d.ButtonAddressEdit.PerformClick()
                               Assert.Equal({"Head office"}, d.ComboAddressType.Items.Cast(Of String).ToArray)
                               Assert.Equal("LYON", d.TextCity.Text)
                           End Sub)
        ' The two maps open side by side: the order of their openers' lines is not kept.
        Dim theLinks As List(Of String) = Harness.Opened(5000, 2).OrderBy(Function(l) l.StartsWith("https://www.mapquest.fr/")).ToList
        Assert.Equal(2, theLinks.Count)
        Assert.StartsWith("https://", theLinks(0))
        Assert.Contains("LYON", theLinks(0))
        Assert.Contains("69001", theLinks(0))
        Assert.StartsWith("https://www.mapquest.fr/", theLinks(1))
        Assert.Contains("txtCity=LYON", theLinks(1))
        ' The street is a parameter of its own, after the whole country.
        Assert.Contains("cboCountry=France&txtAddress=1 rue Neuve&", theLinks(1))
        Dim theAddress As Xml.XmlNode = SavedCompany("Acme").SelectSingleNode("Addresses")
        Assert.Contains("1 rue Neuve", theAddress.InnerXml)
        Assert.Contains("Head office", theAddress.InnerXml)
        ' The new zip code joined the book's zip codes: the next card finds its city from it, by
        ' typing the zip code or by the zip code window.
        AddCompany("Beta", Sub(d)
                               d.TextZipCode.Text = "69001"
                               ' Focus moves into the zip field and then away, so the card's
                               ' handling on leaving the field runs; Pump lets it finish before
                               ' the city is read.
                               d.TextZipCode.Focus()
                               d.TextStreet.Focus()
                               Harness.Pump(100)
                               Assert.Equal("LYON", d.TextCity.Text)
                               ' The zip window is answered with 69001, and the emptied fields are
                               ' filled from it.
                               Harness.AnswerZip("69001")
                               d.TextCity.Text = ""
                               d.TextZipCode.Text = ""
                               d.ButtonDisplayZipcod.PerformClick()
                               Assert.Equal("69001", d.TextZipCode.Text)
                               Assert.Equal("LYON", d.TextCity.Text)
                               ' Deleting the only address empties the fields.
                               Harness.AnswerText("Depot")
                               d.ButtonAddressAdd.PerformClick()
                               d.TextCity.Text = "NICE"
                               Harness.Press("Yes_Button")
                               d.ButtonAddressDelete.PerformClick()
                               Assert.Empty(d.ComboAddressType.Items)
                               Assert.Equal("", d.TextCity.Text)
                               ' Clearing asks first.
                               d.TextCity.Text = "PARIS"
                               ' No keeps the typed city; Yes clears it.
                               Harness.Press("No_Button")
                               d.ButtonAddressClear.PerformClick()
                               Assert.Equal("PARIS", d.TextCity.Text)
                               Harness.Press("Yes_Button")
                               d.ButtonAddressClear.PerformClick()
                               Assert.Equal("", d.TextCity.Text)
                           End Sub)
        ' Beta is still saved with its address fields empty.
        Assert.NotNull(SavedCompany("Beta"))
    End Sub

    <Fact>
    Public Sub CardPhones()
        StartOnNewBook()
        Dim theExport As String = Harness.MainDir & "phones.csv"
        AddCompany("Acme", Sub(d)
                               d.DataGridPhone.Rows.Add("04 78 00 00 01", Nothing)
                               d.DataGridPhone.Rows.Add("04 78 00 00 02", Nothing)
                               ' The phone count shows the two rows just added.
                               Assert.Equal("2", d.ToolPhoneCount.Text)
                               ' Call the selected number.
                               d.DataGridPhone.ClearSelection()
                               d.DataGridPhone.Rows(1).Selected = True
                               d.ButtonPhoneCall.PerformClick()
                               ' Export, clear (asked), import back.
                               Harness.Press("No_Button")
                               Harness.AnswerFile(theExport)
                               d.ButtonPhoneExport.PerformClick()
                               Harness.Press("Yes_Button")
                               d.ButtonPhoneClear.PerformClick()
                               ' The grid's empty new row is not counted.
                               Assert.Equal(0, d.DataGridPhone.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                               ' The import is answered with No and the same file, filling the
                               ' grid again.
                               Harness.Press("No_Button")
                               Harness.AnswerFile(theExport)
                               d.ButtonPhoneImport.PerformClick()
                           End Sub)
        ' The call opened a tel: link for the selected number, with the spaces removed.
        Assert.Equal({"tel:0478000002"}, Harness.Opened())
        Assert.Contains("04 78 00 00 01", File.ReadAllText(theExport))
        ' Two numbers were saved after the import.
        Dim thePhones As String() = SavedCompany("Acme").SelectNodes("Phones/*").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).ToArray
        Assert.Equal(2, thePhones.Length)
        Assert.Contains(thePhones, Function(p) p.Contains("04 78 00 00 02"))
    End Sub

    <Fact>
    Public Sub CardEmailAndWebLinks()
        StartOnNewBook()
        AddCompany("Acme", Sub(d)
                               Harness.AnswerText("info@acme.example")
                               ' The address typed in the edit window is put in TextEmail;
                               ' clicking it opens a mailto link.
                               d.ButtonEmailEditLink.PerformClick()
                               Assert.Equal("info@acme.example", d.TextEmail.Text)
                               Harness.ClickLink(d.TextEmail)
                               Harness.AnswerText("www.acme.example")
                               d.ButtonWebEditLink.PerformClick()
                               ' The web link opens as typed, without a scheme.
                               Harness.ClickLink(d.TextWebSite)
                           End Sub)
        Assert.Equal({"mailto:info@acme.example", "www.acme.example"}, Harness.Opened())
        Dim theCompany As Xml.XmlNode = SavedCompany("Acme")
        Assert.Equal("info@acme.example", theCompany.SelectSingleNode("Email").InnerText)
        ' A web address is kept with its scheme.
        Assert.Equal("https://www.acme.example", theCompany.SelectSingleNode("Web").InnerText)
        ' Clearing asks first.
        ChangeCard("Acme", Sub(d)
                               ' Each clear asks: No keeps the address, Yes empties it.
                               Harness.Press("No_Button")
                               d.ButtonEmailClearLink.PerformClick()
                               Assert.Equal("info@acme.example", d.TextEmail.Text)
                               Harness.Press("Yes_Button")
                               d.ButtonEmailClearLink.PerformClick()
                               Harness.Press("Yes_Button")
                               d.ButtonWebClearLink.PerformClick()
                           End Sub)
        theCompany = SavedCompany("Acme")
        ' A cleared field may be saved empty or left out.
        Assert.True(theCompany.SelectSingleNode("Email") Is Nothing OrElse theCompany.SelectSingleNode("Email").InnerText = "")
        Assert.True(theCompany.SelectSingleNode("Web") Is Nothing OrElse theCompany.SelectSingleNode("Web").InnerText = "")
    End Sub

    <Fact>
    Public Sub CardExternalLinks()
        StartOnNewBook()
        Dim theDocument As String = Harness.MainDir & "offer.pdf"
        File.WriteAllText(theDocument, "offer")
        AddCompany("Acme", Sub(d)
                               ' The details are shown so the link controls can be used.
                               d.ButtonDetails.PerformClick()
                               ' Each new link is answered with its name, then its type and target
                               ' in the record window.
                               Harness.AnswerText("Offer")
                               Harness.AnswerRecord("ComboType", "File", "TextData", theDocument)
                               d.ButtonLinkNew.PerformClick()
                               Harness.AnswerText("Site")
                               Harness.AnswerRecord("ComboType", "Internet", "TextData", "https://acme.example/shop")
                               d.ButtonLinkNew.PerformClick()
                               ' Links are listed in the order they were added.
                               Assert.Equal({"Offer", "Site"}, d.ComboLink.Items.Cast(Of String).ToArray)
                               d.ComboLink.SelectedItem = "Offer"
                               ' Opening the Offer link opens the file's path.
                               d.ButtonLinkOpen.PerformClick()
                               ' Renamed, and its target changed.
                               Harness.AnswerText("Price offer")
                               Harness.AnswerRecord("TextData", theDocument & ".old")
                               d.ButtonLinkEdit.PerformClick()
                               ' The edited link is listed after Site.
                               Assert.Equal({"Site", "Price offer"}, d.ComboLink.Items.Cast(Of String).ToArray)
                               ' A missing file opens nothing.
                               d.ButtonLinkOpen.PerformClick()
                               d.ComboLink.SelectedItem = "Site"
                               d.ButtonLinkOpen.PerformClick()
                           End Sub)
        Dim theOpened As List(Of String) = Harness.Opened()
        Assert.Equal(2, theOpened.Count)
        Assert.Equal(theDocument, theOpened(0))
        Assert.StartsWith("https://acme.example/shop", theOpened(1))
        Dim theLinks As String = SavedCompany("Acme").SelectSingleNode("ExternalLinks").InnerXml
        Assert.Contains("https://acme.example/shop", theLinks)
        Assert.Contains(theDocument & ".old", theLinks)
        ' Deleting asks first.
        ChangeCard("Acme", Sub(d)
                               d.ButtonDetails.PerformClick()
                               Assert.Equal(2, d.ComboLink.Items.Count)
                               d.ComboLink.SelectedItem = "Site"
                               ' Yes is registered before Delete, which asks first.
                               Harness.Press("Yes_Button")
                               d.ButtonLinkDelete.PerformClick()
                               Assert.Equal({"Price offer"}, d.ComboLink.Items.Cast(Of String).ToArray)
                           End Sub)
        Assert.DoesNotContain("acme.example/shop", SavedCompany("Acme").SelectSingleNode("ExternalLinks").InnerXml)
        ' A command link runs its program with its parameters.
        Dim theTool As String = Harness.MainDir & "tool.sh"
        ' The script writes its arguments to a .tmp file, then renames it to .out, so .out exists
        ' only once its text is complete.
        File.WriteAllText(theTool, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & theTool & ".tmp"" && mv """ & theTool & ".tmp"" """ & theTool & ".out""" & vbLf)
        ' The script is made executable, which needs a system with chmod.
        Process.Start("chmod", "+x """ & theTool & """").WaitForExit()
        ChangeCard("Acme", Sub(d)
                               d.ButtonDetails.PerformClick()
                               Harness.AnswerText("Tool")
                               Harness.AnswerRecord("ComboType", "Command", "TextData", theTool, "TextParameters", "--quote 12")
                               d.ButtonLinkNew.PerformClick()
                               d.ButtonLinkOpen.PerformClick()
                           End Sub)
        ' The command runs on its own; the loop pumps messages for up to 3 seconds until .out
        ' appears.
        Dim theEnd As Date = Now.AddSeconds(3)
        Do While Not File.Exists(theTool & ".out") AndAlso Now < theEnd
            Harness.Pump(50)
        Loop
        ' The parameters reach the program as typed.
        Assert.Equal("--quote 12", File.ReadAllText(theTool & ".out").Trim)
    End Sub

    <Fact>
    Public Sub CardColleaguesHistoryAndCustomFields()
        StartOnNewBook()
        ' A contact with a phone is added through its own card, so the company card has a
        ' colleague to pick and call.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextLastname.Text = "Martin"
                                             d.TextFirstname.Text = "Anne"
                                             d.DataGridPhone.Rows.Add("06 00 00 00 01", Nothing)
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
        Dim theExport As String = Harness.MainDir & "colleagues.csv"
        AddCompany("Acme", Sub(d)
                               d.ButtonDetails.PerformClick()
                               ' A colleague is picked among the contacts of the book.
                               Harness.AnswerPick()
                               d.ToolColleagueAdd.PerformClick()
                               Dim theColleague As DataGridViewRow = d.DataGridColleague.Rows(0)
                               Assert.Equal("MARTIN Anne", theColleague.Cells("Lastname").Value)
                               ' Call and show the colleague, export the list.
                               d.ToolColleaguePhone.PerformClick()
                               ' The contact's card, opened by Display, is answered inside the
                               ' company card's handler before the click and closed with Cancel.
                               Harness.Answer(Of ContactDialog)(Sub(c)
                                                                    Assert.Equal("MARTIN", c.TextLastname.Text)
                                                                    c.Cancel_Button.PerformClick()
                                                                End Sub)
                               d.ToolColleagueDisplay.PerformClick()
                               ' The export is answered with No to its question and with the file
                               ' path.
                               Harness.Press("No_Button")
                               Harness.AnswerFile(theExport)
                               d.ToolColleagueExport.PerformClick()
                               ' Custom fields: a value, the labels kept as defaults.
                               Dim theEmployees As DataGridViewRow = d.DataGridCustom.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "Employees")
                               theEmployees.Cells(1).Value = "50"
                               d.DataGridCustom.Rows.Add("Account manager", "Paul")
                               ' The labels are kept as defaults for later cards, as the Beta card
                               ' checks.
                               d.ToolCustomDefaultLabel.PerformClick()
                               ' History: an entry added, then changed.
                               d.ButtonHistory.PerformClick()
                               ' A history entry is added with a status and a text, then changed;
                               ' the grid shows the new text.
                               Harness.AnswerRecord("ComboStatus", "Current", "TextInformation", "Called about the offer")
                               d.ToolActionAdd.PerformClick()
                               Harness.AnswerRecord("TextInformation", "Called twice")
                               d.ToolActionChange.PerformClick()
                               Assert.Equal("Called twice", d.DataGridHistory.Rows(0).Cells("ColActionInfo").Value)
                           End Sub)
        Assert.Equal({"tel:0600000001"}, Harness.Opened())
        Assert.Contains("MARTIN Anne", File.ReadAllText(theExport))
        Dim theCompany As Xml.XmlNode = SavedCompany("Acme")
        Assert.Contains("MARTIN Anne", theCompany.InnerXml)
        Assert.Contains("Called twice", theCompany.InnerXml)
        Assert.Contains("Current", theCompany.InnerXml)
        Assert.Contains("Paul", theCompany.InnerXml)
        ' The next card starts with the labels kept; history and colleagues are cleared on asking.
        AddCompany("Beta", Sub(d)
                               Assert.Contains("Account manager", d.DataGridCustom.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                           End Sub)
        ChangeCard("Acme", Sub(d)
                               ' The saved colleague is shown again, not counting the grid's new
                               ' row.
                               Assert.Equal(1, d.DataGridColleague.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                               d.ButtonDetails.PerformClick()
                               ' Clearing colleagues and deleting the history entry each ask; Yes
                               ' is registered before each click.
                               Harness.Press("Yes_Button")
                               d.ToolColleagueClear.PerformClick()
                               d.ButtonHistory.PerformClick()
                               d.DataGridHistory.Rows(0).Selected = True
                               Harness.Press("Yes_Button")
                               d.ToolActionDelete.PerformClick()
                           End Sub)
        theCompany = SavedCompany("Acme")
        Assert.DoesNotContain("MARTIN Anne", theCompany.InnerXml)
        Assert.DoesNotContain("Called twice", theCompany.InnerXml)
    End Sub

    <Fact>
    Public Sub CardInvoiceListAndItsExport()
        StartOnNewBook()
        AddCompany("Acme")
        AddCompany("Beta")
        Dim theAcme As String = SavedCompany("Acme").Attributes("id").Value
        ' The main window is disposed before the invoices are written by a second manager on the
        ' same book; Reopen then shows a new window.
        theMain.Dispose()
        ' Two documents of the book's invoices, one addressed to Acme, written by the program's
        ' invoice store.
        Dim theBooks As New AddressBookManager(theBook & "Backup", 3, True, False)
        Assert.True(theBooks.SetDatabaseDirectory(theBook, Nothing, Harness.MainDir & "Zipcode.xml", Nothing, False))
        For Each theTitle As String In {"Audit", "Repair"}
            Dim theInvoice As New InvoiceMgnt.ClassInvoiceView() With {.Title = theTitle, .DocumentId = "F-" & theTitle}
            ' Audit goes to Acme and Repair to Beta, so only Audit belongs to Acme.
            Dim theCompany As String = If(theTitle = "Audit", theAcme, SavedCompany("Beta").Attributes("id").Value)
            theInvoice.Addresses = New Dictionary(Of String, LibraryGlobal.ListViewMgnt.ListViewStore) From {
                {InvoiceMgnt.XmlRecipient, New LibraryGlobal.ListViewMgnt.ListViewStore(False) With {.Tag = theCompany & "]|[]|[Company", .Items = New List(Of ListViewItem)}}}
            Assert.True(theBooks.theBills.Import(theInvoice))
        Next
        ' The invoices are saved once, after both are imported.
        Assert.True(theBooks.theBills.Save())
        Reopen()
        Dim theExport As String = Harness.MainDir & "invoices.csv"
        ChangeCard("Acme", Sub(d)
                               d.ButtonInvoice.PerformClick()
                               ' Every document addressed to the company, then those where it is the
                               ' shipper (none) or the recipient.
                               Assert.Equal({"Audit"}, Harness.Values(d.DataGridInvoice, "Title"))
                               ' Index 0 lists documents where the company is shipper (none here);
                               ' index 1 lists those where it is recipient (one).
                               d.ToolInvoiceTypeList.SelectedIndex = 0
                               Assert.Equal(0, d.DataGridInvoice.Rows.Count)
                               d.ToolInvoiceTypeList.SelectedIndex = 1
                               Assert.Equal(1, d.DataGridInvoice.Rows.Count)
                               ' The export is answered with No to its question and with the file
                               ' path.
                               Harness.Press("No_Button")
                               Harness.AnswerFile(theExport)
                               d.ToolInvoiceExport.PerformClick()
                           End Sub)
        Dim theLines As String() = File.ReadAllLines(theExport)
        ' The export has a header line and one line for Audit.
        Assert.Equal(2, theLines.Length)
        Assert.Contains("Title", theLines(0))
        Assert.Contains("Audit", theLines(1))
        Assert.Contains("F-Audit", theLines(1))
    End Sub

    <Fact>
    Public Sub CardRulesAndErrorPaths()
        StartOnNewBook()
        ' A card needs a group or a company name before it can be saved.
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             ' OK is disabled with no name and no group, and
                                             ' enabled by a group alone.
                                             Assert.False(d.OK_Button.Enabled)
                                             d.TextGroup.Text = "Group only"
                                             Assert.True(d.OK_Button.Enabled)
                                             d.TextGroup.Text = ""
                                             ' With the group emptied again, OK is clicked and
                                             ' Cancel closes the card, so no row is added.
                                             d.OK_Button.PerformClick()
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
        Assert.Equal(0, theMain.DataGridCompany.Rows.Count)
        ' An address without a label is questioned: No keeps the card open, Yes saves without it.
        AddCompany("Acme", Sub(d)
                               ' A city is typed with no address label.
                               d.TextCity.Text = "LYON"
                               Harness.Press("No_Button")
                               ' Answered with No, the question keeps the card open.
                               d.OK_Button.PerformClick()
                               Assert.True(d.Visible)
                               ' Yes is registered for the OK that AddCompany clicks after fillIt,
                               ' so Acme is saved without the city.
                               Harness.Press("Yes_Button")
                           End Sub)
        Assert.DoesNotContain("LYON", SavedCompany("Acme").OuterXml)
        ' No contact in the book: adding a colleague offers nothing and adds nothing.
        ChangeCard("Acme", Sub(d)
                               ' The book holds no contact, so adding a colleague leaves the grid
                               ' empty.
                               d.ButtonDetails.PerformClick()
                               d.ToolColleagueAdd.PerformClick()
                               Assert.Equal(0, d.DataGridColleague.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                           End Sub)
        ' Mass e-mailing needs the Email column: the program offers the column set, declined here.
        Harness.AnswerChecks(theUnchecked:={"Email"})
        theMain.ToolCompanyConfiguration.PerformButtonClick()
        SelectOnly("Acme")
        ' The emailing asks about the Email column; No declines the offer.
        Dim theQuestion As Func(Of String) = Harness.Press("No_Button")
        theMain.ToolCompanyEmailEmailing.PerformClick()
        Assert.Contains("Email", theQuestion())
    End Sub

End Class
