''' <summary>
''' The contact server (service mode) on a free loopback port over an address book made by the
''' test, asked as the client asks it: the book commands of each domain, a missing book, the
''' admin commands, and the client window itself.
''' </summary>
Public Class ServerTests
    Inherits ProgramTest

    Private ReadOnly testFolder As String
    Friend ReadOnly rootFolder As String
    Private ReadOnly bookFolder As String
    ''' <summary>
    ''' Not ReadOnly because the port test points it at the new port for one request and then puts
    ''' it back.
    ''' </summary>
    Private port As Integer
    Private ReadOnly theServer As ContactServerMgnt.ContactServer
    ''' <summary>
    ''' Shared by every request: Post overwrites CAM-ROLE and CAM-ACCESS on each call, Licence-ID is
    ''' always sent, and the admin test adds CAM-ACCESS1 and CAM-ACCESS2 for a while and removes
    ''' them afterwards.
    ''' </summary>
    Private ReadOnly theHeaders As New Dictionary(Of String, String) From {{"Licence-ID", "ServerTests"}}
    ' Per domain: the record's id and a word of it.
    Private ReadOnly theRecords As New Dictionary(Of String, String())

    ''' <summary>
    ''' Order matters. The folders exist before the server is built over rootFolder, and the Port
    ''' preference holds the free port before the book is made and StartServer runs. The settings
    ''' test later expects the server to report PORT= with that same value.
    ''' </summary>
    Public Sub New()
        testFolder = Harness.MainDir
        rootFolder = testFolder & "data" & Path.DirectorySeparatorChar
        bookFolder = rootFolder & "book" & Path.DirectorySeparatorChar
        ' CreateDirectory also makes the missing data folder, so bookFolder and its parents exist
        ' before the book is written there.
        Directory.CreateDirectory(bookFolder)
        ' The service's data folder has its web folder (HttpRoot) for the admin pages.
        Directory.CreateDirectory(rootFolder & "www")
        Environment.SetEnvironmentVariable("HTTP_SERVER_ADDRESS", "127.0.0.1")
        theServer = New ContactServerMgnt.ContactServer(False, rootFolder, "ServerTests", True)
        ' The chosen port is written to the HttpNetwork preferences on the next line, where
        ' ShowClient and the settings checks find it again.
        port = FreePort()
        LibraryGlobal.PreferencesMgnt.SetPreferences("Port", port, "HttpNetwork")
        ' The client trusts the first certificate a host:port shows (and that one only): the servers
        ' of this run show one certificate, since a free port may come again.
        LibraryGlobal.PreferencesMgnt.SetPreferences("Certificate", Path.Combine(Path.GetTempPath(), "mc-server-" & Process.GetCurrentProcess.Id & ".pfx"), "HttpNetwork")
        MakeBook()
        ' The constructor fails the test if the server does not start, so each test method begins
        ' with a running server over the book.
        Assert.True(theServer.StartServer())
    End Sub

    Public Overrides Sub Dispose()
        ' Stops the server started in the constructor, before the base class runs its own cleanup.
        theServer.StopServer()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Binding to port 0 lets the system pick an unused loopback port, which is read back from the
    ''' endpoint. The listener is stopped before returning so the server can bind that port itself.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim theListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        theListener.Start()
        FreePort = CType(theListener.LocalEndpoint, Net.IPEndPoint).Port
        theListener.Stop()
    End Function

    ' A book with one contact, one company, one product and one invoice, each in category
    ' "Friends", and a second contact in "Family", made through the program's own classes.
    Private Sub MakeBook()
        ' The book is built on disk, not through the server. The server then reads what the
        ' program's own classes saved.
        Dim theBook As New AddressBookManager(Nothing, 0, False, False, False)
        ' The fourth argument is Nothing here, so the book has no password; the locked book in the
        ' first test passes "s3cret" in the same place.
        Assert.True(theBook.SetDatabaseDirectory(bookFolder, Nothing, Nothing, Nothing, True, False, False, False))
        ' This title is what the DB request and the client's info list are later expected to
        ' return.
        theBook.SetElementValue(LibraryGlobal.XmlDataMgnt.CheckXmlPath("/Root/AddressBook") & "Title", "North customers", True)
        ' The record cards' style sheets, copied into the book as a new book gets them.
        For Each theFile As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xsl"))
            ' File.Copy fails if the file already exists, so this relies on bookFolder starting
            ' without these style sheets.
            File.Copy(theFile, bookFolder & Path.GetFileName(theFile))
        Next
        ' Each record is imported and then saved, so its Id exists when it is written into
        ' theRecords for the per-domain test.
        Dim theContact As New ClassContactView()
        theContact.Contact = New ClassPersonMgnt.ClassPersonView() With {.firstName = "Ada", .lastName = "Lovelace"}
        theContact.theCategory.SetSelectedFromListString(New List(Of String) From {"Friends"})
        Assert.True(theBook.theContacts.Import(theContact))
        Assert.True(theBook.theContacts.Save())
        ' The stored word "Lovelace" is what DBSEARCH searches for and what DBRECORD's answer must
        ' contain.
        theRecords("CONTACT") = {theContact.Id.ToString, "Lovelace"}
        ' The second contact sits only in Family, so a Friends-only listing finds Lovelace alone,
        ' while all categories give two rows.
        Dim otherContact As New ClassContactView()
        otherContact.Contact = New ClassPersonMgnt.ClassPersonView() With {.firstName = "Charles", .lastName = "Babbage"}
        otherContact.theCategory.SetSelectedFromListString(New List(Of String) From {"Family"})
        Assert.True(theBook.theContacts.Import(otherContact))
        Assert.True(theBook.theContacts.Save())
        Dim theCompany As New ClassCompanyView() With {.companyName = "Analytical Engines"}
        theCompany.theCategory.SetSelectedFromListString(New List(Of String) From {"Friends"})
        Assert.True(theBook.theCompanies.Import(theCompany))
        Assert.True(theBook.theCompanies.Save())
        theRecords("COMPANY") = {theCompany.Id.ToString, "Analytical"}
        Dim theProduct As New ClassProductMgnt.ClassProductView(False, 12D) With {.Name = "Difference engine", .Reference = "DE-1"}
        theProduct.theCategory.SetSelectedFromListString(New List(Of String) From {"Friends"})
        Assert.True(theBook.theProducts.Import(theProduct))
        Assert.True(theBook.theProducts.Save())
        theRecords("PRODUCT") = {theProduct.Id.ToString, "Difference"}
        ' The invoice gets a category object of its own, built here, before its selection is set,
        ' unlike the other three records.
        Dim theInvoice As New InvoiceMgnt.ClassInvoiceView() With {.Title = "Spring order", .DocumentId = "F-7"}
        theInvoice.theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(False, "Service")
        theInvoice.theCategory.SetSelectedFromListString(New List(Of String) From {"Friends"})
        Assert.True(theBook.theBills.Import(theInvoice))
        Assert.True(theBook.theBills.Save())
        theRecords("INVOICE") = {theInvoice.Id.ToString, "Spring"}
        ' The order Friends, Family is kept: the DB answer's ContactCategory and the client's
        ' category list are both checked in this order.
        Assert.True(theBook.SetCategories("Contact", New List(Of String) From {"Friends", "Family"}))
        ' The counts kept in the book's properties, as its properties dialog saves them.
        theBook.CheckRecordCount()
        ' Saving the book after the counts are computed puts the counts into the properties the DB
        ' request returns.
        Assert.True(theBook.SaveDB())
    End Sub

    ' A POST as the client sends it (AddressBookClient.ServerPOSTrequest).
    Private Function Post(ByVal theBody As String, Optional ByVal theRole As String = "LOGIN", Optional ByVal thePassword As String = Nothing) As String
        ' The role and the password are encoded with localCode and sent as headers, not in the
        ' body. Nothing is also encoded when no password is given. The default role LOGIN is
        ' refused for ADMIN commands.
        theHeaders("CAM-ROLE") = ContactServerMgnt.localCode(theRole)
        theHeaders("CAM-ACCESS") = ContactServerMgnt.localCode(thePassword)
        ' The body is the request's fields joined by "]|[". When the connection is refused, the
        ' port test expects Nothing back and an error recorded.
        Return LibraryHTTP.HttpClientMod.POSTrequest("https://127.0.0.1:" & port, theBody, Nothing, Nothing, 0, 30000, "application/x-www-form-urlencoded", Nothing, Nothing, theHeaders, "", "")
    End Function

    Private Function [Get](ByVal theFile As String) As String
        ' Fetches a file relative to the server's root; the admin test shows these are files of
        ' the www folder, and a missing one answers "ERROR 404 NOT FOUND".
        Return LibraryHTTP.HttpClientMod.GETrequest("https://127.0.0.1:" & port & "/" & theFile, Nothing, Nothing, 0, 30000, theHeaders, "", "")
    End Function

    ' The error the program recorded for a refused request; the list is emptied for the harness's check.
    Private Shared Sub Recorded(ByVal theText As String)
        ' Message and Detail are joined before matching, so the text may be in either part.
        Assert.Contains(LibraryGlobal.ErrorListMgnt.theErrorList.Items(), Function(i) (i.Message & i.Detail).Contains(theText))
        LibraryGlobal.ErrorListMgnt.theErrorList.Clear()
    End Sub

    <Fact>
    Public Sub DbListAndDbAnswerFromTheBookAndAMissingBookIsNotFound()
        ' The first line describes the service, and each book follows as "]|[folder]|[flag]|[".
        ' With no password set yet, the service line's last flag is False; it turns True once a
        ' password is set.
        Assert.Equal("]|[SERVICE]|[True]|[False]|[" & vbCrLf & "]|[" & bookFolder & "]|[True]|[", Post("DBLIST").Trim())
        ' A book with a password is listed as encrypted and opens only with its password.
        Dim lockedFolder As String = rootFolder & "locked" & Path.DirectorySeparatorChar
        Dim lockedBook As New AddressBookManager(Nothing, 0, False, False, False)
        ' The same call as in MakeBook but with a password, so DBLIST lists this book with False
        ' after its folder instead of True.
        Assert.True(lockedBook.SetDatabaseDirectory(lockedFolder, Nothing, Nothing, "s3cret", True, False, False, False))
        Assert.True(lockedBook.SaveDB())
        Assert.Contains("]|[" & lockedFolder & "]|[False]|[", Post("DBLIST"))
        ' A DB request is command, folder, password and a trailing separator; a wrong password
        ' answers 401 and leaves an error that Recorded consumes.
        Assert.Equal("ERROR 401 UNAUTHORIZED", Post("DB]|[" & lockedFolder & "]|[wrong]|[").Trim())
        Recorded("Wrong password")
        Assert.Contains("<AddressBook ", Post("DB]|[" & lockedFolder & "]|[s3cret]|["))
        Dim theProperties As New Xml.XmlDocument
        ' An empty password field is enough for the book without a password; the answer is the
        ' book's properties as XML.
        theProperties.LoadXml(Post("DB]|[" & bookFolder & "]|[]|["))
        Assert.Equal("North customers", theProperties.SelectSingleNode("/AddressBook/Title").InnerText)
        ' Trimmed because the stored list may end with ";".
        Assert.Equal("Friends;Family", theProperties.SelectSingleNode("/AddressBook/ContactCategory").InnerText.Trim(";"c))
        For Each theDomain In {"Contact", "Company", "Product", "Invoice"}
            ' Contact expects 2 because MakeBook saved Lovelace and Babbage; the other domains
            ' have one record each.
            Assert.Equal(If(theDomain = "Contact", "2", "1"), theProperties.SelectSingleNode("/AddressBook/" & theDomain & "/@count").Value)
        Next

        Dim missingBook As String = rootFolder & "missing" & Path.DirectorySeparatorChar
        ' A folder with no book answers 404 both for its properties and for a category query,
        ' which has one more field.
        Assert.Equal("ERROR 404 NOT FOUND", Post("DB]|[" & missingBook & "]|[]|[").Trim())
        Assert.Equal("ERROR 404 NOT FOUND", Post("DBCATEGORYCONTACT]|[" & missingBook & "]|[]|[]|[").Trim())
        ' Sent over plain http, without the client helper or the CAM headers. This checks that the
        ' not-found answer is also a real HTTP 404 status, which HttpWebRequest raises as a
        ' WebException.
        Dim theRequest As Net.HttpWebRequest = CType(Net.WebRequest.Create("http://127.0.0.1:" & port), Net.HttpWebRequest)
        theRequest.Method = "POST"
        theRequest.Headers("Licence-ID") = "ServerTests"
        Using theStream As Stream = theRequest.GetRequestStream()
            Dim theBody As Byte() = Text.Encoding.UTF8.GetBytes("DBIDCONTACT]|[" & missingBook & "]|[]|[1]|[")
            theStream.Write(theBody, 0, theBody.Length)
        End Using
        Dim theError As Net.WebException = Assert.Throws(Of Net.WebException)(Function() theRequest.GetResponse())
        Assert.Equal(Net.HttpStatusCode.NotFound, CType(theError.Response, Net.HttpWebResponse).StatusCode)
    End Sub

    <Fact>
    Public Sub CategorySearchRecordAndIdAnswerEachDomain()
        ' Each entry of theRecords is one domain, CONTACT, COMPANY, PRODUCT or INVOICE; the
        ' command names are built by appending the key.
        For Each theDomain In theRecords
            Dim theId As String = theDomain.Value(0)
            Dim theTable As New DataSet
            ' The category field is a ";"-terminated list. The answer is XML whose first table's
            ' first row must be the Friends record made in MakeBook.
            theTable.ReadXml(New StringReader(Post("DBCATEGORY" & theDomain.Key & "]|[" & bookFolder & "]|[]|[Friends;]|[")))
            Assert.Equal(theId, theTable.Tables(0).Rows(0)("id").ToString)
            ' An unknown category answers a dedicated not-found text instead of an empty table.
            Assert.Equal("ERROR 404 NOT FOUND - CATEGORY", Post("DBCATEGORY" & theDomain.Key & "]|[" & bookFolder & "]|[]|[Enemies;]|[").Trim())

            Dim theFound As New DataSet
            ' Unlike the other commands, the search text and three flags (joined by ";") come
            ' before the folder, followed by empty password and trailing fields.
            theFound.ReadXml(New StringReader(Post("DBSEARCH" & theDomain.Key & "]|[" & theDomain.Value(1) & ";False;False;True]|[" & bookFolder & "]|[]|[]|[")))
            Assert.Equal(theId, theFound.Tables(0).Rows(0)("id").ToString)

            ' DBRECORD returns the record rendered as text, and the stored word must appear in it.
            Assert.Contains(theDomain.Value(1), Post("DBRECORD" & theDomain.Key & "]|[" & bookFolder & "]|[]|[" & theId & "]|["))

            Dim theNode As New Xml.XmlDocument
            ' DBID answers the record's XML, whose root element carries the id; 42 is expected to
            ' match no record.
            theNode.LoadXml(Post("DBID" & theDomain.Key & "]|[" & bookFolder & "]|[]|[" & theId & "]|["))
            Assert.Equal(theId, theNode.DocumentElement.GetAttribute("id"))
            Assert.Equal("ERROR 404 NOT FOUND - ID", Post("DBID" & theDomain.Key & "]|[" & bookFolder & "]|[]|[42]|[").Trim())
        Next
    End Sub

    <Fact>
    Public Sub AdminNeedsItsPasswordAndManagesSettingsUsersLogsAndFiles()
        ' No password is set yet, so the ADMIN role with no password passes the access check.
        Assert.Equal("ACCESS=True]|[", Post("ADMIN]|[ACCESS_CHECK=]|[", "ADMIN").Trim())
        ' The same command with the default LOGIN role is refused as not found, and the role
        ' mismatch is recorded.
        Assert.Equal("ERROR 404 NOT FOUND", Post("ADMIN]|[ACCESS_CHECK=]|[").Trim())
        Recorded("Uncompatible role mode")

        ' A password is set through the headers of a request; the server restarts on its port.
        theHeaders("CAM-ACCESS1") = ContactServerMgnt.localCode("secret")
        theHeaders("CAM-ACCESS2") = ContactServerMgnt.localCode("other")
        ' The two new-password headers differ, so the check fails and nothing is changed.
        Assert.Equal("ACCESS=False]|[", Post("ADMIN]|[ACCESS_CHECK=]|[", "ADMIN", "").Trim())
        theHeaders("CAM-ACCESS2") = ContactServerMgnt.localCode("secret")
        ' Matching headers set the password, and the server answers REBOOT=True as it restarts on
        ' the same port.
        Assert.Equal("REBOOT=True]|[", Post("ADMIN]|[ACCESS_CHECK=]|[", "ADMIN", "").Trim())
        ' Removed so that later requests in this test do not carry a password change again.
        theHeaders.Remove("CAM-ACCESS1")
        theHeaders.Remove("CAM-ACCESS2")
        ' After the restart, the service line's last flag is True, since a password now exists.
        Assert.StartsWith("]|[SERVICE]|[True]|[True]|[", Post("DBLIST"))
        Assert.Equal("ACCESS=False]|[", Post("ADMIN]|[ACCESS_CHECK=]|[", "ADMIN").Trim())
        Assert.Equal("ACCESS=False]|[", Post("ADMIN]|[ACCESS_CHECK=]|[", "ADMIN", "wrong").Trim())
        Assert.Equal("ACCESS=True]|[", Post("ADMIN]|[ACCESS_CHECK=]|[", "ADMIN", "secret").Trim())

        ' Trace is turned on here, which is why the log page below holds the "Admin activate
        ' trace: True" line.
        Assert.Equal("200 OK", Post("ADMIN]|[BACKUP=True]|[BACKUPVALUE=4]|[TRACE=True]|[", "ADMIN", "secret").Trim())
        ' The ACCESS field carries the encoded password, and the answer lists the settings as
        ' "]|[NAME=value]|[" fields after ACCESS=True and FOLDER.
        Dim theSettings As String = Post("ADMIN]|[ACCESS=" & ContactServerMgnt.localCode("secret") & "]|[", "ADMIN", "secret")
        Assert.StartsWith("ACCESS=True]|[FOLDER=", theSettings)
        For Each theSetting In {"PORT=" & port, "TRACE=True", "BACKUP=True", "BACKUPVALUE=4"}
            Assert.Contains("]|[" & theSetting & "]|[", theSettings)
        Next

        ' The answer is only the page's file name, which is then fetched with Get from the
        ' server's web folder.
        Dim theUsersPage As String = Post("ADMIN]|[LISTLOGIN]|[", "ADMIN", "secret")
        Assert.Equal("UsersList.html", theUsersPage.Trim())
        Dim theUsers As String = [Get](theUsersPage)
        Assert.Contains("ADMIN", theUsers)
        ' The pages in the client's language, with their headings.
        Assert.Contains("<html lang=""en"">", theUsers)
        Assert.Contains("<h1>Connected users</h1>", theUsers)
        Assert.Contains("<tr><th>Date</th><th>Host</th><th>User</th><th>Role</th><th>Licence</th></tr>", theUsers)
        Dim theLogsPage As String = Post("ADMIN]|[LISTTRACE]|[", "ADMIN", "secret")
        Assert.Equal("LogsList.html", theLogsPage.Trim())
        Assert.Contains("Admin activate trace: True", [Get](theLogsPage))
        Assert.Contains("<caption>Activity log</caption>", [Get](theLogsPage))

        ' Written into the www folder made in the constructor, which the server serves as its web
        ' root.
        File.WriteAllText(rootFolder & "www" & Path.DirectorySeparatorChar & "hello.txt", "Hello from the server")
        Assert.Equal("Hello from the server", [Get]("hello.txt"))
        Assert.Equal("ERROR 404 NOT FOUND", [Get]("nothing.txt"))
    End Sub

    <Fact>
    Public Sub FolderAndPortChangesRestartTheServerWhereTheySay()
        ' The new data folder is empty, so after the restart DBLIST gives only the service line,
        ' with no book lines.
        Dim otherFolder As String = rootFolder & "other" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(otherFolder)
        Assert.Equal("REBOOT=True]|[", Post("ADMIN]|[FOLDER=" & otherFolder & "]|[", "ADMIN").Trim())
        Assert.Equal("]|[SERVICE]|[True]|[False]|[", Post("DBLIST").Trim())

        Dim oldPort As Integer = port
        Dim newPort As Integer = FreePort()
        ' After a port change, requests to the old port get Nothing and a recorded refusal, while
        ' the new port answers. port points there only for one request.
        Assert.Equal("REBOOT=True]|[", Post("ADMIN]|[PORT=" & newPort & "]|[", "ADMIN").Trim())
        Assert.Null(Post("DBLIST"))
        Recorded("Connection refused")
        port = newPort
        Assert.StartsWith("]|[SERVICE]|[True]|[", Post("DBLIST"))
        port = oldPort
    End Sub

    ''' <summary>
    ''' The runtime's browser control has no engine under Mono, so the page that the window shows
    ''' would be lost: this engine put in its place keeps it as its document's HTML.
    ''' </summary>
    Private Class PageEngine
        Inherits Runtime.Remoting.Proxies.RealProxy
        ''' <summary>
        ''' The first engine, shared by every engine it creates, so all of them read and write the
        ''' one page.
        ''' </summary>
        Private ReadOnly theRoot As PageEngine
        Private thePage As String = ""

        ''' <summary>
        ''' Passing Nothing makes this engine its own root; engines created in Invoke receive the
        ''' root they came from.
        ''' </summary>
        Private Sub New(theType As Type, theFirst As PageEngine)
            MyBase.New(theType)
            theRoot = If(theFirst, Me)
        End Sub

        ''' <summary>
        ''' Puts a transparent proxy, typed as the field's own interface type, into the control's
        ''' private webHost field through reflection, so every call the control makes on its host
        ''' reaches Invoke.
        ''' </summary>
        Friend Shared Sub Install(theBrowser As WebBrowser)
            Dim theHost As Reflection.FieldInfo = GetType(WebBrowserBase).GetField("webHost", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            theHost.SetValue(theBrowser, New PageEngine(theHost.FieldType, Nothing).GetTransparentProxy())
        End Sub

        ''' <summary>
        ''' Every call through the proxy arrives here as a message, and the answer depends only on
        ''' the member's return type and name.
        ''' </summary>
        Public Overrides Function Invoke(theMessage As Runtime.Remoting.Messaging.IMessage) As Runtime.Remoting.Messaging.IMessage
            Dim theCall As Runtime.Remoting.Messaging.IMethodCallMessage = DirectCast(theMessage, Runtime.Remoting.Messaging.IMethodCallMessage)
            Dim theType As Type = DirectCast(theCall.MethodBase, Reflection.MethodInfo).ReturnType
            ' Its document, navigation... are such engines too; other members answer their type's default.
            Dim theResult As Object = Nothing
            ' Interface results become new engines that share the root, so a chain such as
            ' document, then element, then OuterHTML stays inside this engine. Reference results
            ' that are not interfaces, and Void, stay Nothing.
            If theType.IsInterface Then
                theResult = New PageEngine(theType, theRoot).GetTransparentProxy()
            ElseIf theType.IsValueType AndAlso theType IsNot GetType(Void) Then
                theResult = Activator.CreateInstance(theType)
            End If
            ' Any engine setting OuterHTML replaces the single page, and any engine reading it
            ' gets that page back, which is what DocumentText returns in the tests.
            If theCall.MethodName = "set_OuterHTML" Then theRoot.thePage = CStr(theCall.InArgs(0))
            If theCall.MethodName = "get_OuterHTML" Then theResult = theRoot.thePage
            ' The result is returned with no out arguments and the caller's call context.
            Return New Runtime.Remoting.Messaging.ReturnMessage(theResult, Nothing, 0, theCall.LogicalCallContext, theCall)
        End Function
    End Class

    ' The client window as its user drives it: its buttons clicked, its lists double-clicked.
    Friend Function ShowClient(Optional theBook As AddressBookManager = Nothing) As AddressBookClient
        ' The window is built over the test's data folder, and the book it is given is the one
        ' that imports receive.
        ShowClient = New AddressBookClient(rootFolder) With {.CurrentAddressBook = theBook}
        ' Installed before Show, so the page engine is in place before the window uses its browser
        ' control.
        PageEngine.Install(ShowClient.BrowserResult)
        ShowClient.Show()
        ShowClient.TextServer.Text = "127.0.0.1"
        ShowClient.TextPort.Text = port.ToString
        ' Checking the server fills the remote list with the books' folder names, and only "book"
        ' exists.
        ShowClient.ButtonCheckServer.PerformClick()
        Assert.Equal({"book"}, ShowClient.ListViewRemoteDB.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        ' Selecting the book is left to the caller, which opens it by double-click or saves it as
        ' the auto-open book.
        ShowClient.ListViewRemoteDB.Items(0).Selected = True
    End Function

    <Fact>
    Public Sub ClientWindowListsOpensSearchesViewsImportsAndExports()
        ' A separate local book, opened in the window, receives the imported record.
        Dim localFolder As String = testFolder & "local" & Path.DirectorySeparatorChar
        Dim localBook As New AddressBookManager(Nothing, 0, False, False, False)
        Assert.True(localBook.SetDatabaseDirectory(localFolder, Nothing, Nothing, Nothing, True, False, False, False))
        Using theClient As AddressBookClient = ShowClient(localBook)
            ' The double-click opens the selected remote book and shows its categories tab with
            ' the book's title and contact categories.
            Harness.Run(theClient.ListViewRemoteDB, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
            Assert.Same(theClient.TabPageNetworkCategories, theClient.TabNetworkDB.SelectedTab)
            Assert.Equal("North customers", theClient.ListViewInfoDB.Items(0).SubItems(1).Text)
            Assert.Equal({"Friends", "Family"}, theClient.ListViewRemoteCategories.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

            ' One category lists its record; the all-or-none box checks every category, then none.
            theClient.ListViewRemoteCategories.Items(0).Checked = True
            ' Only Friends is checked, so only Lovelace comes back; Babbage is in Family.
            theClient.ButtonRemoteRecordList.PerformClick()
            Assert.Equal({"Lovelace"}, Harness.Values(theClient.DataGridRemoteData, 0))
            ' With one box checked, this click checks every category; the second click below
            ' unchecks them all.
            Harness.Run(theClient.CheckAllOrNot, "OnClick", EventArgs.Empty)
            Assert.True(theClient.ListViewRemoteCategories.Items.Cast(Of ListViewItem).All(Function(i) i.Checked))
            theClient.ButtonRemoteRecordList.PerformClick()
            Assert.Equal("2", theClient.LabelRecordCount.Text)
            ' Sorted because the row order of the answer is not fixed.
            Assert.Equal({"Babbage", "Lovelace"}, Harness.Values(theClient.DataGridRemoteData, 0).OrderBy(Function(n) n))

            ' The grid's tools: its rows written to a CSV file, a search selecting the row found.
            Dim theFile As String = testFolder & "remote.csv"
            ' These answers are set up before the click that opens the dialogs: No to the
            ' question, then the CSV file's name.
            Harness.Press("No_Button")
            Harness.AnswerFile(theFile)
            theClient.ButtonExportTable.PerformClick()
            ' The first line of the file is skipped, and each remaining line's first ";"-separated
            ' field must match the grid's first column in order.
            Assert.Equal(Harness.Values(theClient.DataGridRemoteData, 0), File.ReadAllLines(theFile).Skip(1).Select(Function(l) l.Split(";"c)(0)))
            Harness.AnswerText("Babbage")
            ' theFound gives the text of the message answered with OK, read after the search; it
            ' ends with the number of rows found, here 1.
            Dim theFound As Func(Of String) = Harness.Press("OK_Button")
            theClient.ButtonSearchTable.PerformClick()
            ' Only Babbage's row is picked by the search.
            Assert.Equal({"Babbage"}, Harness.Values(theClient.DataGridRemoteData, 0, True))
            Assert.EndsWith("1", theFound())
            ' Every box was checked before, so this click unchecks them all.
            Harness.Run(theClient.CheckAllOrNot, "OnClick", EventArgs.Empty)
            Assert.True(theClient.ListViewRemoteCategories.Items.Cast(Of ListViewItem).All(Function(i) Not i.Checked))

            ' A remote search fills the grid; the record found is shown, then imported into the open book.
            theClient.ListViewRemoteCategories.Items(0).Checked = True
            Harness.AnswerText("Lovelace")
            ' The search covers the checked Friends category and uses the answered text
            ' "Lovelace"; the grid's id column then holds the contact saved in MakeBook.
            theClient.ButtonRemoteRecordSearch.PerformClick()
            Assert.Equal({theRecords("CONTACT")(0)}, Harness.Values(theClient.DataGridRemoteData, "id"))
            theClient.DataGridRemoteData.Rows(0).Selected = True
            theClient.ButtonViewRecord.PerformClick()
            Assert.Same(theClient.TabPageNetworkDisplay, theClient.TabNetworkDB.SelectedTab)
            ' DocumentText comes from the page held by PageEngine, since the browser control shows
            ' nothing here.
            Assert.Contains("Lovelace", theClient.BrowserResult.DocumentText)
            Assert.True(theClient.ToolMainCommandDisplay.Enabled)

            theClient.ToolMainCommandData.PerformClick()
            Harness.Press("Yes_Button")
            Harness.Press("OK_Button")
            theClient.ButtonImportRecord.PerformClick()
            ' The imported contact keeps the server's id, so it is found in the local book under
            ' that same id.
            Assert.NotNull(localBook.theContacts.FindElement("/Root/Contacts", "Contact", "id", theRecords("CONTACT")(0)))
        End Using
    End Sub

    <Fact>
    Public Sub ClientWindowAdministersTheServerAndKeepsItsOptions()
        Using theClient As AddressBookClient = ShowClient()
            ' The options: auto-load, auto-open of the selected book, the server list.
            theClient.StatusInfoOptionAutoLoad.PerformClick()
            theClient.StatusInfoOptionAutoOpen.PerformClick()
            Assert.True(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("HttpServerAuto", False, "HttpNetwork")))
            Assert.True(CBool(LibraryGlobal.PreferencesMgnt.GetPreferences("HttpServerOpen", False, "HttpNetwork")))
            Assert.Equal("book", LibraryGlobal.PreferencesMgnt.GetPreferences("HttpServerOpenDB", "", "HttpNetwork"))
            ' The answered dialog adds "localhost" to the stored list after the test's own
            ' 127.0.0.1.
            Harness.AnswerChecks(theNew:={"localhost"})
            theClient.StatusInfoOptionServerList.PerformClick()
            Assert.Equal({"127.0.0.1", "localhost"}, LibraryGlobal.PreferencesMgnt.GetPreferencesColl("HttpServerListStore", "HttpNetwork").Cast(Of String))
            ' The server box is set back to the test's host before the admin commands are sent.
            theClient.TextServer.Text = "127.0.0.1"

            ' The server's settings shown, changed and saved on the server.
            theClient.ToolMainCommandAccess.PerformClick()
            ' The properties tab shows the server's own port and data folder, read from the
            ' server.
            theClient.ButtonAdminServer.PerformClick()
            Assert.Same(theClient.TabPageNetworkProperties, theClient.TabNetworkDB.SelectedTab)
            Assert.Equal(port.ToString, theClient.TextNetworkConfPort.Text)
            Assert.Equal(rootFolder, theClient.TextNetworkConfFolder.Text)
            theClient.CheckNetworkConfSetAutoBackup.Checked = True
            theClient.NetworkConfNumberAutoBackup.Value = 5
            theClient.CheckNetworkConfSetTrace.Checked = True
            ' A first new password of blanks, not confirmed, leaves the password in use unchanged.
            theClient.TextNetworkConfPasswordNew1.Text = "   "
            ' The saved settings are read back through a direct admin request. No password was set
            ' in this test, so none is sent.
            theClient.ButtonNetworkConfSave.PerformClick()
            Dim theSettings As String = Post("ADMIN]|[ACCESS=]|[", "ADMIN")
            For Each theSetting In {"BACKUP=True", "BACKUPVALUE=5", "TRACE=True", "PORT=" & port}
                Assert.Contains("]|[" & theSetting & "]|[", theSettings)
            Next

            ' The connected users and the logs pages shown in the window.
            theClient.ButtonNetworkUserList.PerformClick()
            Assert.Same(theClient.TabPageNetworkDisplay, theClient.TabNetworkDB.SelectedTab)
            ' The users page lists this machine's user, who is connected through the window, with
            ' the ADMIN role.
            Assert.Contains(Environment.UserName, theClient.BrowserResult.DocumentText)
            Assert.Contains("ADMIN", theClient.BrowserResult.DocumentText)
            theClient.ToolMainCommandAdmin.PerformClick()
            theClient.ButtonNetworkLogs.PerformClick()
            Assert.Contains("Admin activate trace: True", theClient.BrowserResult.DocumentText)
        End Using

        ' A new window, opened from the main window's menu (shown once an edition is tried), lists
        ' the server's books and opens the saved one by itself.
        Dim theMain As AddressBookForm = Harness.ShowMain(Nothing)
        Harness.Press("OK_Button")
        ' The network item becomes available only after this license test, as the assertion that
        ' follows checks.
        theMain.HelpMenuLicenseTest.PerformClick()
        Assert.True(theMain.BaseMenuItemSearchNetwork.Available)
        theMain.BaseMenuItemSearchNetwork.PerformClick()
        ' Exactly one client window is expected to be open, the one opened by the menu item.
        Using theClient As AddressBookClient = Application.OpenForms.OfType(Of AddressBookClient).Single
            Assert.Equal({"127.0.0.1", "localhost"}, theClient.ListServer.Items.Cast(Of String))
            Assert.Same(theClient.TabPageNetworkCategories, theClient.TabNetworkDB.SelectedTab)
            ' The saved auto-open option makes the window open "book" without a double-click, so
            ' its categories and info are already shown.
            Assert.Equal("North customers", theClient.ListViewInfoDB.Items(0).SubItems(1).Text)
            Assert.True(theClient.ToolMainCommandDB.Enabled AndAlso theClient.ToolMainCommandData.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ServerAdminWindowOpensFromTheOptionsAddsDeletesAndSavesBooks()
        ' The Options' server configuration button opens the server's administration window:
        ' it lists the book with its counts; its tool bar adds a book in a folder chosen (named in
        ' the book's properties dialog) and OK saves the data folder it shows.
        Dim otherFolder As String = testFolder & "other" & Path.DirectorySeparatorChar
        ' Only the "added" subfolder is made; the administration window creates the book in it.
        Directory.CreateDirectory(otherFolder & "added")
        Dim theListed As New List(Of String)
        ' The handler runs when the administration window opens. It records the first row's three
        ' cells (name, flag and count), switches the window to otherFolder, adds a book in "added"
        ' with its title answered, lists the grid again, then presses OK.
        Harness.Answer(Of talvaVo.ContactServerAdmin)(Sub(a)
                                                          theListed.Add(a.DataGridDbList.Rows(0).Cells(0).Value & "|" & a.DataGridDbList.Rows(0).Cells(1).Value & "|" & a.DataGridDbList.Rows(0).Cells(2).Value)
                                                          a.LabelDirectoryData.Text = otherFolder
                                                          Harness.AnswerFolder(otherFolder & "added")
                                                          Harness.AnswerProperties("Added book")
                                                          a.ButtonDbAdd.PerformClick()
                                                          theListed.AddRange(Harness.Values(a.DataGridDbList, 0))
                                                          a.ButtonOK.PerformClick()
                                                      End Sub)
        Using theOptions As New AddressBookOptions(testFolder)
            ' The network group shows only for the Enterprise edition: the button's own click.
            Harness.Run(theOptions.ButtonConfHTTP, "OnClick", EventArgs.Empty)
            ' After the switch to otherFolder, the grid lists only the book just added.
            Assert.Equal({"book|True|2", "added"}, theListed)
            Assert.Contains("<Title>Added book</Title>", File.ReadAllText(otherFolder & "added" & Path.DirectorySeparatorChar & "AddressBook.xml"))
            ' OK stored the folder shown by the window as the program's Directory preference.
            Assert.Equal(otherFolder, LibraryGlobal.PreferencesMgnt.GetPreferences("Directory", Nothing, "Global"))
            ' Cancel closes it without saving the folder.
            Harness.Answer(Of talvaVo.ContactServerAdmin)(Sub(a)
                                                              a.LabelDirectoryData.Text = rootFolder
                                                              a.ButtonCancel.PerformClick()
                                                          End Sub)
            ' Cancel is pressed after the label is set to rootFolder, so the preference keeps
            ' otherFolder.
            Harness.Run(theOptions.ButtonConfHTTP, "OnClick", EventArgs.Empty)
            Assert.Equal(otherFolder, LibraryGlobal.PreferencesMgnt.GetPreferences("Directory", Nothing, "Global"))
        End Using

        ' Its tool bar shows the selected book's properties dialog, which saves it, and deletes
        ' the book once confirmed.
        Using theAdmin As New talvaVo.ContactServerAdmin()
            theAdmin.Show()
            theAdmin.LabelDirectoryData.Text = rootFolder
            theAdmin.ToolDbRefreshList.PerformClick()
            Assert.Equal("False", theAdmin.DataGridDbList.Rows(0).Cells(1).Value.ToString)
            theAdmin.DataGridDbList.CurrentCell = theAdmin.DataGridDbList.Rows(0).Cells(0)
            Harness.AnswerProperties("South customers")
            ' The properties dialog answers "South customers" and saves it into the book's
            ' AddressBook.xml.
            theAdmin.ButtonDbProperties.PerformClick()
            Assert.Contains("<Title>South customers</Title>", File.ReadAllText(bookFolder & "AddressBook.xml"))
            theAdmin.DataGridDbList.CurrentCell = theAdmin.DataGridDbList.Rows(0).Cells(0)
            ' Yes confirms the deletion; the whole book folder goes and the grid ends empty.
            Harness.Press("Yes_Button")
            theAdmin.ButtonDbDelete.PerformClick()
            Assert.False(Directory.Exists(bookFolder))
            Assert.Empty(Harness.Values(theAdmin.DataGridDbList, 0))
        End Using
    End Sub

End Class
