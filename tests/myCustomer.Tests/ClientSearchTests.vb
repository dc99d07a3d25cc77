''' <summary>
''' The network client window on the contact server and book of the server tests (their
''' server, book and client window): a search that finds nothing, a second book opened.
''' </summary>
Public Class ClientSearchTests
    Implements IDisposable

    Private ReadOnly theServer As New ServerTests()

    Public Sub Dispose() Implements IDisposable.Dispose
        theServer.Dispose()
    End Sub

    ' Opens the book theName of the window's list as its user does: its page shown, the book
    ' selected and double-clicked.
    Private Shared Sub OpenBook(theClient As AddressBookClient, theName As String)
        theClient.ToolMainCommandDB.PerformClick()
        theClient.ListViewRemoteDB.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = theName).Selected = True
        Harness.Run(theClient.ListViewRemoteDB, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
    End Sub

    <Fact>
    Public Sub SearchFindingNothingShowsTheNotFoundMessage()
        Using theClient As AddressBookClient = theServer.ShowClient()
            OpenBook(theClient, "book")
            theClient.ListViewRemoteCategories.Items(0).Checked = True
            Harness.AnswerText("Nobody")
            Dim theMessage As Func(Of String) = Harness.Press("OK_Button")
            theClient.ButtonRemoteRecordSearch.PerformClick()
            Assert.Equal("No record found on the server.", theMessage())
        End Using
    End Sub

    <Fact>
    Public Sub SecondBookOpenedListsItsOwnCategories()
        Using theClient As AddressBookClient = theServer.ShowClient()
            Dim otherBook As New AddressBookManager(Nothing, 0, False, False, False)
            Assert.True(otherBook.SetDatabaseDirectory(theServer.rootFolder & "other" & Path.DirectorySeparatorChar, Nothing, Nothing, Nothing, True, False, False, False))
            Assert.True(otherBook.SetCategories("Contact", New List(Of String) From {"Suppliers"}))
            Assert.True(otherBook.SaveDB())
            theClient.ToolMainCommandAccess.PerformClick()
            theClient.ButtonCheckServer.PerformClick()
            OpenBook(theClient, "book")
            OpenBook(theClient, "other")
            Assert.Equal({"Suppliers"}, theClient.ListViewRemoteCategories.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        End Using
    End Sub

End Class
