''' <summary>
''' The phone campaign over the selected contacts and over the selected
''' companies, run from the program's start on a book that each test makes.
''' </summary>
Public Class CampaignTests
    Inherits ProgramTest

    ''' <summary>
    ''' Fixed created and changed attributes spliced into every record's opening tag; the spaces on
    ''' both sides keep them apart from the id attribute before and the attributes after.
    ''' </summary>
    Private Const Stamp As String = " created=""01/02/2026 10:00:00"" changed=""01/02/2026 10:00:00"" "

    ''' <summary>
    ''' Main window shown on the book this test wrote; every test drives the campaign from its
    ''' toolbar buttons.
    ''' </summary>
    Private ReadOnly theMain As AddressBookForm

    ' Every test starts on a book of two contacts and two companies with phones and a contact
    ' without, as the program stores them.
    Public Sub New()
        Dim theBook As String = Harness.NewBook()
        ' Contact 303 gets an empty phone, so its record still holds a Phones element but with
        ' empty Data.
        Harness.WriteRecords(theBook, "Contact", "<Contacts>" & ContactNode(301, "Anne", "MARTIN", "0102030405") & ContactNode(302, "Paul", "DURAND", "0607080910") &
                             ContactNode(303, "Lea", "NOPHONE", "") & "</Contacts>")
        Harness.WriteRecords(theBook, "Company", "<Companies>" & CompanyNode(201, "Acme", "0908070605") & CompanyNode(202, "Bolt", "0504030201") & "</Companies>")
        ' The window is shown only after both record files are written, so the tests expect it to
        ' list these records.
        theMain = Harness.ShowMain(theBook)
    End Sub

    Private Shared Function ContactNode(theId As Integer, theFirst As String, theLast As String, thePhone As String) As String
        ' The nested ids are built by appending digits to the outer id, so 301 gives 3011 for the
        ' inner Contact and 3012 for Professional.
        Return "<Contact id=""" & theId & """" & Stamp & "><Contact id=""" & theId & "1""" & Stamp & "Personal=""False"" Reminder=""False"" Gender=""0""><Firstname>" & theFirst &
               "</Firstname><Lastname>" & theLast & "</Lastname><Rank>0</Rank><Phones><Phone><Data>" & thePhone & "</Data><Type>Home</Type></Phone></Phones></Contact>" &
               "<Professional id=""" & theId & "2""><Company id=""0"">Acme</Company></Professional></Contact>"
    End Function

    Private Shared Function CompanyNode(theId As Integer, theName As String, thePhone As String) As String
        ' Each company carries exactly one Office phone.
        Return "<Company id=""" & theId & """" & Stamp & "Personal=""False"" Reminder=""False""><CompanyName>" & theName & "</CompanyName><Rank>0</Rank>" &
               "<Phones><Phone><Data>" & thePhone & "</Data><Type>Office</Type></Phone></Phones></Company>"
    End Function

    ' Calls the first person of the campaign: the call is started and ended, the notes, the rank
    ' and a history line of the call's topic are given, and the call is recorded; the window is
    ' then closed. Returns the names of the campaign's list.
    Private Shared Function CallTheFirst(theNames As String) As List(Of String)
        ' The list is returned empty and filled only when the campaign window opens on the
        ' caller's later toolbar click, so callers read it after that click.
        Dim theList As New List(Of String)
        Harness.Answer(Of AddressBookCampaign)(Sub(d)
                                                   ' The names are read from the column theNames before
                                                   ' the selection is changed.
                                                   theList.AddRange(d.DataGridCampaign.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(theNames).Value)))
                                                   ' Clearing first leaves row 0 as the only selected
                                                   ' person.
                                                   d.DataGridCampaign.ClearSelection()
                                                   d.DataGridCampaign.Rows(0).Selected = True
                                                   ' The order matters: the call is started before
                                                   ' notes and rank are set, and ended before it is
                                                   ' recorded; OK then closes with no call running.
                                                   d.ButtonCallStart.PerformClick()
                                                   d.TextNotes.Text = "Call back in May"
                                                   ' The third star is what the tests later read back
                                                   ' as rank 3.
                                                   d.ButtonStar3.PerformClick()
                                                   d.CheckAddHistoryCampaign.Checked = True
                                                   d.TextInfo.Text = "Wants a quote"
                                                   d.ButtonCallEnd.PerformClick()
                                                   d.ButtonCallValid.PerformClick()
                                                   d.OK_Button.PerformClick()
                                               End Sub)
        Return theList
    End Function

    Private Shared Function Stored(theFile As String, thePath As String) As Xml.XmlNode
        ' Reads the saved file back from the Book folder under the main directory.
        Return Harness.LoadXml(Harness.MainDir & "Book" & Path.DirectorySeparatorChar & theFile).SelectSingleNode(thePath)
    End Function

    <Fact>
    Public Sub PhoneCampaignOverSelectedContacts()
        ' Selecting all includes contact 303, and the expected list below holds only DURAND and
        ' MARTIN.
        theMain.DataGridContact.SelectAll()
        Dim theList As List(Of String) = CallTheFirst("Lastname")
        theMain.ToolContactPhoneCampaign.PerformClick()
        ' Which person is row 0 is not assumed, so the stored contact and the expected phone both
        ' follow this name.
        Dim theFirst As String = theList(0)
        ' Targets the inner Contact, where Notes and Rank are stored.
        Dim theContact As Xml.XmlNode = Stored("Contact.xml", "/Root/Contacts/Contact/Contact[Lastname='" & theFirst & "']")
        Assert.Equal({"DURAND", "MARTIN"}, theList.OrderBy(Function(n) n))
        Assert.Equal("Call back in May", theContact.SelectSingleNode("Notes").InnerText)
        Assert.Equal("3", theContact.SelectSingleNode("Rank").InnerText)
        ' The history line is looked for in the outer Contact's XML, not the inner one.
        Assert.Contains("Wants a quote", theContact.ParentNode.InnerXml)
        ' Only the called person's phone is opened, as a tel: link.
        Assert.Equal({"tel:" & If(theFirst = "MARTIN", "0102030405", "0607080910")}, Harness.Opened())
    End Sub

    <Fact>
    Public Sub CampaignNeedsPhonesAndAskBeforeClosingDuringACall()
        ' Only people with a phone are called: no campaign for a contact without.
        Harness.SelectOnly(theMain.DataGridContact, "id", "303")
        ' No answer is queued for this click, and the single link asserted at the end comes from
        ' the later campaign.
        theMain.ToolContactPhoneCampaign.PerformClick()
        ' Closing during a call is asked; a cancelled call records nothing.
        Harness.SelectOnly(theMain.DataGridContact, "id", "303", "301")
        Dim theSteps As New List(Of Boolean)
        Harness.Answer(Of AddressBookCampaign)(Sub(d)
                                                   d.DataGridCampaign.Rows(0).Selected = True
                                                   d.ButtonCallStart.PerformClick()
                                                   d.TextNotes.Text = "Not saved"
                                                   ' Unticking the history box during the call offers no recording.
                                                   d.CheckAddHistoryCampaign.Checked = True
                                                   ' The valid button is pressed only if the unticked
                                                   ' box left it enabled.
                                                   d.CheckAddHistoryCampaign.Checked = False
                                                   If d.ButtonCallValid.Enabled Then d.ButtonCallValid.PerformClick()
                                                   ' Refuses the close question that the following OK
                                                   ' click raises during the call.
                                                   Harness.Press("No_Button")
                                                   d.OK_Button.PerformClick()
                                                   ' Once the window has seen the click, it is still open.
                                                   d.BeginInvoke(Sub()
                                                                     ' First step: the window is still visible and has no
                                                                     ' dialog result.
                                                                     theSteps.Add(d.Visible AndAlso d.DialogResult = DialogResult.None)
                                                                     d.ButtonCallEnd.PerformClick()
                                                                     d.ButtonCallCancel.PerformClick()
                                                                     ' Second step: cancelling makes the start button
                                                                     ' usable again and empties the notes.
                                                                     theSteps.Add(d.ButtonCallStart.Enabled AndAlso Len(d.TextNotes.Text) = 0)
                                                                     ' With no call running, OK now closes the window.
                                                                     d.OK_Button.PerformClick()
                                                                 End Sub)
                                               End Sub)
        theMain.ToolContactPhoneCampaign.PerformClick()
        Assert.Equal({True, True}, theSteps)
        ' No Notes element for MARTIN shows the cancelled call saved nothing.
        Assert.Null(Stored("Contact.xml", "/Root/Contacts/Contact/Contact[Lastname='MARTIN']/Notes"))
        ' The phone was still opened, since the call was started before it was cancelled.
        Assert.Equal({"tel:0102030405"}, Harness.Opened())
    End Sub

    <Fact>
    Public Sub PhoneCampaignOverSelectedCompanies()
        theMain.DataGridCompany.SelectAll()
        Dim theList As List(Of String) = CallTheFirst(CompanyMgnt.XmlCpyName)
        theMain.ToolCompanyPhoneCampaign.PerformClick()
        ' Companies keep Notes, Rank and history directly in the Company node.
        Dim theCompany As Xml.XmlNode = Stored("Company.xml", "/Root/Companies/Company[CompanyName='" & theList(0) & "']")
        Assert.Equal({"Acme", "Bolt"}, theList.OrderBy(Function(n) n))
        Assert.Equal("Call back in May", theCompany.SelectSingleNode("Notes").InnerText)
        Assert.Equal("3", theCompany.SelectSingleNode("Rank").InnerText)
        Assert.Contains("Wants a quote", theCompany.InnerXml)
        ' Exactly one link is opened; which company's phone it is goes unchecked.
        Assert.Single(Harness.Opened())
    End Sub

End Class
