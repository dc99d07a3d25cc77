''' <summary>
''' The jobs of the Prospects page and of the prospect dialog, run from the program's
''' start on a book that each test makes, through the main window's and the dialog's own handlers.
''' </summary>
Public Class ProspectTests
    Inherits ProgramTest

    ''' <summary>
    ''' Files of the book are named by appending to this path, so Prospect.xml, list.csv and
    ''' Prospect.html all belong to the test's own book.
    ''' </summary>
    Private ReadOnly theBook As String
    ''' <summary>
    ''' Not ReadOnly: the first test opens the main window again on the same book and keeps the new
    ''' one here.
    ''' </summary>
    Private theMain As AddressBookForm

    ' Every test starts the program on a new book of its own, its Prospects page shown.
    Public Sub New()
        ' xUnit makes a new instance for each fact, so each test gets an empty book and a fresh
        ' main window.
        theBook = Harness.NewBook()
        theMain = Harness.ShowMain(theBook)
        ' The Prospects page is shown before any test clicks its tool buttons.
        theMain.ToolButtonProspect.PerformClick()
    End Sub

    ''' <summary>Adds a prospect of the campaign theCampaign through the Add button and its dialog.</summary>
    Private Sub AddProspect(theCampaign As String)
        ' The answer is registered before the Add click on the last line, because that click opens
        ' the dialog. The handler types a campaign before OK, since OK stays disabled while the
        ' campaign is empty.
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 d.TextProspectCampaign.Text = theCampaign
                                                 d.OK_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectAdd.PerformClick()
    End Sub

    Private Function Campaigns() As String()
        ' Campaign cells in the grid's row order; several asserts sort them because that order is
        ' not what they test.
        Return Harness.Values(theMain.DataGridProspect, "Campaign")
    End Function

    Private Function Stored() As Xml.XmlDocument
        ' Reads the stored file, so asserts check what was written to the book and not only what
        ' the grid shows.
        Return Harness.LoadXml(theBook & "Prospect.xml")
    End Function

    Private Function StoredCampaigns() As String()
        ' Sorted so that the comparison ignores storage order. With no Prospect node it returns an
        ' empty array, which the Clear step checks with Assert.Empty.
        Return Stored().SelectNodes("/Root/Prospects/Prospect/Campaign").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).OrderBy(Function(t) t).ToArray
    End Function

    <Fact>
    Public Sub TheProspectsOfTheBookAreListedOnOpening()
        AddProspect("Spring")
        AddProspect("Autumn")
        ' Opening a new main window on the same book shows that both prospects are read back from
        ' the stored file. The count label is text, so it is compared with "2".
        theMain = Harness.ShowMain(theBook)
        Assert.Equal({"Autumn", "Spring"}, Campaigns().OrderBy(Function(t) t).ToArray)
        Assert.Equal("2", theMain.ToolProspectCount.Text)
    End Sub

    <Fact>
    Public Sub AProspectIsAddedChangedDuplicatedDeletedAndCleared()
        ' OK waits for a campaign; a dialog cancelled adds nothing.
        Dim theOkAtFirst As Boolean = True
        ' OK's state is read before anything is typed, so theOkAtFirst shows whether an empty
        ' campaign disables OK. The text typed afterwards is then cancelled, and the grid must
        ' stay at zero rows.
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 theOkAtFirst = d.OK_Button.Enabled
                                                 d.TextProspectCampaign.Text = "Dropped"
                                                 d.Cancel_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectAdd.PerformClick()
        Assert.False(theOkAtFirst)
        Assert.Equal(0, theMain.DataGridProspect.RowCount)

        AddProspect("Spring")
        Assert.Equal({"Spring"}, Campaigns())
        Assert.Equal({"Spring"}, StoredCampaigns())
        Assert.Equal("1", theMain.ToolProspectCount.Text)

        Dim theShown As String = Nothing
        ' Change opens the dialog on the selected row. The only row is the one just added, so the
        ' dialog must show "Spring"; the edit to "Summer" must reach both the grid and the file.
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 theShown = d.TextProspectCampaign.Text
                                                 d.TextProspectCampaign.Text = "Summer"
                                                 d.OK_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectChange.PerformClick()
        Assert.Equal("Spring", theShown)
        Assert.Equal({"Summer"}, Campaigns())
        Assert.Equal({"Summer"}, StoredCampaigns())

        ' Duplicate asks for confirmation. With Yes, the copy keeps the campaign, giving two
        ' "Summer" entries in the file and two rows.
        Harness.Press("Yes_Button")
        theMain.ToolProspectDuplicate.PerformClick()
        Assert.Equal({"Summer", "Summer"}, StoredCampaigns())
        Assert.Equal(2, theMain.DataGridProspect.RowCount)

        ' No on the delete confirmation must leave both rows. Yes then removes exactly one row,
        ' and the file agrees.
        Harness.Press("No_Button")
        theMain.ToolProspectDelete.PerformClick()
        Assert.Equal(2, theMain.DataGridProspect.RowCount)
        Harness.Press("Yes_Button")
        theMain.ToolProspectDelete.PerformClick()
        Assert.Equal(1, theMain.DataGridProspect.RowCount)
        Assert.Equal({"Summer"}, StoredCampaigns())

        ' Clear, confirmed with Yes, empties both the grid and the stored list.
        Harness.Press("Yes_Button")
        theMain.ToolProspectClear.PerformClick()
        Assert.Equal(0, theMain.DataGridProspect.RowCount)
        Assert.Empty(StoredCampaigns())
    End Sub

    <Fact>
    Public Sub ProspectsAreSearchedPrintedExportedAndOpenedAsAPage()
        AddProspect("Spring")
        AddProspect("Autumn")
        ' With True, only the selected rows' campaigns are returned, so each search is judged by
        ' what it selects.
        Dim theSelected = Function() Harness.Values(theMain.DataGridProspect, "Campaign", True)

        ' "aut" in lower case must select "Autumn", so the simple search is expected to match part
        ' of the text whatever the case. Search is a split button, so PerformButtonClick is used
        ' to run it.
        Harness.AnswerText("aut")
        Harness.Press("OK_Button")
        theMain.ToolProspectSearch.PerformButtonClick()
        Assert.Equal({"Autumn"}, theSelected())
        Harness.AnswerText("Spring")
        theMain.ToolProspectSearchAdvanced.PerformClick()
        Assert.Equal({"Spring"}, theSelected())
        ' In the file: the prospect chosen among those found opens in its dialog.
        Dim theShown As String = Nothing
        ' The extended search takes the text, then a pick among the prospects found. The chosen
        ' prospect opens in the dialog, and Cancel leaves it unchanged.
        Harness.AnswerInput("Autumn")
        Harness.AnswerPick()
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 theShown = d.TextProspectCampaign.Text
                                                 d.Cancel_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectSearchExtended.PerformClick()
        Assert.Equal("Autumn", theShown)

        ' The returned function is read after printing. The printed title is expected to equal the
        ' Prospects tab's text.
        Dim theTitle As Func(Of String) = Harness.AnswerPrint()
        theMain.ToolProspectPrint.PerformClick()
        Assert.Equal(theMain.TabPageProspect.Text, theTitle())

        Harness.Press("No_Button")
        ' The export is expected to write a header line, which is skipped, and then one line per
        ' prospect with the campaign as its first ";"-separated field.
        Harness.AnswerFile(theBook & "list.csv")
        theMain.ToolProspectExport.PerformClick()
        Assert.Equal({"Autumn", "Spring"}, File.ReadAllLines(theBook & "list.csv").Skip(1).Select(Function(l) l.Split(";"c)(0)).OrderBy(Function(t) t).ToArray)

        ' The page of the selected prospect, built from the book's XSL.
        File.Delete(theBook & "Prospect.html")
        Harness.SelectOnly(theMain.DataGridProspect, "Campaign", "Spring")
        theMain.ToolProspectDisplayWeb.PerformClick()
        ' Exactly this one file must be passed on to be opened, and it must hold the selected
        ' campaign.
        Assert.Equal({theBook & "Prospect.html"}, Harness.Opened())
        Assert.Contains("Spring", File.ReadAllText(theBook & "Prospect.html"))
    End Sub

    <Fact>
    Public Sub TheProspectColumnsChosenAreTheGrids()
        AddProspect("Spring")
        Dim theGrid As DataGridView = theMain.DataGridProspect
        Dim theOffered As New List(Of String)
        ' Quality is left unchecked. theOffered collects every column name shown in the choice,
        ' and the five names are compared sorted.
        Harness.AnswerChecks(theUnchecked:={"Quality"}, theOffered:=theOffered)
        theMain.ToolProspectOption.PerformButtonClick()
        Assert.Equal({"Campaign", "Category", "Quality", "Recall", "Status"}, theOffered.OrderBy(Function(c) c).ToArray)
        ' The unchecked column is hidden while the data stays, since the campaign is still listed.
        Assert.False(theGrid.Columns.Cast(Of DataGridViewColumn).Any(Function(c) c.Visible AndAlso c.Name = "Quality"))
        Assert.Equal({"Spring"}, Campaigns())
        ' A column left out is offered again.
        Harness.AnswerChecks({"Quality"})
        theMain.ToolProspectOption.PerformButtonClick()
        Assert.True(theGrid.Columns("Quality").Visible)
    End Sub

    <Fact>
    Public Sub TheCategoriesChosenFilterTheProspectsAndThePanelsShowAndHide()
        ' A prospect of a category that its card's category button adds to the book.
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 d.TextProspectCampaign.Text = "Spring"
                                                 ' Inside the prospect dialog, a nested answer is
                                                 ' registered before the category button. It creates
                                                 ' the new category "Works", which must then appear
                                                 ' in the main window's category list.
                                                 Harness.AnswerChecks(theNew:={"Works"})
                                                 d.ButtonCategory.PerformClick()
                                                 d.OK_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectAdd.PerformClick()
        AddProspect("Autumn")
        Assert.Contains("Works", theMain.ListCategoryProspect.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        ' Only the prospects of the categories chosen are listed, all of them once unselected.
        Harness.AnswerChecks({"Works"})
        ' Choosing Works must check only that item and list only the Works prospect. Unselecting
        ' clears every check and lists both prospects again.
        theMain.ToolProspectOptionChooseCategory.PerformClick()
        Assert.Equal({"Works"}, theMain.ListCategoryProspect.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.Equal({"Spring"}, Campaigns())
        theMain.ToolProspectOptionUnselectCategory.PerformClick()
        Assert.Equal(0, theMain.ListCategoryProspect.CheckedItems.Count)
        Assert.Equal(2, theMain.DataGridProspect.RowCount)
        ' A category checked in the list filters alike.
        theMain.ListCategoryProspect.FindItemWithText("Works").Checked = True
        Assert.Equal({"Spring"}, Campaigns())

        ' The metrics panel and the category list show and hide.
        Dim theMetrics As Boolean = theMain.SplitContainerProspect.Panel1Collapsed
        theMain.ToolProspectSplit.PerformClick()
        Assert.Equal(Not theMetrics, theMain.SplitContainerProspect.Panel1Collapsed)
        Assert.Equal(theMetrics, theMain.DisplayMenuMetricsList.Checked)
        Dim theList As Boolean = theMain.SplitContainerProspectTable.Panel1Collapsed
        theMain.ToolProspectSplitCategory.PerformClick()
        Assert.Equal(Not theList, theMain.SplitContainerProspectTable.Panel1Collapsed)
    End Sub

    <Fact>
    Public Sub TheProspectDialogKeepsTheProspectedContactAndItsDetails()
        ' A contact is made first, because the prospect dialog picks from the book's contacts. Its
        ' id is then read from the contact grid.
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextLastname.Text = "Martin"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
        Dim theContact As String = CStr(theMain.DataGridContact.Rows(0).Cells("id").Value)
        Dim theRecall As Date = Today.AddDays(7)
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 d.TextProspectCampaign.Text = "Spring"
                                                 ' Each pick is registered just before the button
                                                 ' that asks for it. The first pick sets the contact
                                                 ' prospected and the second the associated one.
                                                 Harness.AnswerPick()
                                                 d.ToolProspectContact.PerformClick()
                                                 Harness.AnswerPick()
                                                 d.ButtonAssociated.PerformClick()
                                                 d.CheckRecall.Checked = True
                                                 d.DateRecall.Value = theRecall
                                                 d.TextProspectNotes.Text = "Call back"
                                                 d.OK_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectAdd.PerformClick()

        Dim theProspect As Xml.XmlNode = Stored().SelectSingleNode("/Root/Prospects/Prospect")
        ' Prospected is stored as the id, an empty field and "Contact", joined by "]|[".
        ' AccountManager holds only the id of the associated contact.
        Assert.Equal(theContact & "]|[]|[Contact", theProspect.SelectSingleNode("Prospected").InnerText)
        Assert.Equal(theContact, theProspect.SelectSingleNode("AccountManager").InnerText)
        ' Only the dates are compared, so a time part in the stored recall cannot fail the test.
        Assert.Equal(theRecall.Date, CDate(theProspect.SelectSingleNode("Recall").InnerText).Date)
        Assert.Equal("Call back", theProspect.SelectSingleNode("Notes").InnerText)

        ' Opened again, the dialog shows them.
        Dim theShown As String() = Nothing
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 ' Gathers the prospected list's text, the
                                                 ' association, the recall check, the notes and
                                                 ' whether mail is enabled. The last name is expected
                                                 ' in upper case, and the first value is checked with
                                                 ' Contains because the list holds other text too.
                                                 theShown = {String.Join(" ", d.SetProspect.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)),
                                                             d.TextAssociation.Text, CStr(d.CheckRecall.Checked), d.TextProspectNotes.Text, CStr(d.ToolProspectMail.Enabled)}
                                                 d.Cancel_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectChange.PerformClick()
        Assert.Contains("MARTIN", theShown(0))
        Assert.Equal({"MARTIN", "True", "Call back", "True"}, theShown.Skip(1))
    End Sub

    <Fact>
    Public Sub PrivateAndReminderProspects()
        AddProspect("Spring")
        AddProspect("Autumn")
        Harness.SelectOnly(theMain.DataGridProspect, "Campaign", "Autumn")
        ' The reminder acts on the selected row and must give it the reminder colour.
        theMain.ToolProspectOptionSetReminder.PerformClick()
        Assert.Equal(AddressBookGeneric.GetTableRemindColor, theMain.DataGridProspect.SelectedRows(0).DefaultCellStyle.BackColor)
        ' Private prospects are not shown unless asked: the one made private leaves the list.
        theMain.ToolProspectOptionSetPrivate.PerformClick()
        Assert.Equal({"Spring"}, Campaigns())
        Dim theAutumn As Xml.XmlNode = Stored().SelectSingleNode("/Root/Prospects/Prospect[Campaign='Autumn']")
        Assert.Equal({"True", "True"}, {theAutumn.Attributes("Personal").Value, theAutumn.Attributes("Reminder").Value})
        ' HidePrivate toggles. The first click shows private rows, with Autumn in the
        ' private-reminder colour. The row index is found through Campaigns because grid order is
        ' not fixed, and the second click hides Autumn again.
        theMain.ToolProspectOptionHidePrivate.PerformClick()
        Assert.Equal(2, theMain.DataGridProspect.RowCount)
        Assert.Equal(AddressBookGeneric.GetTableRemindPrivateColor, theMain.DataGridProspect.Rows(Array.IndexOf(Campaigns(), "Autumn")).DefaultCellStyle.BackColor)
        theMain.ToolProspectOptionHidePrivate.PerformClick()
        Assert.Equal({"Spring"}, Campaigns())
    End Sub

    <Fact>
    Public Sub TheRecordCountFollowsAnAddAndASetReminder()
        ' Reads the value column of the metrics row named "# Record".
        Dim theCount = Function() theMain.ListProspectMetric.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "# Record").SubItems(1).Text
        AddProspect("Spring")
        Assert.Equal("1", theCount())
        ' The reminder set, the prospect still counts once: the next add shows 2.
        theMain.ToolProspectOptionSetReminder.PerformClick()
        AddProspect("Autumn")
        Assert.Equal("2", theCount())
    End Sub

    <Fact>
    Public Sub AContactImportedWithoutAJobIsShownWhole()
        Dim theFile As String = Harness.MainDir & "people.csv"
        ' A one-line CSV with two ";"-separated values and no job title.
        File.WriteAllText(theFile, "Martin;Lyon" & vbCrLf)
        ' The import runs from the Contacts page, so that tab is selected first and the Prospects
        ' page is shown again afterwards.
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' Last name (field 8) and city (24), no job title.
        ImportExportTests.ImportFile(theMain, theFile, False, 8, 1, 24, 2)
        theMain.ToolButtonProspect.PerformClick()
        Dim theShown As String = Nothing
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 d.TextProspectCampaign.Text = "Spring"
                                                 Harness.AnswerPick()
                                                 d.ToolProspectContact.PerformClick()
                                                 ' The prospected list is read while the dialog is
                                                 ' still open. Both imported values must appear even
                                                 ' though the contact has no job title.
                                                 theShown = String.Join(" ", d.SetProspect.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                 d.OK_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectAdd.PerformClick()
        Assert.Contains("Martin", theShown)
        Assert.Contains("Lyon", theShown)
    End Sub

End Class
