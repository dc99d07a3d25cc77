''' <summary>
''' The jobs of the Companies page and of the company card (jobs.md C01, C03-C18, C20-C25, C29), run
''' from the program's start on a book that each test makes, through the main window's and the
''' card's own handlers; then the rules (the free edition's 25 companies) and error paths.
''' </summary>
Public Class CompaniesTests
    Implements IDisposable

    ' Each test ends on the harness's checks: no error recorded, no window left unanswered.
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    Private theBook As String
    Private theMain As AddressBookForm

    ' The program started on a new book of the test's own.
    Private Sub StartOnNewBook()
        Harness.Start()
        theBook = Harness.NewBook()
        theMain = Harness.ShowMain(theBook)
    End Sub

    ' The program started again on the same book: it opens the last book at its start too (the
    ' option is on by default), so the free edition's message shows twice.
    Private Sub Reopen()
        theMain.Dispose()
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, "OK_Button"), Function(f) f.Text = "Shareware")
        theMain = Harness.ShowMain(theBook)
    End Sub

    ' Adds a company through the main window's Add button and its card.
    Private Sub AddCompany(theName As String, Optional fillIt As Action(Of CompanyDialog) = Nothing)
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             d.TextCompany.Text = theName
                                             If fillIt IsNot Nothing Then fillIt(d)
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
    End Sub

    ' Answers the next stock question with its button (Yes_Button, No_Button, OK_Button...).
    Private Shared Sub Press(theButton As String, Optional theText As String = Nothing)
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, theButton),
                                Function(f) f.Controls.Find(theButton, True).Length > 0 AndAlso
                                            (theText Is Nothing OrElse f.Controls.Find("LabelMessage", True).Any(Function(l) l.Text.Contains(theText))))
    End Sub

    ' Answers the next file window of the runtime with theFile (typed as the file name, then Open/Save).
    Private Shared Sub PickFile(theFile As String)
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = theFile
                                    f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                                End Sub, Function(f) f.GetType.Name = "DialogForm")
    End Sub

    ' The grid row of the company theName (column Company), Nothing when it is not listed.
    Private Function Row(theName As String) As DataGridViewRow
        Return theMain.DataGridCompany.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("Company").Value) = theName)
    End Function

    ' Selects only the rows of these companies.
    Private Sub SelectOnly(ParamArray theNames As String())
        theMain.DataGridCompany.ClearSelection()
        For Each theName As String In theNames
            Row(theName).Selected = True
        Next
    End Sub

    ' The company file of the book as saved.
    Private Function Saved() As Xml.XmlDocument
        Dim theFile As New Xml.XmlDocument
        theFile.Load(theBook & "Company.xml")
        Return theFile
    End Function

    Private Function SavedCompany(theName As String) As Xml.XmlNode
        Return Saved().SelectSingleNode("/Root/Companies/Company[CompanyName='" & theName & "']")
    End Function

    <Fact>
    Public Sub C01_ListCompaniesOnOpening()
        StartOnNewBook()
        theMain.ToolCompanyOptionHidePrivate.PerformClick() ' private companies shown (hidden at first)
        AddCompany("Beta", Sub(d) d.CheckPersonal.Checked = True)
        AddCompany("Acme", Sub(d) d.CheckReminder.Checked = True)
        Reopen()
        Assert.Equal(2, theMain.DataGridCompany.Rows.Count)
        Assert.Equal("2", theMain.ToolCompanyCount.Text)
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor.ToArgb, Row("Beta").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, Row("Acme").DefaultCellStyle.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub C03_CompanyWebPage()
        StartOnNewBook()
        Harness.Opened()
        AddCompany("Acme")
        SelectOnly("Acme")
        theMain.ToolCompanyDisplayWeb.PerformClick()
        Assert.Equal({theBook & "Company.html"}, Harness.Opened())
        Assert.Contains("Acme", File.ReadAllText(theBook & "Company.html"))
    End Sub

    <Fact>
    Public Sub C04_AddCompany()
        StartOnNewBook()
        AddCompany("Acme", Sub(d) d.TextGroup.Text = "Acme Group")
        Assert.Equal(1, theMain.DataGridCompany.Rows.Count)
        Assert.Equal("Acme Group", Row("Acme").Cells("Group").Value)
        Dim theCompany As Xml.XmlNode = SavedCompany("Acme")
        Assert.Equal("Acme Group", theCompany.SelectSingleNode("GroupName").InnerText)
        ' A cancelled card adds nothing.
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             d.TextCompany.Text = "Nobody"
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
        Assert.Equal(1, theMain.DataGridCompany.Rows.Count)
        Assert.Null(SavedCompany("Nobody"))
    End Sub

    <Fact>
    Public Sub C05_ChangeCompany()
        StartOnNewBook()
        AddCompany("Acme")
        ChangeCard("Acme", Sub(d)
                               Assert.Equal("Acme", d.TextCompany.Text)
                               d.TextCompany.Text = "Acme Ltd"
                           End Sub)
        Assert.NotNull(Row("Acme Ltd"))
        Assert.Equal(1, theMain.DataGridCompany.Rows.Count)
        Assert.NotNull(SavedCompany("Acme Ltd"))
        Assert.Null(SavedCompany("Acme"))
    End Sub

    <Fact>
    Public Sub C06_DuplicateCompanies()
        StartOnNewBook()
        AddCompany("Acme", Sub(d) d.TextGroup.Text = "G")
        AddCompany("Beta")
        SelectOnly("Acme", "Beta")
        Press("Yes_Button")
        theMain.ToolCompanyDuplicate.PerformClick()
        Assert.Equal(4, theMain.DataGridCompany.Rows.Count)
        Assert.Equal(2, Saved().SelectNodes("/Root/Companies/Company[CompanyName='Acme']").Count)
        Assert.NotNull(Saved().SelectSingleNode("/Root/Companies/Company[GroupName='G*']"))
        ' Declined: nothing is copied.
        SelectOnly("Beta")
        Press("No_Button")
        theMain.ToolCompanyDuplicate.PerformClick()
        Assert.Equal(4, theMain.DataGridCompany.Rows.Count)
    End Sub

    <Fact>
    Public Sub C07_DeleteCompanies()
        StartOnNewBook()
        AddCompany("Acme")
        AddCompany("Beta")
        AddCompany("Gamma")
        SelectOnly("Acme", "Gamma")
        Press("No_Button")
        theMain.ToolCompanyDelete.PerformClick()
        Assert.Equal(3, theMain.DataGridCompany.Rows.Count)
        Press("Yes_Button")
        theMain.ToolCompanyDelete.PerformClick()
        Assert.Equal(1, theMain.DataGridCompany.Rows.Count)
        Assert.NotNull(Row("Beta"))
        Assert.Equal(1, Saved().SelectNodes("/Root/Companies/Company").Count)
    End Sub

    <Fact>
    Public Sub C08_ClearCompanies()
        StartOnNewBook()
        AddCompany("Acme")
        AddCompany("Beta")
        Press("Yes_Button")
        theMain.ToolCompanyClear.PerformClick()
        Assert.Equal(0, theMain.DataGridCompany.Rows.Count)
        Assert.Equal(0, Saved().SelectNodes("/Root/Companies/Company").Count)
    End Sub

    ' Answers the next stock text question with theValue.
    Private Shared Sub Type(theValue As String)
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = theValue
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find("TextValue", True).Length > 0)
    End Sub

    ' Selected companies, in the order of the grid.
    Private Function Selected() As String()
        Return theMain.DataGridCompany.SelectedRows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Index).Select(Function(r) CStr(r.Cells("Company").Value)).ToArray
    End Function

    <Fact>
    Public Sub C09_QuickAndAdvancedSearch()
        StartOnNewBook()
        AddCompany("Acme", Sub(d) d.TextGroup.Text = "North")
        AddCompany("Beta", Sub(d) d.TextGroup.Text = "South")
        AddCompany("Gamma", Sub(d) d.TextGroup.Text = "North side")
        ' Quick search: part of a value, in every shown column; the count is told.
        Type("north")
        Press("OK_Button", "2")
        theMain.ToolCompanySearch.PerformButtonClick()
        Assert.Equal({"Acme", "Gamma"}, Selected())
        ' Advanced search: whole value in one column.
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = "north"
                                    Dim theColumns As ComboBox = Harness.Find(Of ComboBox)(f, "ComboColumn")
                                    theColumns.SelectedIndex = theColumns.Items.Cast(Of Object).ToList.FindIndex(Function(i) i.ToString = "Group")
                                    Harness.Find(Of CheckBox)(f, "CheckWholeText").Checked = True
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find("ComboColumn", True).Length > 0)
        theMain.ToolCompanySearchAdvanced.PerformClick()
        Assert.Equal({"Acme"}, Selected())
    End Sub

    <Fact>
    Public Sub C10_ExtendedSearchOpensTheChosenCompany()
        StartOnNewBook()
        AddCompany("Acme", Sub(d) d.TextNotes.Text = "makes anvils")
        AddCompany("Beta")
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of TextBox).First.Text = "anvils"
                                    f.AcceptButton.PerformClick()
                                End Sub, Function(f) f.GetType.Name <> "DialogWindow" AndAlso f.Controls.OfType(Of TextBox).Any)
        Dim theFound As String() = Nothing
        Harness.Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(d)
                                                                           theFound = d.DataGVlist.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Company").Value)).ToArray
                                                                           d.DataGVlist.Rows(0).Selected = True
                                                                           d.OK_Button.PerformClick()
                                                                       End Sub)
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             Assert.Equal("Acme", d.TextCompany.Text)
                                             d.TextTags.Text = "found"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanySearchExtended.PerformClick()
        Assert.Equal({"Acme"}, theFound)
        Assert.Equal("found", SavedCompany("Acme").SelectSingleNode("Tags").InnerText)
        ' Nothing found: no list, no card.
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of TextBox).First.Text = "zeppelin"
                                    f.AcceptButton.PerformClick()
                                End Sub, Function(f) f.GetType.Name <> "DialogWindow" AndAlso f.Controls.OfType(Of TextBox).Any)
        theMain.ToolCompanySearchExtended.PerformClick()
    End Sub

    <Fact>
    Public Sub C11_SearchByTagAndFindDuplicates()
        StartOnNewBook()
        AddCompany("Acme", Sub(d) d.TextTags.Text = "vip;paris")
        AddCompany("Beta", Sub(d) d.TextTags.Text = "VIP lyon")
        AddCompany("Gamma", Sub(d) d.TextTags.Text = "lyon")
        AddCompany("Acme")
        Type("vip")
        Press("OK_Button", "2")
        theMain.ToolCompanySearchTags.PerformClick()
        Assert.Equal({"Acme", "Beta"}, Selected())
        Press("OK_Button")
        theMain.ToolCompanySearchDuplicates.PerformClick()
        Assert.Equal(2, Selected().Count(Function(n) n = "Acme"))
    End Sub

    <Fact>
    Public Sub C12_PrintCompanyList()
        StartOnNewBook()
        AddCompany("Acme")
        ' This machine has no printer: the program says so instead of printing.
        Press("OK_Button", "No printer")
        theMain.ToolCompanyPrint.PerformClick()
    End Sub

    <Fact>
    Public Sub C13_ColumnSetOfTheList()
        StartOnNewBook()
        AddCompany("Acme", Sub(d)
                               d.ComboAddressType.Text = "Office"
                               d.TextCity.Text = "Lyon"
                               d.ComboCountry.Text = "France"
                           End Sub)
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "CheckListValues")
                                    theList.SetItemChecked(theList.Items.IndexOf("Country"), True)
                                    theList.SetItemChecked(theList.Items.IndexOf("Web Site"), False)
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find("CheckListValues", True).Length > 0)
        theMain.ToolCompanyConfiguration.PerformButtonClick()
        Dim theHeaders As String() = theMain.DataGridCompany.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray
        Assert.Contains("Country", theHeaders)
        Assert.DoesNotContain("Web Site", theHeaders)
        Assert.Equal("France", Row("Acme").Cells("Country").Value)
        ' The set is kept with the book.
        Reopen()
        Assert.Contains("Country", theMain.DataGridCompany.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
    End Sub

    ' Companies listed, in the order of the grid.
    Private Function Listed() As String()
        Return theMain.DataGridCompany.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Company").Value)).OrderBy(Function(n) n).ToArray
    End Function

    <Fact>
    Public Sub C14_FilterByCategories()
        StartOnNewBook()
        AddCompany("Acme", Sub(d) d.ComboCategory.Text = "Customer")
        AddCompany("Beta", Sub(d) d.ComboCategory.Text = "Supplier")
        AddCompany("Gamma", Sub(d) d.ComboCategory.Text = "Customer")
        Dim theItems As List(Of ListViewItem) = theMain.ListCategoryCompany.Items.Cast(Of ListViewItem).ToList
        Assert.Contains("Supplier", theItems.Select(Function(i) i.Text))
        ' A checked category shows only its companies.
        theItems.First(Function(i) i.Text = "Customer").Checked = True
        Assert.Equal({"Acme", "Gamma"}, Listed())
        ' The choice window replaces the checked set.
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "CheckListValues")
                                    theList.SetItemChecked(theList.Items.IndexOf("Customer"), False)
                                    theList.SetItemChecked(theList.Items.IndexOf("Supplier"), True)
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find("CheckListValues", True).Length > 0)
        theMain.ToolCompanyOptionChooseCategory.PerformClick()
        Assert.Equal({"Beta"}, Listed())
        ' Unselecting every category lists them all again.
        theMain.ToolCompanyOptionUnselectCategory.PerformClick()
        Assert.Equal({"Acme", "Beta", "Gamma"}, Listed())
    End Sub

    <Fact>
    Public Sub C15_PrivateAndReminder()
        StartOnNewBook()
        theMain.ToolCompanyOptionHidePrivate.PerformClick() ' private companies shown (hidden at first)
        AddCompany("Acme")
        AddCompany("Beta")
        ' Set private: saved, row coloured, still listed while private companies are shown.
        SelectOnly("Acme")
        theMain.ToolCompanyOptionSetPrivate.PerformClick()
        Assert.Equal("True", SavedCompany("Acme").Attributes("Personal").Value)
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor.ToArgb, Row("Acme").DefaultCellStyle.BackColor.ToArgb)
        ' Set reminder on a private company: both colours in one.
        SelectOnly("Acme", "Beta")
        theMain.ToolCompanyOptionSetReminder.PerformClick()
        Assert.Equal("True", SavedCompany("Beta").Attributes("Reminder").Value)
        Assert.Equal(AddressBookGeneric.GetTableRemindPrivateColor.ToArgb, Row("Acme").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, Row("Beta").DefaultCellStyle.BackColor.ToArgb)
        ' Hiding private companies takes them out of the list, and the choice is kept.
        theMain.ToolCompanyOptionHidePrivate.PerformClick()
        Assert.Equal({"Beta"}, Listed())
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, Row("Beta").DefaultCellStyle.BackColor.ToArgb)
        Reopen()
        Assert.Equal({"Beta"}, Listed())
        theMain.ToolCompanyOptionHidePrivate.PerformClick()
        Assert.Equal({"Acme", "Beta"}, Listed())
    End Sub

    <Fact>
    Public Sub C16_EmailTheSelectedCompanies()
        StartOnNewBook()
        Harness.Opened()
        AddCompany("Acme", Sub(d) d.TextEmail.Text = "info@acme.example")
        AddCompany("Beta", Sub(d) d.TextEmail.Text = "desk@beta.example")
        AddCompany("Gamma")
        SelectOnly("Acme", "Beta", "Gamma")
        ' Compose and mail program: a new mail to the selected addresses.
        theMain.ToolCompanyEmail.PerformButtonClick()
        theMain.ToolCompanyEmailEmail.PerformClick()
        Dim theMails As List(Of String) = Harness.Opened()
        Assert.Equal(2, theMails.Count)
        Assert.All(theMails, Sub(m)
                                 Assert.StartsWith("mailto:", m)
                                 Assert.Contains("info@acme.example", m)
                                 Assert.Contains("desk@beta.example", m)
                             End Sub)
        ' Copy: the addresses on the clipboard.
        theMain.ToolCompanyEmailCopy.PerformClick()
        Assert.Equal({"desk@beta.example", "info@acme.example"}, Clipboard.GetText().Split(";"c).OrderBy(Function(m) m).ToArray)
    End Sub

    <Fact>
    Public Sub C17_MassEmailing()
        StartOnNewBook()
        AddCompany("Acme", Sub(d)
                               d.TextEmail.Text = "info@acme.example"
                               d.CheckEmail.Checked = True
                           End Sub)
        AddCompany("Beta", Sub(d)
                               d.TextEmail.Text = "desk@beta.example"
                               d.CheckEmail.Checked = False
                           End Sub)
        Using theServer As New SmtpListener
            SelectOnly("Acme", "Beta")
            Harness.Answer(Of LibraryGlobal.DialogEmailing)(Sub(d)
                                                                Assert.Equal("info@acme.example", d.TextReceivers.Text)
                                                                d.TextSmtpServer.Text = "127.0.0.1"
                                                                d.NumericSmtpPort.Value = theServer.Port
                                                                d.TextFrom.Text = "me@example.org"
                                                                d.TextSubject.Text = "News"
                                                                d.TextMessage.Text = "Dear <Company name>,"
                                                                d.OK_Button.PerformClick()
                                                            End Sub)
            theMain.ToolCompanyEmailEmailing.PerformClick()
            Dim theMails As List(Of String) = theServer.Mails(1)
            Assert.Single(theMails)
            Assert.Contains("RCPT TO:<info@acme.example>", theMails(0))
            Assert.Contains("Dear Acme,", theMails(0))
            ' The free edition signs its mails.
            Assert.Contains("send with", theMails(0))
        End Using
        ' No selected company takes mails: told so, nothing sent.
        SelectOnly("Beta")
        Press("OK_Button", "0")
        theMain.ToolCompanyEmailEmailing.PerformClick()
    End Sub

    <Fact>
    Public Sub C18_CallAndCopyPhones()
        StartOnNewBook()
        Harness.Opened()
        AddCompany("Acme", Sub(d) d.DataGridPhone.Rows.Add("01 23 45 67 89", Nothing))
        AddCompany("Beta", Sub(d) d.DataGridPhone.Rows.Add("+33 4 00 00 00 00", Nothing))
        SelectOnly("Acme")
        theMain.ToolCompanyPhone.PerformButtonClick()
        Assert.Equal({"tel:0123456789"}, Harness.Opened())
        SelectOnly("Acme", "Beta")
        theMain.ToolCompanyPhoneCopy.PerformClick()
        Assert.Equal({"+33 4 00 00 00 00", "01 23 45 67 89"}, Clipboard.GetText().Split(";"c).OrderBy(Function(m) m).ToArray)
        ' A company without a phone: told so, nothing dialled.
        AddCompany("Gamma")
        SelectOnly("Gamma")
        Press("OK_Button")
        theMain.ToolCompanyPhone.PerformButtonClick()
        Assert.Empty(Harness.Opened(300))
    End Sub

    <Fact>
    Public Sub FreeEditionRefusesACompanyPast26()
        StartOnNewBook()
        For i As Integer = 1 To 26
            AddCompany("Company " & i)
        Next
        Assert.Equal(26, theMain.DataGridCompany.Rows.Count)
        ' Over 25: adding and duplicating are refused with the edition's message, no card shown.
        Press("OK_Button", "26")
        theMain.ToolCompanyAdd.PerformClick()
        SelectOnly("Company 1")
        Press("OK_Button", "26")
        theMain.ToolCompanyDuplicate.PerformClick()
        Assert.Equal(26, theMain.DataGridCompany.Rows.Count)
        Assert.Equal(26, Saved().SelectNodes("/Root/Companies/Company").Count)
    End Sub

    ' Opens the card of theName from the main window (Change), lets fillIt work in it, then OK.
    Private Sub ChangeCard(theName As String, fillIt As Action(Of CompanyDialog))
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             fillIt(d)
                                             d.OK_Button.PerformClick()
                                         End Sub)
        SelectOnly(theName)
        theMain.ToolCompanyChange.PerformClick()
    End Sub

    ' Answers the next window built from labelled fields (link, history entry) with these values.
    Private Shared Sub FillRecord(ParamArray theFields As String())
        Harness.Answer(Of Form)(Sub(f)
                                    For i As Integer = 0 To theFields.Length - 1 Step 2
                                        Dim theControl As Control = Harness.Find(Of Control)(f, theFields(i))
                                        If TypeOf theControl Is ComboBox Then
                                            Dim theCombo As ComboBox = DirectCast(theControl, ComboBox)
                                            theCombo.SelectedIndex = theCombo.Items.IndexOf(theFields(i + 1))
                                        Else
                                            theControl.Text = theFields(i + 1)
                                        End If
                                    Next
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find(theFields(0), True).Length > 0)
    End Sub

    <Fact>
    Public Sub C20_CardIdentityGroupCategoryRankLogoNotes()
        StartOnNewBook()
        theMain.ToolCompanyOptionHidePrivate.PerformClick() ' private companies shown (hidden at first)
        AddCompany("Acme", Sub(d) d.TextGroup.Text = "Acme Holding")
        Dim theLogo As String = Harness.MainDir & "logo.png"
        Using theImage As New Drawing.Bitmap(40, 20)
            theImage.Save(theLogo, Drawing.Imaging.ImageFormat.Png)
        End Using
        File.WriteAllText(Harness.MainDir & "note.txt", "from a file")
        AddCompany("Beta", Sub(d)
                               ' The group is picked among the companies of the book.
                               Harness.Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(g)
                                                                                                  g.DataGVlist.Rows(0).Selected = True
                                                                                                  g.OK_Button.PerformClick()
                                                                                              End Sub)
                               d.ButtonListCompany.PerformClick()
                               Assert.Equal("Acme Holding", d.TextGroup.Text)
                               ' Categories: the book's one unchecked, two new ones.
                               Harness.Answer(Of Form)(Sub(f)
                                                           Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "CheckListValues")
                                                           theList.SetItemChecked(theList.Items.IndexOf("Service"), False)
                                                           For Each theNew As String In {"Customer", "Partner"}
                                                               Harness.Find(Of TextBox)(f, "TextNewValue").Text = theNew
                                                               Harness.Click(f, "Add_Button")
                                                           Next
                                                           Harness.Click(f, "OK_Button")
                                                       End Sub, Function(f) f.Controls.Find("CheckListValues", True).Length > 0)
                               d.ButtonCategorySelect.PerformClick()
                               d.ButtonStar3.PerformClick()
                               PickFile(theLogo)
                               d.MenuLogoLoad.PerformClick()
                               d.TextNotes.Text = "Met at the fair. "
                               d.TextNotes.SelectionStart = d.TextNotes.TextLength
                               PickFile(Harness.MainDir & "note.txt")
                               d.ButtonNotesFile.PerformClick()
                               d.CheckPersonal.Checked = True
                           End Sub)
        Dim theCompany As Xml.XmlNode = SavedCompany("Beta")
        Assert.Equal("Acme Holding", theCompany.SelectSingleNode("GroupName").InnerText)
        Assert.Equal(SavedCompany("Acme").Attributes("id").Value, theCompany.SelectSingleNode("GroupName").Attributes("id").Value)
        Dim theCategories As String() = theCompany.SelectNodes("Categories/Category").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).ToArray
        Assert.Equal({"Customer", "Partner"}, theCategories.OrderBy(Function(c) c).ToArray)
        Assert.Equal("3", theCompany.SelectSingleNode("Rank").InnerText)
        Assert.Equal(Convert.ToBase64String(File.ReadAllBytes(theLogo)), theCompany.SelectSingleNode("Logo").InnerText)
        Assert.Equal("Met at the fair. from a file", theCompany.SelectSingleNode("Notes").InnerText)
        Assert.Equal("True", theCompany.Attributes("Personal").Value)
        ' The card shows what was saved; the logo is cleared and rank lowered, the date noted.
        ChangeCard("Beta", Sub(d)
                               Assert.Equal(1, d.ButtonStar3.ImageIndex)
                               Assert.Equal(0, d.ButtonStar4.ImageIndex)
                               Assert.NotNull(d.PictureLogo.Image)
                               Press("Yes_Button")
                               d.MenuLogoClear.PerformClick()
                               d.ButtonStar2.PerformClick()
                               d.TextNotes.SelectionStart = 0
                               d.ButtonNotesDate.PerformClick()
                           End Sub)
        theCompany = SavedCompany("Beta")
        Assert.Equal("1", theCompany.SelectSingleNode("Rank").InnerText)
        Assert.True(theCompany.SelectSingleNode("Logo") Is Nothing OrElse theCompany.SelectSingleNode("Logo").InnerText = "")
        Assert.EndsWith(" : Met at the fair. from a file", theCompany.SelectSingleNode("Notes").InnerText)
    End Sub

    <Fact>
    Public Sub C21_CardAddressesZipLookupAndMap()
        StartOnNewBook()
        Harness.Opened()
        AddCompany("Acme", Sub(d)
                               Type("Office")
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
                               Type("Head office")
                               d.ButtonAddressEdit.PerformClick()
                               Assert.Equal({"Head office"}, d.ComboAddressType.Items.Cast(Of String).ToArray)
                               Assert.Equal("LYON", d.TextCity.Text)
                           End Sub)
        Dim theLinks As List(Of String) = Harness.Opened()
        Assert.Equal(2, theLinks.Count)
        Assert.StartsWith("https://", theLinks(0))
        Assert.Contains("LYON", theLinks(0))
        Assert.Contains("69001", theLinks(0))
        Assert.StartsWith("https://www.mapquest.fr/", theLinks(1))
        Assert.Contains("txtCity=LYON", theLinks(1))
        Dim theAddress As Xml.XmlNode = SavedCompany("Acme").SelectSingleNode("Addresses")
        Assert.Contains("1 rue Neuve", theAddress.InnerXml)
        Assert.Contains("Head office", theAddress.InnerXml)
        ' The new zip code joined the book's zip codes: the next card finds its city from it, by
        ' typing the zip code or by the zip code window.
        AddCompany("Beta", Sub(d)
                               d.TextZipCode.Text = "69001"
                               d.TextZipCode.Focus()
                               d.TextStreet.Focus()
                               Harness.Pump(100)
                               Assert.Equal("LYON", d.TextCity.Text)
                               Harness.Answer(Of ZipCodeDialog)(Sub(z)
                                                                    Dim theRow As DataGridViewRow = z.DataGridZipCod.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "69001")
                                                                    z.DataGridZipCod.ClearSelection()
                                                                    theRow.Selected = True
                                                                    z.OK_Button.PerformClick()
                                                                End Sub)
                               d.TextCity.Text = ""
                               d.TextZipCode.Text = ""
                               d.ButtonDisplayZipcod.PerformClick()
                               Assert.Equal("69001", d.TextZipCode.Text)
                               Assert.Equal("LYON", d.TextCity.Text)
                               ' Deleting the only address empties the fields.
                               Type("Depot")
                               d.ButtonAddressAdd.PerformClick()
                               d.TextCity.Text = "NICE"
                               Press("Yes_Button")
                               d.ButtonAddressDelete.PerformClick()
                               Assert.Empty(d.ComboAddressType.Items)
                               Assert.Equal("", d.TextCity.Text)
                               ' Clearing asks first.
                               d.TextCity.Text = "PARIS"
                               Press("No_Button")
                               d.ButtonAddressClear.PerformClick()
                               Assert.Equal("PARIS", d.TextCity.Text)
                               Press("Yes_Button")
                               d.ButtonAddressClear.PerformClick()
                               Assert.Equal("", d.TextCity.Text)
                           End Sub)
        Assert.NotNull(SavedCompany("Beta"))
    End Sub

    ' Raises a link label's click on its link, as a click of the user does.
    Private Shared Sub ClickLink(theLink As LinkLabel)
        Dim theRaise As Reflection.MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        theRaise.Invoke(theLink, {New LinkLabelLinkClickedEventArgs(theLink.Links(0))})
    End Sub

    <Fact>
    Public Sub C22_CardPhones()
        StartOnNewBook()
        Harness.Opened()
        Dim theExport As String = Harness.MainDir & "phones.csv"
        AddCompany("Acme", Sub(d)
                               d.DataGridPhone.Rows.Add("04 78 00 00 01", Nothing)
                               d.DataGridPhone.Rows.Add("04 78 00 00 02", Nothing)
                               Assert.Equal("2", d.ToolPhoneCount.Text)
                               ' Call the selected number.
                               d.DataGridPhone.ClearSelection()
                               d.DataGridPhone.Rows(1).Selected = True
                               d.ButtonPhoneCall.PerformClick()
                               ' Export, clear (asked), import back.
                               Press("No_Button")
                               PickFile(theExport)
                               d.ButtonPhoneExport.PerformClick()
                               Press("Yes_Button")
                               d.ButtonPhoneClear.PerformClick()
                               Assert.Equal(0, d.DataGridPhone.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                               Press("No_Button")
                               PickFile(theExport)
                               d.ButtonPhoneImport.PerformClick()
                           End Sub)
        Assert.Equal({"tel:0478000002"}, Harness.Opened())
        Assert.Contains("04 78 00 00 01", File.ReadAllText(theExport))
        Dim thePhones As String() = SavedCompany("Acme").SelectNodes("Phones/*").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).ToArray
        Assert.Equal(2, thePhones.Length)
        Assert.Contains(thePhones, Function(p) p.Contains("04 78 00 00 02"))
    End Sub

    <Fact>
    Public Sub C23_CardEmailAndWebLinks()
        StartOnNewBook()
        Harness.Opened()
        AddCompany("Acme", Sub(d)
                               Type("info@acme.example")
                               d.ButtonEmailEditLink.PerformClick()
                               Assert.Equal("info@acme.example", d.TextEmail.Text)
                               ClickLink(d.TextEmail)
                               Type("www.acme.example")
                               d.ButtonWebEditLink.PerformClick()
                               ClickLink(d.TextWebSite)
                           End Sub)
        Assert.Equal({"mailto:info@acme.example", "www.acme.example"}, Harness.Opened())
        Dim theCompany As Xml.XmlNode = SavedCompany("Acme")
        Assert.Equal("info@acme.example", theCompany.SelectSingleNode("Email").InnerText)
        ' A web address is kept with its scheme.
        Assert.Equal("https://www.acme.example", theCompany.SelectSingleNode("Web").InnerText)
        ' Clearing asks first.
        ChangeCard("Acme", Sub(d)
                               Press("No_Button")
                               d.ButtonEmailClearLink.PerformClick()
                               Assert.Equal("info@acme.example", d.TextEmail.Text)
                               Press("Yes_Button")
                               d.ButtonEmailClearLink.PerformClick()
                               Press("Yes_Button")
                               d.ButtonWebClearLink.PerformClick()
                           End Sub)
        theCompany = SavedCompany("Acme")
        Assert.True(theCompany.SelectSingleNode("Email") Is Nothing OrElse theCompany.SelectSingleNode("Email").InnerText = "")
        Assert.True(theCompany.SelectSingleNode("Web") Is Nothing OrElse theCompany.SelectSingleNode("Web").InnerText = "")
    End Sub

    <Fact>
    Public Sub C24_CardExternalLinks()
        StartOnNewBook()
        Harness.Opened()
        Dim theDocument As String = Harness.MainDir & "offer.pdf"
        File.WriteAllText(theDocument, "offer")
        AddCompany("Acme", Sub(d)
                               d.ButtonDetails.PerformClick()
                               Type("Offer")
                               FillRecord("ComboType", "File", "TextData", theDocument)
                               d.ButtonLinkNew.PerformClick()
                               Type("Site")
                               FillRecord("ComboType", "Internet", "TextData", "https://acme.example/shop")
                               d.ButtonLinkNew.PerformClick()
                               Assert.Equal({"Offer", "Site"}, d.ComboLink.Items.Cast(Of String).ToArray)
                               d.ComboLink.SelectedItem = "Offer"
                               d.ButtonLinkOpen.PerformClick()
                               ' Renamed, and its target changed.
                               Type("Price offer")
                               FillRecord("TextData", theDocument & ".old")
                               d.ButtonLinkEdit.PerformClick()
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
                               Press("Yes_Button")
                               d.ButtonLinkDelete.PerformClick()
                               Assert.Equal({"Price offer"}, d.ComboLink.Items.Cast(Of String).ToArray)
                           End Sub)
        Assert.DoesNotContain("acme.example/shop", SavedCompany("Acme").SelectSingleNode("ExternalLinks").InnerXml)
    End Sub

    <Fact>
    Public Sub C25_CardColleaguesHistoryAndCustomFields()
        StartOnNewBook()
        Harness.Opened()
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
                               Harness.Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(g)
                                                                                                  g.DataGVlist.Rows(0).Selected = True
                                                                                                  g.OK_Button.PerformClick()
                                                                                              End Sub)
                               d.ToolColleagueAdd.PerformClick()
                               Dim theColleague As DataGridViewRow = d.DataGridColleague.Rows(0)
                               Assert.Equal("MARTIN Anne", theColleague.Cells("Lastname").Value)
                               ' Call and show the colleague, export the list.
                               d.ToolColleaguePhone.PerformClick()
                               Harness.Answer(Of ContactDialog)(Sub(c)
                                                                    Assert.Equal("MARTIN", c.TextLastname.Text)
                                                                    c.Cancel_Button.PerformClick()
                                                                End Sub)
                               d.ToolColleagueDisplay.PerformClick()
                               Press("No_Button")
                               PickFile(theExport)
                               d.ToolColleagueExport.PerformClick()
                               ' Custom fields: a value, the labels kept as defaults.
                               Dim theEmployees As DataGridViewRow = d.DataGridCustom.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "Employees")
                               theEmployees.Cells(1).Value = "50"
                               d.DataGridCustom.Rows.Add("Account manager", "Paul")
                               d.ToolCustomDefaultLabel.PerformClick()
                               ' History: an entry added, then changed.
                               d.ButtonHistory.PerformClick()
                               FillRecord("ComboStatus", "Current", "TextInformation", "Called about the offer")
                               d.ToolActionAdd.PerformClick()
                               FillRecord("TextInformation", "Called twice")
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
                               Assert.Equal(1, d.DataGridColleague.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                               d.ButtonDetails.PerformClick()
                               Press("Yes_Button")
                               d.ToolColleagueClear.PerformClick()
                               d.ButtonHistory.PerformClick()
                               d.DataGridHistory.Rows(0).Selected = True
                               Press("Yes_Button")
                               d.ToolActionDelete.PerformClick()
                           End Sub)
        theCompany = SavedCompany("Acme")
        Assert.DoesNotContain("MARTIN Anne", theCompany.InnerXml)
        Assert.DoesNotContain("Called twice", theCompany.InnerXml)
    End Sub

    <Fact>
    Public Sub C29_CardInvoiceListAndItsExport()
        StartOnNewBook()
        AddCompany("Acme")
        AddCompany("Beta")
        Dim theAcme As String = SavedCompany("Acme").Attributes("id").Value
        theMain.Dispose()
        ' Two documents of the book's invoices, one addressed to Acme, written by the program's
        ' invoice store.
        Dim theBooks As New AddressBookManager(theBook & "Backup", 3, True, False)
        Assert.True(theBooks.SetDatabaseDirectory(theBook, Nothing, Harness.MainDir & "Zipcode.xml", Nothing, False))
        For Each theTitle As String In {"Audit", "Repair"}
            Dim theInvoice As New InvoiceMgnt.ClassInvoiceView() With {.Title = theTitle, .DocumentId = "F-" & theTitle}
            Dim theCompany As String = If(theTitle = "Audit", theAcme, SavedCompany("Beta").Attributes("id").Value)
            theInvoice.Addresses = New Dictionary(Of String, LibraryGlobal.ListViewMgnt.ListViewStore) From {
                {InvoiceMgnt.XmlRecipient, New LibraryGlobal.ListViewMgnt.ListViewStore(False) With {.Tag = theCompany & "]|[]|[Company", .Items = New List(Of ListViewItem)}}}
            Assert.True(theBooks.theBills.Import(theInvoice))
        Next
        Assert.True(theBooks.theBills.Save())
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, "OK_Button"), Function(f) f.Text = "Shareware")
        theMain = Harness.ShowMain(theBook)
        Dim theExport As String = Harness.MainDir & "invoices.csv"
        ChangeCard("Acme", Sub(d)
                               d.ButtonInvoice.PerformClick()
                               ' Every document addressed to the company, then those where it is the
                               ' shipper (none) or the recipient.
                               Assert.Equal({"Audit"}, d.DataGridInvoice.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Title").Value)).ToArray)
                               d.ToolInvoiceTypeList.SelectedIndex = 0
                               Assert.Equal(0, d.DataGridInvoice.Rows.Count)
                               d.ToolInvoiceTypeList.SelectedIndex = 1
                               Assert.Equal(1, d.DataGridInvoice.Rows.Count)
                               Press("No_Button")
                               PickFile(theExport)
                               d.ToolInvoiceExport.PerformClick()
                           End Sub)
        Dim theLines As String() = File.ReadAllLines(theExport)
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
                                             Assert.False(d.OK_Button.Enabled)
                                             d.TextGroup.Text = "Group only"
                                             Assert.True(d.OK_Button.Enabled)
                                             d.TextGroup.Text = ""
                                             d.OK_Button.PerformClick()
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyAdd.PerformClick()
        Assert.Equal(0, theMain.DataGridCompany.Rows.Count)
        ' An address without a label is questioned: No keeps the card open, Yes saves without it.
        AddCompany("Acme", Sub(d)
                               d.TextCity.Text = "LYON"
                               Press("No_Button")
                               d.OK_Button.PerformClick()
                               Assert.True(d.Visible)
                               Press("Yes_Button")
                           End Sub)
        Assert.DoesNotContain("LYON", SavedCompany("Acme").OuterXml)
        ' No contact in the book: adding a colleague offers nothing and adds nothing.
        ChangeCard("Acme", Sub(d)
                               d.ButtonDetails.PerformClick()
                               d.ToolColleagueAdd.PerformClick()
                               Assert.Equal(0, d.DataGridColleague.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                           End Sub)
        ' Mass e-mailing needs the Email column: the program offers the column set, declined here.
        Harness.Answer(Of Form)(Sub(f)
                                    Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "CheckListValues")
                                    theList.SetItemChecked(theList.Items.IndexOf("Email"), False)
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.Controls.Find("CheckListValues", True).Length > 0)
        theMain.ToolCompanyConfiguration.PerformButtonClick()
        SelectOnly("Acme")
        Press("No_Button", "Email")
        theMain.ToolCompanyEmailEmailing.PerformClick()
    End Sub

End Class

' A one-shot SMTP server on 127.0.0.1 that keeps each mail's dialogue (envelope and data).
Friend Class SmtpListener
    Implements IDisposable

    Private ReadOnly theListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    Private ReadOnly theMails As New List(Of String)
    Private ReadOnly theThread As Threading.Thread

    Friend Sub New()
        theListener.Start()
        theThread = New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        theThread.Start()
    End Sub

    Friend ReadOnly Property Port As Integer
        Get
            Return CType(theListener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    ' The mails received, once theCount have come (or after 5 seconds).
    Friend Function Mails(theCount As Integer) As List(Of String)
        Dim theEnd As Date = Now.AddSeconds(5)
        Do While Now < theEnd
            SyncLock theMails
                If theMails.Count >= theCount Then Return theMails.ToList
            End SyncLock
            Harness.Pump(50)
        Loop
        SyncLock theMails
            Return theMails.ToList
        End SyncLock
    End Function

    Private Sub Serve()
        Try
            Do
                Using theClient As Net.Sockets.TcpClient = theListener.AcceptTcpClient(), theStream As Net.Sockets.NetworkStream = theClient.GetStream(),
                      theReader As New StreamReader(theStream), theWriter As New StreamWriter(theStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    theWriter.WriteLine("220 localhost")
                    Dim theMail As New Text.StringBuilder
                    Dim inData As Boolean = False
                    Do
                        Dim theLine As String = theReader.ReadLine()
                        If theLine Is Nothing Then Exit Do
                        If inData Then
                            If theLine = "." Then
                                inData = False
                                SyncLock theMails
                                    theMails.Add(theMail.ToString)
                                End SyncLock
                                theMail.Clear()
                                theWriter.WriteLine("250 OK")
                            Else
                                theMail.AppendLine(theLine)
                            End If
                        ElseIf theLine.StartsWith("DATA", StringComparison.OrdinalIgnoreCase) Then
                            inData = True
                            theWriter.WriteLine("354 go on")
                        ElseIf theLine.StartsWith("QUIT", StringComparison.OrdinalIgnoreCase) Then
                            theWriter.WriteLine("221 bye")
                            Exit Do
                        Else
                            If theLine.StartsWith("RCPT", StringComparison.OrdinalIgnoreCase) Then theMail.AppendLine(theLine)
                            theWriter.WriteLine("250 OK")
                        End If
                    Loop
                End Using
            Loop
        Catch ex As Exception
            ' The listener was stopped.
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        theListener.Stop()
    End Sub

End Class
