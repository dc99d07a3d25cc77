''' <summary>
''' Labels read before anything of the session registered them: the network client's lists with no
''' book opened (its server runs apart, as the service does: here in a domain of its own).
''' </summary>
Public Class LabelTests
    Inherits ProgramTest

    <Fact>
    Public Sub NetworkClientListsRecordsWithNoBookOpened()
        ' A second AppDomain built from this domain's setup, so the server's shared fields and
        ' preferences stay apart from the client's while the same assemblies resolve.
        Dim theDomain As AppDomain = AppDomain.CreateDomain("server", Nothing, AppDomain.CurrentDomain.SetupInformation)
        ' StartServer is a shared callback with no arguments, so the root is handed across by
        ' name; it ends with a separator because StartServer appends "book" to it.
        theDomain.SetData("root", Harness.MainDir & "data" & Path.DirectorySeparatorChar)
        ' DoCallBack runs StartServer inside the server domain and returns once it has finished,
        ' by which time "port" has been published there.
        theDomain.DoCallBack(AddressOf StartServer)
        Try
            Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
            theMain.BaseMenuItemSearchNetwork.PerformClick()
            ' Single fails unless exactly one client form is open; Using closes it before the
            ' server stops.
            Using theClient As AddressBookClient = Application.OpenForms.OfType(Of AddressBookClient).Single
                theClient.TextServer.Text = "127.0.0.1"
                ' The port is read from the server domain, where StartServer stored it as an
                ' Integer.
                theClient.TextPort.Text = CStr(theDomain.GetData("port"))
                theClient.ButtonCheckServer.PerformClick()
                theClient.ListViewRemoteDB.Items(0).Selected = True
                ' A ListView has no PerformClick, so the protected double-click handler is raised
                ' through Harness.Run.
                Harness.Run(theClient.ListViewRemoteDB, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                theClient.ListViewRemoteCategories.Items(0).Checked = True
                theClient.ButtonRemoteRecordList.PerformClick()
                Assert.Equal({"Lovelace"}, Harness.Values(theClient.DataGridRemoteData, 0))
            End Using
        Finally
            ' StopServer must run in the server domain, because only there is theServer set; in
            ' this domain it stays Nothing.
            theDomain.DoCallBack(AddressOf StopServer)
            AppDomain.Unload(theDomain)
        End Try
    End Sub

    ''' <summary>
    ''' Each domain has its own copy: StartServer sets it and StopServer reads it, both in the
    ''' server domain.
    ''' </summary>
    Private Shared theServer As ContactServerMgnt.ContactServer

    ' In the server's domain: a book of one contact in category "Friends", the server on a free port.
    Private Shared Sub StartServer()
        Dim theRoot As String = CStr(AppDomain.CurrentDomain.GetData("root"))
        Dim theBook As New AddressBookManager(Nothing, 0, False, False, False)
        Assert.True(theBook.SetDatabaseDirectory(theRoot & "book" & Path.DirectorySeparatorChar, Nothing, Nothing, Nothing, True, False, False, False))
        Dim theContact As New ClassContactView()
        theContact.Contact = New ClassPersonMgnt.ClassPersonView() With {.firstName = "Ada", .lastName = "Lovelace"}
        theContact.theCategory.SetSelectedFromListString(New List(Of String) From {"Friends"})
        Assert.True(theBook.theContacts.Import(theContact) AndAlso theBook.theContacts.Save())
        Assert.True(theBook.SetCategories("Contact", New List(Of String) From {"Friends"}) AndAlso theBook.SaveDB())
        ' Preferences are kept under the test's data root from here on, so the port and
        ' certificate below go there.
        LibraryGlobal.PreferencesMgnt.ChangePrefsDirectory(theRoot)
        Environment.SetEnvironmentVariable("HTTP_SERVER_ADDRESS", "127.0.0.1")
        theServer = New ContactServerMgnt.ContactServer(False, theRoot, "LabelTests", True)
        ' Port 0 lets the system pick a free port; the listener is stopped at once so the port is
        ' released for the server.
        Dim theListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        theListener.Start()
        AppDomain.CurrentDomain.SetData("port", CType(theListener.LocalEndpoint, Net.IPEndPoint).Port)
        theListener.Stop()
        LibraryGlobal.PreferencesMgnt.SetPreferences("Port", AppDomain.CurrentDomain.GetData("port"), "HttpNetwork")
        ' The process id in the certificate file name keeps concurrent test processes from sharing
        ' one file.
        LibraryGlobal.PreferencesMgnt.SetPreferences("Certificate", Path.Combine(Path.GetTempPath(), "mc-server-" & Process.GetCurrentProcess.Id & ".pfx"), "HttpNetwork")
        ' Started last, after its port and certificate preferences are written.
        Assert.True(theServer.StartServer())
    End Sub

    Private Shared Sub StopServer()
        theServer.StopServer()
    End Sub

End Class
