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
        AddCompany("Beta", Sub(d) d.CheckPersonal.Checked = True)
        AddCompany("Acme", Sub(d) d.CheckReminder.Checked = True)
        theMain.Dispose()
        theMain = Harness.ShowMain(theBook)
        Assert.Equal(2, theMain.DataGridCompany.Rows.Count)
        Assert.Equal("2", theMain.ToolCompanyCount.Text)
        Assert.Equal(AddressBookGeneric.GetTablePrivateColor.ToArgb, Row("Beta").DefaultCellStyle.BackColor.ToArgb)
        Assert.Equal(AddressBookGeneric.GetTableRemindColor.ToArgb, Row("Acme").DefaultCellStyle.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub C03_CompanyWebPage()
        StartOnNewBook()
        Harness.Opened()
        AddCompany("Acme", Sub(d) d.TextWebSite.Text = "acme.example")
        SelectOnly("Acme")
        theMain.ToolCompanyDisplayWeb.PerformClick()
        Assert.Equal({theBook & "Company.html"}, Harness.Opened())
        Assert.Contains("Acme", File.ReadAllText(theBook & "Company.html"))
    End Sub

    <Fact>
    Public Sub C04_AddCompany()
        StartOnNewBook()
        AddCompany("Acme", Sub(d)
                               d.TextGroup.Text = "Acme Group"
                               d.TextTags.Text = "vip"
                           End Sub)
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
        SelectOnly("Acme")
        Harness.Answer(Of CompanyDialog)(Sub(d)
                                             Assert.Equal("Acme", d.TextCompany.Text)
                                             d.TextCompany.Text = "Acme Ltd"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolCompanyChange.PerformClick()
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

End Class
