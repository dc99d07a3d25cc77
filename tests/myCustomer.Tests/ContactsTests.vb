''' <summary>
''' The jobs of the Contacts page and of the contact card (jobs.md B01-B30), run from the program's start
''' on a book that each test makes, through the main window's and the card's own handlers.
''' </summary>
Public Class ContactsTests
    Implements IDisposable

    ' Each test ends on the harness's checks: no error recorded, no window left unanswered.
    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    <Fact>
    Public Sub B04_AddContactFromTheMainWindow()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Harness.Answer(Of ContactDialog)(Sub(d)
                                             d.TextLastname.Text = "Martin"
                                             d.TextFirstname.Text = "Anne"
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.ToolContactAdd.PerformClick()
        Assert.Equal(1, theMain.DataGridContact.Rows.Count)
        Assert.Equal("MARTIN", theMain.DataGridContact.Rows(0).Cells(0).Value)
        Dim theFile As New Xml.XmlDocument
        theFile.Load(theBook & "Contact.xml")
        Assert.Equal("Anne", theFile.SelectSingleNode("/Root/Contacts/Contact/Contact[Lastname='MARTIN']/Firstname").InnerText)
    End Sub

End Class
