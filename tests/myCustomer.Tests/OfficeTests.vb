''' <summary>
''' The program's office jobs: cards to and from vCard files, the cards' Outlook link, the invoice
''' exported into its Excel template and the metric charts.
''' </summary>
<Collection("Core")>
Public Class OfficeTests
    Implements IDisposable

    Private ReadOnly theDir As String = Path.Combine(Path.GetTempPath(), "office-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Directory.CreateDirectory(theDir)
        LibraryGlobal.PreferencesMgnt.ChangePrefsDirectory(theDir & "Prefs")
        Assert.True(LibraryGlobal.LanguageMgnt.LoadAppLanguage(theDir & "Language.xml"))
        Environment.SetEnvironmentVariable("OUTLOOK_CONTACTS_FILE", theDir & "Outlook.xml")
        ' The record classes register their default labels when first built (the program's
        ' start builds them all).
        Dim theLabels As Object() = {New myCustomer.ClassPersonMgnt.ClassPhoneView(), New myCustomer.ClassPersonMgnt.ClassEmailView(), New myCustomer.ClassPersonMgnt.ClassStreetView()}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("OUTLOOK_CONTACTS_FILE", Nothing)
        For Each theForm As Form In Application.OpenForms.Cast(Of Form).ToArray
            theForm.Dispose()
        Next
        Directory.Delete(theDir, True)
    End Sub

    ''' <summary>Runs the private event handler theName of a window, as its control would.</summary>
    Private Shared Sub Handle(theForm As Form, theName As String)
        theForm.GetType().GetMethod(theName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(theForm, {theForm, EventArgs.Empty})
    End Sub

    ''' <summary>Runs theCall; each modal window it opens is handed, in turn, to the next answer.</summary>
    Private Shared Sub Answer(theCall As Action, ParamArray theAnswers As Action(Of Form)())
        Dim theQueue As New Queue(Of Action(Of Form))(theAnswers)
        Dim theDone As New List(Of Form)
        Dim theFailure As Exception = Nothing
        Using theTimer As New Timer With {.Interval = 100}
            AddHandler theTimer.Tick, Sub()
                                          Dim theForm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso Not theDone.Contains(f))
                                          If theForm Is Nothing OrElse theQueue.Count = 0 Then Return
                                          theDone.Add(theForm)
                                          Try
                                              theQueue.Dequeue()(theForm)
                                          Catch ex As Exception
                                              theFailure = ex
                                              theForm.DialogResult = DialogResult.Cancel
                                          End Try
                                      End Sub
            theTimer.Start()
            theCall()
        End Using
        If theFailure IsNot Nothing Then Throw New Exception("Answering a window failed.", theFailure)
        Assert.Empty(theQueue)
    End Sub

    ''' <summary>Answers a file dialog with the file theFile.</summary>
    Private Shared Function FileAnswer(theFile As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = theFile
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>A contact with names, job, notes, web site, e-mail, phone and address.</summary>
    Private Shared Function NewContact() As myCustomer.ClassContactView
        Dim theContact As New myCustomer.ClassContactView()
        theContact.Contact = New myCustomer.ClassPersonMgnt.ClassPersonView()
        theContact.Professional = New myCustomer.ClassPersonMgnt.ClassProfessionalView()
        theContact.Contact.Title = "Mrs"
        theContact.Contact.Personal = True
        theContact.Contact.firstName = "Alice"
        theContact.Contact.lastName = "MARTIN"
        theContact.Contact.surName = "Ally"
        theContact.Contact.Notes = "Met at the fair"
        theContact.Contact.Web = "http://martin.example"
        theContact.Professional.CompanyName = "North Tools"
        theContact.Professional.jobTitle = "Buyer"
        theContact.AddEmail("alice@martin.example", LibraryGlobal.LanguageMgnt.GetClassLabel("Email", 1))
        theContact.AddPhone("+33 1 23 45 67 89", LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 3))
        theContact.SetAddress(LibraryGlobal.LanguageMgnt.GetClassLabel("Street", 8), "12 rue Haute", "75001", "PARIS", Nothing, "FRANCE")
        Return theContact
    End Function

    <Fact>
    Public Sub A_contact_card_exported_to_a_vcard_is_imported_back_with_the_same_fields()
        Dim theFile As String = theDir & "alice.vcf"
        Dim theCard As New myCustomer.ContactDialog(0)
        Assert.True(NewContact().PushToWindow(theCard, True))
        Answer(Sub() Handle(theCard, "ButtonExportVCard_Click"), FileAnswer(theFile))
        Assert.True(File.Exists(theFile))

        Dim theOther As New myCustomer.ContactDialog(0)
        Assert.True(New myCustomer.ClassContactView().PushToWindow(theOther, True))
        Answer(Sub() Handle(theOther, "ButtonImportVCard_Click"), FileAnswer(theFile))
        Dim theResult As New myCustomer.ClassContactView()
        Assert.True(theResult.SetFromWindow(theOther))
        Assert.Equal({"Mrs", "Alice", "MARTIN"}, {theResult.Contact.Title, theResult.Contact.firstName, theResult.Contact.lastName})
        Assert.True(theResult.Contact.Personal)
        Assert.Equal("Ally", theResult.Contact.surName)
        Assert.Equal("Met at the fair", theResult.Contact.Notes)
        Assert.Equal("http://martin.example", theResult.Contact.Web)
        Assert.Equal("North Tools", theResult.Professional.CompanyName)
        Assert.Equal("Buyer", theResult.Professional.jobTitle)
        Assert.Equal({"alice@martin.example"}, theResult.Contact.Emails.Values.Select(Function(m) m.anEmail))
        Assert.Equal({"+33 1 23 45 67 89"}, theResult.Contact.Phones.Values.Select(Function(p) p.aPhone))
        Dim theStreet = theResult.Contact.Streets.Values.Single
        Assert.Equal({"12 rue Haute", "75001", "PARIS", "FRANCE"}, {theStreet.Street, theStreet.Zipcode, theStreet.City, theStreet.Country})
    End Sub

    ''' <summary>A company with name, notes, e-mail, web site, phone and address.</summary>
    Private Shared Function NewCompany() As myCustomer.ClassCompanyView
        Dim theCompany As New myCustomer.ClassCompanyView()
        theCompany.companyName = "North Tools"
        theCompany.Notes = "Pays at 30 days"
        theCompany.Email = "contact@north.example"
        theCompany.Web = "http://north.example"
        theCompany.AddPhone("+33 4 00 00 00 01", LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 3))
        theCompany.SetAddress(LibraryGlobal.LanguageMgnt.GetClassLabel("Street", 8), "1 quai Est", "69002", "LYON", Nothing, "FRANCE")
        Return theCompany
    End Function

    ''' <summary>Checks the fields of NewCompany in a company card.</summary>
    Private Shared Sub AssertCompany(theCard As myCustomer.CompanyDialog)
        Dim theResult As New myCustomer.ClassCompanyView()
        Assert.True(theResult.SetFromWindow(theCard))
        Assert.Equal({"North Tools", "Pays at 30 days", "contact@north.example", "http://north.example"}, {theResult.companyName, theResult.Notes, theResult.Email, theResult.Web})
        Assert.Equal({"+33 4 00 00 00 01"}, theResult.Phones.Values.Select(Function(p) p.aPhone).Distinct)
        Dim theStreet = theResult.Streets.Values.Single
        Assert.Equal({"1 quai Est", "69002", "LYON", "FRANCE"}, {theStreet.Street, theStreet.Zipcode, theStreet.City, theStreet.Country})
    End Sub

    <Fact>
    Public Sub A_company_card_exported_to_a_vcard_is_imported_back_with_the_same_fields()
        Dim theFile As String = theDir & "north.vcf"
        Dim theCard As New myCustomer.CompanyDialog(0)
        Assert.True(NewCompany().PushToWindow(theCard, True))
        Answer(Sub() Handle(theCard, "ButtonExportVCard_Click"), FileAnswer(theFile))
        Assert.True(File.Exists(theFile))

        Dim theOther As New myCustomer.CompanyDialog(0)
        Assert.True(New myCustomer.ClassCompanyView().PushToWindow(theOther, True))
        Answer(Sub() Handle(theOther, "ButtonImportVCard_Click"), FileAnswer(theFile))
        AssertCompany(theOther)
    End Sub

    <Fact>
    Public Sub Selected_contacts_and_companies_saved_to_one_vcard_file_are_read_back_by_their_cards()
        Dim theBook As New myCustomer.AddressBookManager(theDir & "Backup", 2, True, False, False)
        Assert.True(theBook.SetDatabaseDirectory(theDir, Nothing, Nothing, Nothing, True, False, False, False))
        ' Each contact is saved as its card saves it.
        Dim theIds As New Collection
        For Each theName As String In {"MARTIN", "DURAND"}
            Dim theContact As myCustomer.ClassContactView = NewContact()
            theContact.Contact.lastName = theName
            theContact.Contact.Celebration = New Dictionary(Of myCustomer.ClassPersonMgnt.CelebrationType, Date) From {{myCustomer.ClassPersonMgnt.CelebrationType.Birthday, #1980-03-05#}}
            Dim theCard As New myCustomer.ContactDialog(0)
            Assert.True(theContact.PushToWindow(theCard, True))
            Dim theSaved As New myCustomer.ClassContactView()
            Assert.True(theSaved.SetFromWindow(theCard))
            Assert.True(theBook.theContacts.Import(theSaved))
            theIds.Add(theSaved.Id.ToString)
        Next
        Dim theFile As String = theDir & "selection.vcf"
        theBook.theContacts.SaveVCardNodes(theIds, theFile)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(File.ReadAllText(theFile), "BEGIN:VCARD").Count)

        Dim theOther As New myCustomer.ContactDialog(0)
        Assert.True(New myCustomer.ClassContactView().PushToWindow(theOther, True))
        Answer(Sub() Handle(theOther, "ButtonImportVCard_Click"), FileAnswer(theFile))
        Dim theResult As New myCustomer.ClassContactView()
        Assert.True(theResult.SetFromWindow(theOther))
        Assert.Equal({"Mrs", "Alice", "MARTIN", "Ally", "Met at the fair"}, {theResult.Contact.Title, theResult.Contact.firstName, theResult.Contact.lastName, theResult.Contact.surName, theResult.Contact.Notes})
        Assert.Equal(#1980-03-05#, theResult.Contact.Celebration(myCustomer.ClassPersonMgnt.CelebrationType.Birthday))
        Assert.Equal({"alice@martin.example"}, theResult.Contact.Emails.Values.Select(Function(m) m.anEmail))
        Assert.Equal({"+33 1 23 45 67 89"}, theResult.Contact.Phones.Values.Select(Function(p) p.aPhone).Distinct)
        Dim theStreet = theResult.Contact.Streets.Values.Single
        Assert.Equal({"12 rue Haute", "75001", "PARIS", "FRANCE"}, {theStreet.Street, theStreet.Zipcode, theStreet.City, theStreet.Country})

        theIds.Clear()
        For i As Integer = 1 To 2
            Dim theCard As New myCustomer.CompanyDialog(0)
            Assert.True(NewCompany().PushToWindow(theCard, True))
            Dim theSaved As New myCustomer.ClassCompanyView()
            Assert.True(theSaved.SetFromWindow(theCard))
            Assert.True(theBook.theCompanies.Import(theSaved))
            theIds.Add(theSaved.Id.ToString)
        Next
        theFile = theDir & "companies.vcf"
        theBook.theCompanies.SaveVCardNodes(theIds, theFile)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(File.ReadAllText(theFile), "BEGIN:VCARD").Count)
        Dim theCompanyCard As New myCustomer.CompanyDialog(0)
        Assert.True(New myCustomer.ClassCompanyView().PushToWindow(theCompanyCard, True))
        Answer(Sub() Handle(theCompanyCard, "ButtonImportVCard_Click"), FileAnswer(theFile))
        AssertCompany(theCompanyCard)
    End Sub

    ''' <summary>The items of the Outlook stand-in's contacts folder.</summary>
    Private Shared Function OutlookItems() As List(Of Microsoft.Office.Interop.Outlook.ContactItem)
        Return New Microsoft.Office.Interop.Outlook.Application().Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderContacts).Items.ToList
    End Function

    ''' <summary>Answers the Outlook import window with its first contact.</summary>
    Private Shared Sub ChooseFirstOutlookContact(theForm As Form)
        CType(theForm.Controls.Find("ListOutlookContact", True).Single, ListView).Items(0).Selected = True
        CType(theForm.AcceptButton, Button).PerformClick()
    End Sub

    ''' <summary>Clicks the button named theName of a window.</summary>
    Private Shared Sub Click(theForm As Form, theName As String)
        CType(theForm.Controls.Find(theName, True).Single, Button).PerformClick()
    End Sub

    <Fact>
    Public Sub A_contact_card_exported_to_Outlook_is_imported_into_a_card_and_synchronized_both_ways()
        Dim theContact As myCustomer.ClassContactView = NewContact()
        theContact.Contact.Celebration = New Dictionary(Of myCustomer.ClassPersonMgnt.CelebrationType, Date) From {{myCustomer.ClassPersonMgnt.CelebrationType.Birthday, #1980-03-05#}}
        Dim theCard As New myCustomer.ContactDialog(0)
        Assert.True(theContact.PushToWindow(theCard, True))
        Answer(Sub() Handle(theCard, "OutlookLinkedExport_Click"), Sub(f) Click(f, "No_Button"))
        Dim theItem As Microsoft.Office.Interop.Outlook.ContactItem = OutlookItems.Single
        Assert.Equal({"Alice", "MARTIN", "North Tools", "alice@martin.example"}, {theItem.FirstName, theItem.LastName, theItem.CompanyName, theItem.Email1Address})

        ' The import links the card to the Outlook contact it copies.
        Dim theOther As New myCustomer.ContactDialog(0)
        Assert.True(New myCustomer.ClassContactView().PushToWindow(theOther, True))
        Answer(Sub() Handle(theOther, "OutlookLinkedImport_Click"), AddressOf ChooseFirstOutlookContact)
        Dim theResult As New myCustomer.ClassContactView()
        Assert.True(theResult.SetFromWindow(theOther))
        Assert.Equal(theItem.EntryID, theResult.OutlookEntryID)
        Assert.Equal({"Alice", "MARTIN", "Met at the fair", "North Tools", "Buyer"}, {theResult.Contact.firstName, theResult.Contact.lastName, theResult.Contact.Notes, theResult.Professional.CompanyName, theResult.Professional.jobTitle})
        Assert.Equal({"alice@martin.example"}, theResult.Contact.Emails.Values.Select(Function(m) m.anEmail))
        Assert.Equal({"+33 1 23 45 67 89"}, theResult.Contact.Phones.Values.Select(Function(p) p.aPhone))
        Assert.Equal(#1980-03-05#, theResult.Contact.Celebration(myCustomer.ClassPersonMgnt.CelebrationType.Birthday))

        ' Outlook changed later: the card takes its values.
        Threading.Thread.Sleep(20)
        theItem = OutlookItems.Single
        theItem.Body = "Moved to Lyon"
        theItem.Save()
        Handle(theOther, "OutlookLinkedSynchronize_Click")
        theResult = New myCustomer.ClassContactView()
        Assert.True(theResult.SetFromWindow(theOther))
        Assert.Equal("Moved to Lyon", theResult.Contact.Notes)
        Assert.Equal({"+33 1 23 45 67 89"}, theResult.Contact.Phones.Values.Select(Function(p) p.aPhone))
        Assert.Equal(#1980-03-05#, theResult.Contact.Celebration(myCustomer.ClassPersonMgnt.CelebrationType.Birthday))

        ' The card changed later: Outlook takes its values.
        Threading.Thread.Sleep(20)
        CType(theOther.Controls.Find("TextNotes", True).Single, TextBox).Text = "Back in Paris"
        Handle(theOther, "OutlookLinkedSynchronize_Click")
        Assert.Equal("Back in Paris", OutlookItems.Single.Body)
    End Sub

    <Fact>
    Public Sub A_company_card_exported_to_Outlook_is_imported_into_a_card_and_synchronized_both_ways()
        Dim theCard As New myCustomer.CompanyDialog(0)
        Assert.True(NewCompany().PushToWindow(theCard, True))
        Answer(Sub() Handle(theCard, "OutlookLinkedExport_Click"), Sub(f) Click(f, "No_Button"))
        Dim theItem As Microsoft.Office.Interop.Outlook.ContactItem = OutlookItems.Single
        Assert.Equal({"NORTH TOOLS", "contact@north.example"}, {theItem.LastName.ToUpperInvariant, theItem.Email1Address})

        Dim theOther As New myCustomer.CompanyDialog(0)
        Assert.True(New myCustomer.ClassCompanyView().PushToWindow(theOther, True))
        Answer(Sub() Handle(theOther, "OutlookLinkedImport_Click"), AddressOf ChooseFirstOutlookContact)
        Dim theResult As New myCustomer.ClassCompanyView()
        Assert.True(theResult.SetFromWindow(theOther))
        Assert.Equal(theItem.EntryID, theResult.OutlookEntryID)
        Assert.Equal({"NORTH TOOLS", "Pays at 30 days", "contact@north.example"}, {theResult.companyName.ToUpperInvariant, theResult.Notes, theResult.Email})
        Assert.Equal({"+33 4 00 00 00 01"}, theResult.Phones.Values.Select(Function(p) p.aPhone))

        Threading.Thread.Sleep(20)
        theItem = OutlookItems.Single
        theItem.Body = "Pays at 60 days"
        theItem.Save()
        Handle(theOther, "OutlookLinkedSynchronize_Click")
        theResult = New myCustomer.ClassCompanyView()
        Assert.True(theResult.SetFromWindow(theOther))
        Assert.Equal({"Pays at 60 days", "contact@north.example"}, {theResult.Notes, theResult.Email})
        Assert.Equal({"+33 4 00 00 00 01"}, theResult.Phones.Values.Select(Function(p) p.aPhone))

        Threading.Thread.Sleep(20)
        CType(theOther.Controls.Find("TextNotes", True).Single, TextBox).Text = "Pays at once"
        Handle(theOther, "OutlookLinkedSynchronize_Click")
        Assert.Equal("Pays at once", OutlookItems.Single.Body)
    End Sub

    <Fact>
    Public Sub The_contact_statistics_chart_keeps_and_paints_a_slice_per_title()
        Dim theBook As New myCustomer.AddressBookManager(theDir & "Backup", 2, True, False, False)
        Assert.True(theBook.SetDatabaseDirectory(theDir, Nothing, Nothing, Nothing, True, False, False, False))
        For Each theTitle As String In {"Mrs", "Mrs", "Mr"}
            Dim theContact As myCustomer.ClassContactView = NewContact()
            theContact.Contact.Title = theTitle
            Assert.True(theBook.theContacts.Import(theContact))
        Next
        Dim theValues As Double() = Nothing
        Dim theLegend As String() = Nothing
        Dim theColors As New HashSet(Of Integer)
        Answer(Sub() theBook.theContacts.DisplayMetrics(),
               Sub(f)
                   Dim theChart = CType(f.Controls.Find("ChartDataContact", True).Single, System.Windows.Forms.DataVisualization.Charting.Chart)
                   theValues = theChart.Series(0).Points.Select(Function(p) p.YValues(0)).ToArray
                   theLegend = theChart.Legends(0).CustomItems.Select(Function(i) i.Name).ToArray
                   Using theImage As New Drawing.Bitmap(theChart.Width, theChart.Height)
                       theChart.DrawToBitmap(theImage, New Drawing.Rectangle(0, 0, theChart.Width, theChart.Height))
                       For x As Integer = 0 To theImage.Width - 1 Step 2
                           For y As Integer = 0 To theImage.Height - 1 Step 2
                               theColors.Add(theImage.GetPixel(x, y).ToArgb)
                           Next
                       Next
                       theColors.IntersectWith(theChart.Series(0).Points.Select(Function(p) p.Color.ToArgb))
                   End Using
                   f.Close()
               End Sub)
        Assert.Equal({66.7, 33.3}, theValues)
        Assert.Equal({"Mrs 66.7%", "Mr 33.3%"}, theLegend)
        Assert.Equal(2, theColors.Count)
    End Sub

End Class
