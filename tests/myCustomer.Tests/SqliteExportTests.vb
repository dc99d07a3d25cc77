''' <summary>
''' The program's SQLite export: the contacts and the companies of the open book go to a new
''' SQLite file, made from the schema scripts of My.Resources, through the main menu's item.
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

    <Fact>
    Public Sub TheContactsOfTheCategoriesChosenAndTheCompaniesGoToTheSQLiteFile()
        Dim theBook As String = Harness.NewBook()
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France;Friends", "26000;Valence;Drome;France;Family", "38000;Grenoble;Isere;France;Friends")
        Harness.AddCompanies(theBook, "Acme", "Bolt")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Harness.Answer(Of AddressBookProperties)(Sub(p)
                                                     p.TextContactCategory.Text = "Friends;Family"
                                                     p.ButtonOK.PerformClick()
                                                 End Sub)
        theMain.BaseMenuItemProperties.PerformClick()
        theMain.ToolButtonContact.PerformClick()

        ' From the Contacts page: the contacts of the categories left checked.
        Dim theFile As String = theBook & "contacts.db"
        Harness.AnswerChecks(theUnchecked:={"Family"})
        Harness.AnswerFile(theFile)
        Dim theText As Func(Of String) = Harness.Press("OK_Button")
        theMain.BaseMenuItemExportSQLite.PerformClick()
        Assert.EndsWith("2", theText())
        Assert.Equal({"101;Ann;Lee101", "103;Ann;Lee103"}, Rows(theFile, "SELECT contactid, firstname, lastname FROM TableContact ORDER BY contactid"))
        Assert.Equal({"101;04 75 12 34 1", "103;04 75 12 34 3"}, Rows(theFile, "SELECT contactid, phone FROM VuePhone ORDER BY id"))
        Assert.Equal({"101;AUBENAS", "103;GRENOBLE"}, Rows(theFile, "SELECT contactid, city FROM VueStreet ORDER BY id"))

        ' From the Companies page, no category checked: every company.
        theMain.ToolButtonCompany.PerformClick()
        theFile = theBook & "companies.db"
        Harness.AnswerChecks(uncheckOthers:=True)
        Harness.AnswerFile(theFile)
        theText = Harness.Press("OK_Button")
        theMain.BaseMenuItemExportSQLite.PerformClick()
        Assert.EndsWith("2", theText())
        Assert.Equal({"Acme", "Bolt"}, Rows(theFile, "SELECT companyname FROM TableCompany ORDER BY companyname"))
    End Sub

End Class
