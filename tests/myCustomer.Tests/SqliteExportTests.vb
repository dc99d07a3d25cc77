''' <summary>
''' The program's SQLite export (I06): the contacts and the companies of a book that the test makes
''' go to a new SQLite file through ExportSQLite and the schema scripts of My.Resources.
''' </summary>
Public Class SqliteExportTests
    Inherits ProgramTest

    ''' <summary>The rows of a query, each value as text joined by ";".</summary>
    Private Shared Function Rows(theDBfile As String, theSQL As String) As List(Of String)
        Dim theRows As New List(Of String)
        Using theConnection As New System.Data.SQLite.SQLiteConnection("Data Source=" & theDBfile)
            theConnection.Open()
            Using theReader = New System.Data.SQLite.SQLiteCommand(theSQL, theConnection).ExecuteReader()
                While theReader.Read()
                    theRows.Add(String.Join(";", Enumerable.Range(0, theReader.FieldCount).Select(Function(c) theReader(c).ToString())))
                End While
            End Using
        End Using
        Return theRows
    End Function

    Private Shared Function Phone(theNumber As String, theType As String) As myCustomer.ClassPersonMgnt.ClassPhoneView
        Return New myCustomer.ClassPersonMgnt.ClassPhoneView() With {.aPhone = theNumber, .aType = theType}
    End Function

    <Fact>
    Public Sub ExportSQLite_writes_the_contacts_of_a_book()
        Dim theContacts As New myCustomer.ClassContactMgnt.ClassContactDB(Path.Combine(Harness.MainDir, "Contact.xml"))
        For Each person In {(101L, "Ann", "Lee", "555-1"), (102L, "Bob", "Moe", "555-2"), (103L, "Cy", "Roe", "555-3")}
            Dim theContact As New myCustomer.ClassContactView() With {.Id = person.Item1}
            theContact.Contact = New myCustomer.ClassPersonMgnt.ClassPersonView(person.Item1) With {.firstName = person.Item2, .lastName = person.Item3}
            theContact.Contact.Phones = New Dictionary(Of Integer, myCustomer.ClassPersonMgnt.ClassPhoneView) From {{1, Phone(person.Item4, "home")}}
            theContact.Contact.Emails = New Dictionary(Of Integer, myCustomer.ClassPersonMgnt.ClassEmailView) From {
                {1, New myCustomer.ClassPersonMgnt.ClassEmailView() With {.anEmail = LCase(person.Item2) & "@example.org", .aType = "work"}}}
            If person.Item1 <> 102 Then
                theContact.Professional = New myCustomer.ClassPersonMgnt.ClassProfessionalView() With {.jobTitle = "Clerk " & person.Item2, .CompanyName = "Acme"}
            End If
            Assert.True(theContacts.Import(theContact))
        Next
        Dim theDBfile As String = Path.Combine(Harness.MainDir, "contacts.db")

        Assert.Equal(3, theContacts.ExportSQLite(theDBfile, Nothing, False))

        Assert.Equal({"101;Ann;Lee;1;1", "102;Bob;Moe;0;2", "103;Cy;Roe;2;3"},
                     Rows(theDBfile, "SELECT contactid, firstname, lastname, professionalid, commonid FROM TableContact ORDER BY contactid"))
        Assert.Equal({"1;Clerk Ann;Acme", "2;Clerk Cy;Acme"}, Rows(theDBfile, "SELECT professionalid, job, companyname FROM VueProfessional ORDER BY professionalid"))
        Assert.Equal({"1;101;555-1;home", "2;102;555-2;home", "3;103;555-3;home"}, Rows(theDBfile, "SELECT * FROM VuePhone ORDER BY id"))
        Assert.Equal({"1;101;ann@example.org;work", "2;102;bob@example.org;work", "3;103;cy@example.org;work"}, Rows(theDBfile, "SELECT * FROM VueEmail ORDER BY id"))
    End Sub

    <Fact>
    Public Sub ExportSQLite_writes_the_companies_of_a_book()
        Dim theCompanies As New myCustomer.CompanyMgnt.ClassCompanyDB(Path.Combine(Harness.MainDir, "Company.xml"))
        For Each company In {(201L, "Acme"), (202L, "Bolt")}
            Dim theCompany As New myCustomer.ClassCompanyView(company.Item1) With {.companyName = company.Item2, .Email = "info@" & LCase(company.Item2) & ".example.org"}
            theCompany.Phones = New Dictionary(Of Integer, myCustomer.ClassPersonMgnt.ClassPhoneView) From {{1, Phone("01-" & company.Item1, "office")}, {2, Phone("02-" & company.Item1, "fax")}}
            theCompany.Streets = New Dictionary(Of String, myCustomer.ClassPersonMgnt.ClassStreetView) From {
                {"Office", New myCustomer.ClassPersonMgnt.ClassStreetView() With {.Street = "1 Main St", .City = company.Item2 & "ville", .defaultStreet = True}}}
            Assert.True(theCompanies.Import(theCompany))
        Next
        Dim theDBfile As String = Path.Combine(Harness.MainDir, "companies.db")

        Assert.Equal(2, theCompanies.ExportSQLite(theDBfile, Nothing, False))

        Assert.Equal({"201;Acme;1", "202;Bolt;2"}, Rows(theDBfile, "SELECT companyid, companyname, commonid FROM TableCompany ORDER BY companyid"))
        Assert.Equal({"1;info@acme.example.org", "2;info@bolt.example.org"}, Rows(theDBfile, "SELECT commonid, emaildefault FROM VueCommon ORDER BY commonid"))
        Assert.Equal({"1;201;01-201;office", "2;201;02-201;fax", "3;202;01-202;office", "4;202;02-202;fax"}, Rows(theDBfile, "SELECT * FROM VuePhone ORDER BY id"))
        Assert.Equal({"201;Office;1;1 Main St;Acmeville", "202;Office;1;1 Main St;Boltville"}, Rows(theDBfile, "SELECT companyid, title, isdefault, street, city FROM VueStreet ORDER BY id"))
    End Sub

End Class
