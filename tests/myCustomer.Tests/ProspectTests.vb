''' <summary>
''' The jobs of the Prospects page and of the prospect dialog (jobs.md F03-F06), run from the program's
''' start on a book that each test makes, through the main window's and the dialog's own handlers.
''' </summary>
Public Class ProspectTests
    Implements IDisposable

    ' Each test ends on the harness's checks: no error recorded, no window left unanswered.
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    ''' <summary>The main window on a new book (theBook), its Prospects page shown.</summary>
    Private Shared Function Open(ByRef theBook As String) As AddressBookForm
        Harness.Start()
        theBook = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.ToolButtonProspect.PerformClick()
        Return theMain
    End Function

    ''' <summary>Answers the next prospect dialog with theCampaign and OK.</summary>
    Private Shared Sub ProspectCard(theCampaign As String)
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 d.TextProspectCampaign.Text = theCampaign
                                                 d.OK_Button.PerformClick()
                                             End Sub)
    End Sub

    Private Shared Sub AddProspect(theMain As AddressBookForm, theCampaign As String)
        ProspectCard(theCampaign)
        theMain.ToolProspectAdd.PerformClick()
    End Sub

    ''' <summary>Answers the next question with its button theButton (Yes_Button, No_Button, OK_Button).</summary>
    Private Shared Sub Reply(theButton As String, Optional theText As String = Nothing)
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, theButton),
                                Function(f) f.Controls.Find(theButton, True).Any AndAlso (theText Is Nothing OrElse f.Text = theText))
    End Sub

    ''' <summary>Answers the next record list with its first row.</summary>
    Private Shared Sub PickFirst()
        Harness.Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(f)
                                                                        f.DataGVlist.Rows(0).Selected = True
                                                                        f.OK_Button.PerformClick()
                                                                    End Sub)
    End Sub

    Private Shared Function Campaigns(theMain As AddressBookForm) As String()
        Return theMain.DataGridProspect.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Campaign").Value)).ToArray
    End Function

    Private Shared Function Stored(theBook As String) As Xml.XmlDocument
        Dim theFile As New Xml.XmlDocument
        theFile.Load(theBook & "Prospect.xml")
        Return theFile
    End Function

    Private Shared Function StoredCampaigns(theBook As String) As String()
        Return Stored(theBook).SelectNodes("/Root/Prospects/Prospect/Campaign").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText).OrderBy(Function(t) t).ToArray
    End Function

    Private Shared Sub SelectOnly(theMain As AddressBookForm, theCampaign As String)
        theMain.DataGridProspect.ClearSelection()
        theMain.DataGridProspect.Rows(Array.IndexOf(Campaigns(theMain), theCampaign)).Selected = True
    End Sub

    <Fact>
    Public Sub F03_TheProspectsOfTheBookAreListedOnOpening()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddProspect(theMain, "Spring")
        AddProspect(theMain, "Autumn")
        ' The prospects open with the invoices, on the free edition and on an edition tried in memory.
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of ListBox)(f, "ListChoice").SelectedIndex = 0
                                    Harness.Click(f, "OK_Button")
                                End Sub, Function(f) f.GetType().Name = "DialogWindow")
        theMain.HelpMenuLicenseTest.PerformClick()
        theMain = Harness.ShowMain(theBook)
        Assert.Equal({"Autumn", "Spring"}, Campaigns(theMain).OrderBy(Function(t) t).ToArray)
        Assert.Equal("2", theMain.ToolProspectCount.Text)
    End Sub

    <Fact>
    Public Sub F04_AProspectIsAddedChangedDuplicatedDeletedAndCleared()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        ' OK waits for a campaign; a dialog cancelled adds nothing.
        Dim theOkAtFirst As Boolean = True
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 theOkAtFirst = d.OK_Button.Enabled
                                                 d.TextProspectCampaign.Text = "Dropped"
                                                 d.Cancel_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectAdd.PerformClick()
        Assert.False(theOkAtFirst)
        Assert.Equal(0, theMain.DataGridProspect.RowCount)

        AddProspect(theMain, "Spring")
        Assert.Equal({"Spring"}, Campaigns(theMain))
        Assert.Equal({"Spring"}, StoredCampaigns(theBook))
        Assert.Equal("1", theMain.ToolProspectCount.Text)

        Dim theShown As String = Nothing
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 theShown = d.TextProspectCampaign.Text
                                                 d.TextProspectCampaign.Text = "Summer"
                                                 d.OK_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectChange.PerformClick()
        Assert.Equal("Spring", theShown)
        Assert.Equal({"Summer"}, Campaigns(theMain))
        Assert.Equal({"Summer"}, StoredCampaigns(theBook))

        Reply("Yes_Button")
        theMain.ToolProspectDuplicate.PerformClick()
        Assert.Equal({"Summer", "Summer"}, StoredCampaigns(theBook))
        Assert.Equal(2, theMain.DataGridProspect.RowCount)

        Reply("No_Button")
        theMain.ToolProspectDelete.PerformClick()
        Assert.Equal(2, theMain.DataGridProspect.RowCount)
        Reply("Yes_Button")
        theMain.ToolProspectDelete.PerformClick()
        Assert.Equal(1, theMain.DataGridProspect.RowCount)
        Assert.Equal({"Summer"}, StoredCampaigns(theBook))

        Reply("Yes_Button")
        theMain.ToolProspectClear.PerformClick()
        Assert.Equal(0, theMain.DataGridProspect.RowCount)
        Assert.Empty(StoredCampaigns(theBook))
    End Sub

    <Fact>
    Public Sub F04_ProspectsAreSearchedPrintedExportedAndOpenedAsAPage()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        Harness.Opened()
        AddProspect(theMain, "Spring")
        AddProspect(theMain, "Autumn")
        Dim theGrid As DataGridView = theMain.DataGridProspect
        Dim theSelected = Function() theGrid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Campaign").Value)).ToArray

        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = "aut"
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        Reply("OK_Button")
        theMain.ToolProspectSearch.PerformButtonClick()
        Assert.Equal({"Autumn"}, theSelected())
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = "Spring"
                                    Harness.Click(f, "OK_Button")
                                End Sub)
        theMain.ToolProspectSearchAdvanced.PerformClick()
        Assert.Equal({"Spring"}, theSelected())
        ' In the file: the prospect chosen among those found opens in its dialog.
        Dim theShown As String = Nothing
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of TextBox).Single.Text = "Autumn"
                                    f.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                                End Sub, Function(f) f.Text.Contains(theMain.ToolProspectLabel.Text))
        PickFirst()
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 theShown = d.TextProspectCampaign.Text
                                                 d.Cancel_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectSearchExtended.PerformClick()
        Assert.Equal("Autumn", theShown)

        Reply("OK_Button", theMain.TabPageProspect.Text)
        theMain.ToolProspectPrint.PerformClick()

        Reply("No_Button")
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = theBook & "list.csv"
                                    CType(f.AcceptButton, Button).PerformClick()
                                End Sub, Function(f) f.GetType.Name = "DialogForm")
        theMain.ToolProspectExport.PerformClick()
        Assert.Equal({"Autumn", "Spring"}, File.ReadAllLines(theBook & "list.csv").Skip(1).Select(Function(l) l.Split(";"c)(0)).OrderBy(Function(t) t).ToArray)

        ' The page of the selected prospect, built from the book's XSL.
        File.Delete(theBook & "Prospect.html")
        SelectOnly(theMain, "Spring")
        theMain.ToolProspectDisplayWeb.PerformClick()
        Assert.Equal({theBook & "Prospect.html"}, Harness.Opened())
        Assert.Contains("Spring", File.ReadAllText(theBook & "Prospect.html"))
    End Sub

    <Fact>
    Public Sub F04_TheProspectColumnsChosenAreTheGrids()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddProspect(theMain, "Spring")
        Dim theGrid As DataGridView = theMain.DataGridProspect
        Dim theOffered As String() = Nothing
        Dim theChoice = Sub(theColumn As String, theState As Boolean)
                            Harness.Answer(Of Form)(Sub(f)
                                                        Dim theList As CheckedListBox = Harness.Find(Of CheckedListBox)(f, "CheckListValues")
                                                        theOffered = theList.Items.Cast(Of String).ToArray
                                                        theList.SetItemChecked(theList.Items.IndexOf(theColumn), theState)
                                                        Harness.Click(f, "OK_Button")
                                                    End Sub)
                            theMain.ToolProspectOption.PerformButtonClick()
                        End Sub
        theChoice("Quality", False)
        Assert.Equal({"Campaign", "Category", "Quality", "Recall", "Status"}, theOffered.OrderBy(Function(c) c).ToArray)
        Assert.False(theGrid.Columns.Cast(Of DataGridViewColumn).Any(Function(c) c.Visible AndAlso c.Name = "Quality"))
        Assert.Equal({"Spring"}, Campaigns(theMain))
        ' A column left out is offered again.
        theChoice("Quality", True)
        Assert.Contains("Quality", theOffered)
        Assert.True(theGrid.Columns("Quality").Visible)
    End Sub

    <Fact>
    Public Sub F05_TheProspectDialogKeepsTheProspectedContactAndItsDetails()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextLastname.Text = "Martin"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
        Dim theContact As String = CStr(theMain.DataGridContact.Rows(0).Cells("id").Value)
        Dim theRecall As Date = Today.AddDays(7)
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 d.TextProspectCampaign.Text = "Spring"
                                                 PickFirst()
                                                 d.ToolProspectContact.PerformClick()
                                                 PickFirst()
                                                 d.ButtonAssociated.PerformClick()
                                                 d.CheckRecall.Checked = True
                                                 d.DateRecall.Value = theRecall
                                                 d.TextProspectNotes.Text = "Call back"
                                                 d.OK_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectAdd.PerformClick()

        Dim theProspect As Xml.XmlNode = Stored(theBook).SelectSingleNode("/Root/Prospects/Prospect")
        Assert.Equal(theContact & "]|[]|[Contact", theProspect.SelectSingleNode("Prospected").InnerText)
        Assert.Equal(theContact, theProspect.SelectSingleNode("AccountManager").InnerText)
        Assert.Equal(theRecall.Date, CDate(theProspect.SelectSingleNode("Recall").InnerText).Date)
        Assert.Equal("Call back", theProspect.SelectSingleNode("Notes").InnerText)

        ' Opened again, the dialog shows them.
        Dim theShown As String() = Nothing
        Harness.Answer(Of ProspectingDialog)(Sub(d)
                                                 theShown = {String.Join(" ", d.SetProspect.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)),
                                                             d.TextAssociation.Text, CStr(d.CheckRecall.Checked), d.TextProspectNotes.Text, CStr(d.ToolProspectMail.Enabled)}
                                                 d.Cancel_Button.PerformClick()
                                             End Sub)
        theMain.ToolProspectChange.PerformClick()
        Assert.Contains("MARTIN", theShown(0))
        Assert.Equal({"MARTIN", "True", "Call back", "True"}, theShown.Skip(1))
    End Sub

    <Fact>
    Public Sub F06_PrivateAndReminderProspects()
        Dim theBook As String = Nothing
        Dim theMain As AddressBookForm = Open(theBook)
        AddProspect(theMain, "Spring")
        AddProspect(theMain, "Autumn")
        SelectOnly(theMain, "Autumn")
        theMain.ToolProspectOptionSetReminder.PerformClick()
        Assert.Equal(AddressBookGeneric.GetTableRemindColor, theMain.DataGridProspect.SelectedRows(0).DefaultCellStyle.BackColor)
        ' Private prospects are not shown unless asked: the one made private leaves the list.
        theMain.ToolProspectOptionSetPrivate.PerformClick()
        Assert.Equal({"Spring"}, Campaigns(theMain))
        Dim theAutumn As Xml.XmlNode = Stored(theBook).SelectSingleNode("/Root/Prospects/Prospect[Campaign='Autumn']")
        Assert.Equal({"True", "True"}, {theAutumn.Attributes("Personal").Value, theAutumn.Attributes("Reminder").Value})
        theMain.ToolProspectOptionHidePrivate.PerformClick()
        Assert.Equal(2, theMain.DataGridProspect.RowCount)
        Assert.Equal(AddressBookGeneric.GetTableRemindPrivateColor, theMain.DataGridProspect.Rows(Array.IndexOf(Campaigns(theMain), "Autumn")).DefaultCellStyle.BackColor)
        theMain.ToolProspectOptionHidePrivate.PerformClick()
        Assert.Equal({"Spring"}, Campaigns(theMain))
    End Sub

End Class
