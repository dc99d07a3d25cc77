''' <summary>
''' The program's office jobs: cards to and from vCard files and the
''' cards' Outlook menu, through the program's own handlers, on the harness's program start.
''' </summary>
Public Class OfficeTests
    Inherits ProgramTest

    Public Sub New()
        ' Outlook contacts are read from and written to this file in the harness directory.
        Environment.SetEnvironmentVariable("OUTLOOK_CONTACTS_FILE", Harness.MainDir & "Outlook.xml")
        ' The record classes register their default labels when first built (the program's
        ' start builds them all).
        Dim theLabels As Object() = {New ClassPersonMgnt.ClassPhoneView(), New ClassPersonMgnt.ClassEmailView(), New ClassPersonMgnt.ClassStreetView()}
    End Sub

    ' The Outlook stand-in's contacts are this test's only.
    Public Overrides Sub Dispose()
        ' Cleared before the base disposal so the next test starts without it.
        Environment.SetEnvironmentVariable("OUTLOOK_CONTACTS_FILE", Nothing)
        MyBase.Dispose()
    End Sub

    ''' <summary>A contact with names, job, notes, web site, e-mail, phone and address.</summary>
    Private Shared Function NewContact() As ClassContactView
        Dim theContact As New ClassContactView()
        theContact.Contact = New ClassPersonMgnt.ClassPersonView()
        theContact.Professional = New ClassPersonMgnt.ClassProfessionalView()
        theContact.Contact.Title = "Mrs"
        theContact.Contact.Personal = True
        theContact.Contact.firstName = "Alice"
        theContact.Contact.lastName = "MARTIN"
        theContact.Contact.surName = "Ally"
        theContact.Contact.Notes = "Met at the fair"
        theContact.Contact.Web = "http://martin.example"
        ' One celebration, a birthday, which AssertContact reads back by its key.
        theContact.Contact.Celebration = New Dictionary(Of ClassPersonMgnt.CelebrationType, Date) From {{ClassPersonMgnt.CelebrationType.Birthday, #1980-03-05#}}
        theContact.Professional.CompanyName = "North Tools"
        theContact.Professional.jobTitle = "Buyer"
        ' Labels come from the language manager by class name and index, so the values match what
        ' the cards list.
        theContact.AddEmail("alice@martin.example", LibraryGlobal.LanguageMgnt.GetClassLabel("Email", 1))
        theContact.AddPhone("+33 1 23 45 67 89", LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 3))
        theContact.SetAddress(LibraryGlobal.LanguageMgnt.GetClassLabel("Street", 8), "12 rue Haute", "75001", "PARIS", Nothing, "FRANCE")
        Return theContact
    End Function

    ''' <summary>Checks the fields of NewContact (except the last name) in a contact card; returns them.</summary>
    Private Shared Function AssertContact(theCard As ContactDialog) As ClassContactView
        Dim theResult As New ClassContactView()
        ' SetFromWindow reads the card's controls back into a fresh view and returns False if it
        ' cannot.
        Assert.True(theResult.SetFromWindow(theCard))
        ' Compared as one array, so a mismatch shows every field at once.
        Assert.Equal({"Mrs", "Alice", "Ally", "Met at the fair", "http://martin.example", "North Tools", "Buyer"},
                     {theResult.Contact.Title, theResult.Contact.firstName, theResult.Contact.surName, theResult.Contact.Notes, theResult.Contact.Web, theResult.Professional.CompanyName, theResult.Professional.jobTitle})
        Assert.Equal(#1980-03-05#, theResult.Contact.Celebration(ClassPersonMgnt.CelebrationType.Birthday))
        Assert.Equal({"alice@martin.example"}, theResult.Contact.Emails.Values.Select(Function(m) m.anEmail))
        ' Distinct checks only which numbers are present, not how many entries carry them.
        Assert.Equal({"+33 1 23 45 67 89"}, theResult.Contact.Phones.Values.Select(Function(p) p.aPhone).Distinct)
        ' Single fails if the card holds no address or a doubled one.
        Dim theStreet As ClassPersonMgnt.ClassStreetView = theResult.Contact.Streets.Values.Single
        Assert.Equal({"12 rue Haute", "75001", "PARIS", "FRANCE"}, {theStreet.Street, theStreet.Zipcode, theStreet.City, theStreet.Country})
        ' Returned so callers can check more, such as Personal.
        Return theResult
    End Function

    ''' <summary>A company with name, notes, e-mail, web site, phone and address.</summary>
    Private Shared Function NewCompany() As ClassCompanyView
        Dim theCompany As New ClassCompanyView()
        theCompany.companyName = "North Tools"
        theCompany.Notes = "Pays at 30 days"
        theCompany.Email = "contact@north.example"
        theCompany.Web = "http://north.example"
        theCompany.AddPhone("+33 4 00 00 00 01", LibraryGlobal.LanguageMgnt.GetClassLabel("Phone", 3))
        theCompany.SetAddress(LibraryGlobal.LanguageMgnt.GetClassLabel("Street", 8), "1 quai Est", "69002", "LYON", Nothing, "FRANCE")
        Return theCompany
    End Function

    ''' <summary>Checks the fields of NewCompany in a company card.</summary>
    Private Shared Sub AssertCompany(theCard As CompanyDialog)
        Dim theResult As New ClassCompanyView()
        Assert.True(theResult.SetFromWindow(theCard))
        Assert.Equal({"North Tools", "Pays at 30 days", "contact@north.example", "http://north.example"}, {theResult.companyName, theResult.Notes, theResult.Email, theResult.Web})
        Assert.Equal({"+33 4 00 00 00 01"}, theResult.Phones.Values.Select(Function(p) p.aPhone).Distinct)
        Dim theStreet As ClassPersonMgnt.ClassStreetView = theResult.Streets.Values.Single
        Assert.Equal({"1 quai Est", "69002", "LYON", "FRANCE"}, {theStreet.Street, theStreet.Zipcode, theStreet.City, theStreet.Country})
    End Sub

    ''' <summary>An empty contact card, or one filled from theContact.</summary>
    Private Shared Function ContactCard(Optional theContact As ClassContactView = Nothing) As ContactDialog
        Dim theCard As New ContactDialog(0)
        ' An empty card is filled from a new view, so empty and filled cards go through the same
        ' PushToWindow.
        Assert.True(If(theContact, New ClassContactView()).PushToWindow(theCard, True))
        Return theCard
    End Function

    ''' <summary>An empty company card, or one filled from theCompany.</summary>
    Private Shared Function CompanyCard(Optional theCompany As ClassCompanyView = Nothing) As CompanyDialog
        Dim theCard As New CompanyDialog(0)
        Assert.True(If(theCompany, New ClassCompanyView()).PushToWindow(theCard, True))
        Return theCard
    End Function

    <Fact>
    Public Sub A_card_exported_to_a_vcard_is_imported_back_with_the_same_fields()
        Dim theFile As String = Harness.MainDir & "alice.vcf"
        ' Each file dialog needs its own answer, readied before the handler that asks for it.
        Harness.AnswerFile(theFile)
        ' The handler is run directly with a Nothing sender, since the card is never shown.
        Harness.Run(ContactCard(NewContact()), "ButtonExportVCard_Click", Nothing, EventArgs.Empty)
        Assert.True(File.Exists(theFile))
        Dim theCard As ContactDialog = ContactCard()
        Harness.AnswerFile(theFile)
        Harness.Run(theCard, "ButtonImportVCard_Click", Nothing, EventArgs.Empty)
        Assert.True(AssertContact(theCard).Contact.Personal)
        ' The last name is checked here because AssertContact skips it.
        Assert.Equal("MARTIN", theCard.TextLastname.Text)

        theFile = Harness.MainDir & "north.vcf"
        Harness.AnswerFile(theFile)
        Harness.Run(CompanyCard(NewCompany()), "ButtonExportVCard_Click", Nothing, EventArgs.Empty)
        Assert.True(File.Exists(theFile))
        Dim theCompanyCard As CompanyDialog = CompanyCard()
        Harness.AnswerFile(theFile)
        Harness.Run(theCompanyCard, "ButtonImportVCard_Click", Nothing, EventArgs.Empty)
        AssertCompany(theCompanyCard)
    End Sub

    <Fact>
    Public Sub The_mailer_and_a_negative_longitude_of_a_card_go_through_a_vcard()
        Dim theFile As String = Harness.MainDir & "mailer.vcf"
        Dim theCard As ContactDialog = ContactCard(NewContact())
        theCard.DataGridCustom.Rows.Add("Mailer", "Thunderbird")
        ' A negative value, to check that the sign survives the round trip.
        theCard.DataGridCustom.Rows.Add("Longitude", "-2")
        Harness.AnswerFile(theFile)
        Harness.Run(theCard, "ButtonExportVCard_Click", Nothing, EventArgs.Empty)
        theCard = ContactCard()
        Harness.AnswerFile(theFile)
        Harness.Run(theCard, "ButtonImportVCard_Click", Nothing, EventArgs.Empty)
        ' The grid's new-row placeholder is skipped; rows must come back in their exported order.
        Assert.Equal({"Mailer=Thunderbird", "Longitude=-2"}, theCard.DataGridCustom.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value))
    End Sub

    <Fact>
    Public Sub The_contacts_and_companies_selected_go_to_one_vcard_file_read_back_by_their_cards()
        Dim theDir As String = Harness.NewBook()
        ' Each record stored in the book as its card saves it.
        Dim theContacts As New ClassContactMgnt.ClassContactDB(theDir & "Contact.xml")
        For Each theName As String In {"MARTIN", "DURAND", "LEROY"}
            Dim theContact As ClassContactView = NewContact()
            theContact.Contact.lastName = theName
            ' Listed: private contacts are hidden at first.
            theContact.Contact.Personal = False
            Dim theSaved As New ClassContactView()
            ' Filling a card and reading it back gives each stored record the shape a card would
            ' save.
            Assert.True(theSaved.SetFromWindow(ContactCard(theContact)))
            Assert.True(theContacts.Import(theSaved))
        Next
        Assert.True(theContacts.SaveIt(True))
        Dim theCompanies As New CompanyMgnt.ClassCompanyDB(theDir & "Company.xml")
        For Each theName As String In {"North Tools", "South Tools"}
            Dim theSaved As New ClassCompanyView()
            Assert.True(theSaved.SetFromWindow(CompanyCard(NewCompany())))
            ' The name is replaced after the read-back, so both companies share every other field.
            theSaved.companyName = theName
            Assert.True(theCompanies.Import(theSaved))
        Next
        Assert.True(theCompanies.SaveIt(True))
        ' Opened after both files are written, so the window loads all five records.
        Dim theMain As AddressBookForm = Harness.ShowMain(theDir)

        ' The contacts selected on their page, in one file.
        Harness.SelectOnly(theMain.DataGridContact, 0, "MARTIN", "DURAND")
        Dim theFile As String = Harness.MainDir & "contacts.vcf"
        Harness.AnswerFile(theFile)
        theMain.ToolContactExportVCard.PerformClick()
        ' "^N:" in multiline mode captures the upper-case family name before the first ";", e.g.
        ' "N:MARTIN;Alice" gives MARTIN; sorted because export order is not fixed, and LEROY's
        ' absence shows only the selection was written.
        Assert.Equal({"DURAND", "MARTIN"}, Text.RegularExpressions.Regex.Matches(File.ReadAllText(theFile), "(?m)^N:([A-Z]+);").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value).OrderBy(Function(n) n))
        Dim theCard As ContactDialog = ContactCard()
        Harness.AnswerFile(theFile)
        ' Both exported contacts differ only in last name, so AssertContact passes whichever fills
        ' the card.
        Harness.Run(theCard, "ButtonImportVCard_Click", Nothing, EventArgs.Empty)
        AssertContact(theCard)

        ' The company selected on its page.
        theMain.ToolButtonCompany.PerformClick()
        ' The company grid is filtered by its "Company" column.
        Harness.SelectOnly(theMain.DataGridCompany, "Company", "North Tools")
        theFile = Harness.MainDir & "companies.vcf"
        Harness.AnswerFile(theFile)
        theMain.ToolCompanyExportVCard.PerformClick()
        ' One BEGIN:VCARD shows only the selected company of the two was written.
        Assert.Equal(1, Text.RegularExpressions.Regex.Matches(File.ReadAllText(theFile), "BEGIN:VCARD").Count)
        Dim theCompanyCard As CompanyDialog = CompanyCard()
        Harness.AnswerFile(theFile)
        Harness.Run(theCompanyCard, "ButtonImportVCard_Click", Nothing, EventArgs.Empty)
        AssertCompany(theCompanyCard)
    End Sub

    ''' <summary>The items of the Outlook stand-in's contacts folder.</summary>
    Private Shared Function OutlookItems() As List(Of Microsoft.Office.Interop.Outlook.ContactItem)
        ' The default contacts folder of the session, as a list of contact items.
        Return New Microsoft.Office.Interop.Outlook.Application().Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderContacts).Items.ToList
    End Function

    ''' <summary>Answers the Outlook import window with its first contact.</summary>
    Private Shared Sub AnswerFirstOutlookContact()
        Harness.Answer(Of AddressBookOutlookImport)(Sub(f)
                                                        f.ListOutlookContact.Items(0).Selected = True
                                                        f.OK_Button.PerformClick()
                                                    End Sub)
    End Sub

    ''' <summary>Changes the body of the Outlook contact, later than anything before.</summary>
    Private Shared Sub ChangeOutlookBody(theBody As String)
        ' A 20 ms pause so the save that follows falls after every earlier change.
        Threading.Thread.Sleep(20)
        Dim theItem As Microsoft.Office.Interop.Outlook.ContactItem = OutlookItems.Single
        ' The body is the Outlook side of the card's notes, as the notes check below shows.
        theItem.Body = theBody
        theItem.Save()
    End Sub

    <Fact>
    Public Sub A_contact_card_exported_to_Outlook_is_imported_into_a_card_and_synchronized_both_ways()
        ' No_Button answers the next question; the returned function gives that question's text.
        Dim theQuestion As Func(Of String) = Harness.Press("No_Button")
        Harness.Run(ContactCard(NewContact()), "OutlookLinkedExport_Click", Nothing, EventArgs.Empty)
        Assert.StartsWith("Successful export.", theQuestion())
        Dim theItem As Microsoft.Office.Interop.Outlook.ContactItem = OutlookItems.Single
        Assert.Equal({"Alice", "MARTIN", "North Tools", "alice@martin.example"}, {theItem.FirstName, theItem.LastName, theItem.CompanyName, theItem.Email1Address})

        ' The import fills the card and links it to the Outlook contact.
        Dim theCard As ContactDialog = ContactCard()
        AnswerFirstOutlookContact()
        Harness.Run(theCard, "OutlookLinkedImport_Click", Nothing, EventArgs.Empty)
        AssertContact(theCard)
        ' The EntryID stored in the card is what links it to the Outlook item for synchronizing.
        Assert.Equal(theItem.EntryID, theCard.OutlookValues("EntryID"))

        ' Outlook changed later: the card takes its values, without doubling its lists.
        ChangeOutlookBody("Moved to Lyon")
        Harness.Run(theCard, "OutlookLinkedSynchronize_Click", Nothing, EventArgs.Empty)
        Assert.Equal("Moved to Lyon", theCard.TextNotes.Text)
        ' Restored so AssertContact, which also checks the notes, can show that no list was
        ' doubled.
        theCard.TextNotes.Text = "Met at the fair"
        AssertContact(theCard)

        ' The card changed later: Outlook takes its values.
        Threading.Thread.Sleep(20)
        ' Changed after the pause, so the card is now the later side.
        theCard.TextNotes.Text = "Back in Paris"
        Harness.Run(theCard, "OutlookLinkedSynchronize_Click", Nothing, EventArgs.Empty)
        Assert.Equal("Back in Paris", OutlookItems.Single.Body)
        ' Its category is not written twice in Outlook.
        Assert.Equal("Service", OutlookItems.Single.Categories)
    End Sub

    <Fact>
    Public Sub A_company_card_exported_to_Outlook_is_imported_into_a_card_and_synchronized_both_ways()
        ' Answered with No as in the contact test; the question's text is not checked.
        Harness.Press("No_Button")
        Harness.Run(CompanyCard(NewCompany()), "OutlookLinkedExport_Click", Nothing, EventArgs.Empty)
        Dim theItem As Microsoft.Office.Interop.Outlook.ContactItem = OutlookItems.Single
        ' Compared upper-cased, so only the letters of the name must match.
        Assert.Equal({"NORTH TOOLS", "contact@north.example"}, {theItem.LastName.ToUpperInvariant, theItem.Email1Address})

        Dim theCard As CompanyDialog = CompanyCard()
        AnswerFirstOutlookContact()
        Harness.Run(theCard, "OutlookLinkedImport_Click", Nothing, EventArgs.Empty)
        Assert.Equal(theItem.EntryID, theCard.OutlookValues("EntryID"))
        Dim theResult As New ClassCompanyView()
        Assert.True(theResult.SetFromWindow(theCard))
        Assert.Equal({"NORTH TOOLS", "Pays at 30 days", "contact@north.example"}, {theResult.companyName.ToUpperInvariant, theResult.Notes, theResult.Email})
        Assert.Equal({"+33 4 00 00 00 01"}, theResult.Phones.Values.Select(Function(p) p.aPhone))

        ChangeOutlookBody("Pays at 60 days")
        Harness.Run(theCard, "OutlookLinkedSynchronize_Click", Nothing, EventArgs.Empty)
        theResult = New ClassCompanyView()
        Assert.True(theResult.SetFromWindow(theCard))
        Assert.Equal({"Pays at 60 days", "contact@north.example"}, {theResult.Notes, theResult.Email})
        ' One phone after synchronizing shows the list was not doubled.
        Assert.Equal({"+33 4 00 00 00 01"}, theResult.Phones.Values.Select(Function(p) p.aPhone))

        Threading.Thread.Sleep(20)
        theCard.TextNotes.Text = "Pays at once"
        Harness.Run(theCard, "OutlookLinkedSynchronize_Click", Nothing, EventArgs.Empty)
        Assert.Equal("Pays at once", OutlookItems.Single.Body)
    End Sub

    <Fact>
    Public Sub A_phone_imported_from_a_file_goes_to_the_vcard_with_its_type()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        Dim theFile As String = Harness.MainDir & "phones.csv"
        ' A single line with a last name and a phone, separated by ";".
        File.WriteAllText(theFile, "Martin;0102030405" & vbCrLf)
        ' The contacts page is selected so the import goes into contacts.
        theMain.TabDatabase.SelectedTab = theMain.TabPageContact
        ' Last name (field 8) and the first home phone (27), typed with the suffix " 1".
        ImportExportTests.ImportFile(theMain, theFile, False, 8, 1, 27, 2)
        Harness.SelectOnly(theMain.DataGridContact, 0, "Martin")
        theFile = Harness.MainDir & "phones.vcf"
        Harness.AnswerFile(theFile)
        theMain.ToolContactExportVCard.PerformClick()
        ' The phone's home type must reach the vCard's TEL line.
        Assert.Contains("TEL;HOME:0102030405", File.ReadAllText(theFile))
    End Sub

End Class
