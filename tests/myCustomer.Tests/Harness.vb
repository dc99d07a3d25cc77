' The tests share the program's modules (main window, preferences, licence, language): one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as its start does, on an address book of the test's own, and answers the modal
''' windows it opens. A test: Harness.Start(), Harness.NewBook(), Harness.ShowMain(book), Harness.Answer
''' before the click that opens a window, Harness.Finish() at the end (it fails on errors and stray windows).
''' </summary>
Friend Module Harness

    ''' <summary>The documents main folder of this run (ends with a separator).</summary>
    Friend MainDir As String
    ''' <summary>Errors of the watcher: windows nobody answered, answers that failed.</summary>
    Friend ReadOnly Problems As New List(Of String)

    Private ReadOnly answers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly handled As New HashSet(Of Form)
    Private ReadOnly firstSeen As New Dictionary(Of Form, Date)
    Private watcher As Timer

    ''' <summary>
    ''' Sets what the program's start sets: the documents main folder (a new temp folder), the
    ''' preferences and the labels in it, the free licence (its key file refused), English labels.
    ''' </summary>
    Friend Sub Start()
        If mainForm IsNot Nothing AndAlso Not mainForm.IsDisposed Then mainForm.Dispose()
        mainForm = Nothing
        ' The last test's fonts are deleted now, while no window draws: libgdiplus may crash when the
        ' finalizer thread deletes fonts during a drawing (the README's test command sets a nursery large
        ' enough to leave the collections to this line).
        GC.Collect()
        GC.WaitForPendingFinalizers()
        MainDir = Path.Combine(Path.GetTempPath(), "mc-" & Guid.NewGuid.ToString("N").Substring(0, 8)) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(MainDir)
        ProgramMainDir = MainDir
        ' The main window stays half set up when another copy of the program runs (DetectUsing's
        ' lock in the temp folder): a test run of another worktree must not count as one.
        Dim theLock As Reflection.FieldInfo = GetType(Library.Tool.DetectUsing).GetField("lockFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        If theLock.GetValue(Nothing) Is Nothing Then theLock.SetValue(Nothing, New FileStream(Path.Combine(Path.GetTempPath(), "mc-run-" & Process.GetCurrentProcess.Id & ".lock"), FileMode.Create))
        ' Mono's file windows open in the folder where the last one closed, kept for the whole
        ' machine; one since deleted turns to its Desktop place, missing here, which takes no file.
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, New Object() {"FileDialog", "LastFolder", MainDir})
        LibraryGlobal.PreferencesMgnt.ChangePrefsDirectory(MainDir)
        LibraryGlobal.PreferencesMgnt.SetPreferences("Language", "English", "Global")
        LibraryGlobal.LogEventManagement.ChangeLogDirectory(MainDir & "Log")
        LibraryGlobal.LanguageMgnt.LoadAppLanguage(MainDir & "Language.xml")
        LibraryGlobal.LicenceKeyManagement.currentLicence = New LibraryGlobal.LicenceKeyManagement.ClassLicence()
        LibraryGlobal.LicenceKeyManagement.currentLicence.OpenKeys(MainDir & "Licence.lic")
        LibraryGlobal.ErrorListMgnt.theErrorList.Clear()
        Problems.Clear()
        answers.Clear()
        handled.Clear()
        firstSeen.Clear()
        ' Pages, mails and calls go to the stand-in opener from the start of the run.
        Opened(0)
        ' A file window given no folder opens on the desktop (or the last folder, when it still exists): here MainDir.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", MainDir)
        If watcher Is Nothing Then
            watcher = New Timer With {.Interval = 50}
            AddHandler watcher.Tick, AddressOf Watch
        End If
        watcher.Start()
    End Sub

    ''' <summary>
    ''' A new address book in MainDir, made as the program's New does (AddressBookManager in the
    ''' folder, its XSL and style copied), and returns its folder.
    ''' </summary>
    Friend Function NewBook(Optional theName As String = "Book") As String
        Dim theDir As String = MainDir & theName & Path.DirectorySeparatorChar
        Directory.CreateDirectory(theDir)
        Dim theBook As New AddressBookManager(theDir & "Backup", 3, True, False)
        Assert.True(theBook.SetDatabaseDirectory(theDir, Nothing, MainDir & "Zipcode.xml", Nothing, True), "new address book")
        Dim theXsl As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xsl")
        For Each theFile As String In Directory.GetFiles(theXsl)
            File.Copy(theFile, theDir & Path.GetFileName(theFile), True)
        Next
        Return theDir
    End Function

    ''' <summary>
    ''' Opens the main window on theBook (Nothing: on no book) as AddressBookMgnt.ShowAddressBook
    ''' does (the free edition's message after the opening of a book is answered).
    ''' </summary>
    Friend Function ShowMain(theBook As String) As AddressBookForm
        If theBook IsNot Nothing Then AnswerShareware()
        ShowAddressBook(theBook, Environment.GetEnvironmentVariable("MC_TRACE") = "1")
        Pump()
        Return mainForm
    End Function

    ''' <summary>
    ''' When the next window of type T (matching theMatch) shows, runs fillIt on it: fillIt fills it
    ''' and presses its own buttons. Answers are used in the order given.
    ''' </summary>
    Friend Sub Answer(Of T As Form)(fillIt As Action(Of T), Optional theMatch As Func(Of T, Boolean) = Nothing)
        answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
                    Function(f) TypeOf f Is T AndAlso (theMatch Is Nothing OrElse theMatch(DirectCast(f, T))),
                    Sub(f) fillIt(DirectCast(f, T))))
    End Sub

    ''' <summary>Answers the free edition's message, shown after each opening of a book.</summary>
    Friend Sub AnswerShareware()
        Answer(Of Form)(Sub(f) Click(f, "OK_Button"), Function(f) f.Text = "Shareware")
    End Sub

    ''' <summary>Answers the book's properties window (shown after New and Open) with OK, theTitle given as its title.</summary>
    Friend Sub AnswerProperties(Optional theTitle As String = Nothing)
        Answer(Of AddressBookProperties)(Sub(d)
                                             If theTitle IsNot Nothing Then d.PropertyTitle.Text = theTitle
                                             d.ButtonOK.PerformClick()
                                         End Sub)
    End Sub

    ''' <summary>
    ''' When the next window holding the button theButton shows (a question, a message), presses it;
    ''' gives back the window's message once it was answered.
    ''' </summary>
    Friend Function Press(theButton As String) As Func(Of String)
        Dim theMessage As String = Nothing
        Answer(Of Form)(Sub(f)
                            theMessage = String.Join(vbLf, f.Controls.Find("LabelMessage", True).Select(Function(c) c.Text))
                            Click(f, theButton)
                        End Sub, Function(f) f.Controls.Find(theButton, True).Length > 0)
        Return Function() theMessage
    End Function

    ''' <summary>
    ''' Answers the print of a grid: closes its preview, or the message that no printer is installed;
    ''' gives back the title under which it was printed (the document's name, or the message's).
    ''' </summary>
    Friend Function AnswerPrint() As Func(Of String)
        Dim theTitle As String = Nothing
        Answer(Of Form)(Sub(f)
                            theTitle = If(TypeOf f Is PrintPreviewDialog, DirectCast(f, PrintPreviewDialog).Document.DocumentName, f.Text)
                            If Not TypeOf f Is PrintPreviewDialog Then Assert.Equal("No printer is installed.", String.Join(vbLf, f.Controls.Find("LabelMessage", True).Select(Function(c) c.Text)))
                            f.Close()
                        End Sub)
        Return Function() theTitle
    End Function

    ''' <summary>
    ''' When the next window asking a text (or a search: theColumn its column, wholeText the whole
    ''' value) shows, types theValue and presses OK.
    ''' </summary>
    Friend Sub AnswerText(theValue As String, Optional theColumn As String = Nothing, Optional wholeText As Boolean = False)
        Answer(Of Form)(Sub(f)
                            Find(Of TextBox)(f, "TextValue").Text = theValue
                            If theColumn IsNot Nothing Then
                                Dim theColumns As ComboBox = Find(Of ComboBox)(f, "ComboColumn")
                                theColumns.SelectedIndex = theColumns.Items.Cast(Of Object).ToList.FindIndex(Function(i) i.ToString = theColumn)
                            End If
                            If wholeText Then Find(Of CheckBox)(f, "CheckWholeText").Checked = True
                            Click(f, "OK_Button")
                        End Sub, Function(f) f.Controls.Find("TextValue", True).Length > 0)
    End Sub

    ''' <summary>When the next input box of the runtime (InputBox) shows, types theValue and presses OK.</summary>
    Friend Sub AnswerInput(theValue As String)
        Answer(Of Form)(Sub(f)
                            Descendants(f).OfType(Of TextBox).Single.Text = theValue
                            DirectCast(f.AcceptButton, Button).PerformClick()
                        End Sub, Function(f) f.GetType.Name <> "DialogWindow" AndAlso f.AcceptButton IsNot Nothing AndAlso Descendants(f).OfType(Of TextBox).Count = 1)
    End Sub

    ''' <summary>
    ''' When the next check list (columns, categories) shows: puts its items in theOffered, checks
    ''' theChecked, unchecks theUnchecked (every other item too when uncheckOthers), adds theNew, OK.
    ''' </summary>
    Friend Sub AnswerChecks(Optional theChecked As String() = Nothing, Optional theUnchecked As String() = Nothing, Optional theNew As String() = Nothing,
                            Optional uncheckOthers As Boolean = False, Optional theOffered As List(Of String) = Nothing)
        Answer(Of Form)(Sub(f)
                            Dim theList As CheckedListBox = Find(Of CheckedListBox)(f, "CheckListValues")
                            Dim theItems As List(Of String) = theList.Items.Cast(Of Object).Select(Function(i) i.ToString).ToList
                            theOffered?.AddRange(theItems)
                            Dim theMissing As String() = If(theChecked, {}).Concat(If(theUnchecked, {})).Except(theItems).ToArray
                            If theMissing.Length > 0 Then Throw New ArgumentException("not offered: " & String.Join(", ", theMissing))
                            For i As Integer = 0 To theItems.Count - 1
                                If theChecked IsNot Nothing AndAlso theChecked.Contains(theItems(i)) Then
                                    theList.SetItemChecked(i, True)
                                ElseIf uncheckOthers OrElse theUnchecked IsNot Nothing AndAlso theUnchecked.Contains(theItems(i)) Then
                                    theList.SetItemChecked(i, False)
                                End If
                            Next
                            For Each theItem As String In If(theNew, {})
                                Find(Of TextBox)(f, "TextNewValue").Text = theItem
                                Click(f, "Add_Button")
                            Next
                            Click(f, "OK_Button")
                        End Sub, Function(f) f.Controls.Find("CheckListValues", True).Length > 0)
    End Sub

    ''' <summary>
    ''' When the next window of labelled fields (a link, a history entry) shows, fills it with
    ''' theFields (name, value, name, value...: a combo takes the item of that text), OK.
    ''' </summary>
    Friend Sub AnswerRecord(ParamArray theFields As String())
        Answer(Of Form)(Sub(f)
                            For i As Integer = 0 To theFields.Length - 1 Step 2
                                Dim theControl As Control = Find(Of Control)(f, theFields(i))
                                If TypeOf theControl Is ComboBox Then
                                    Dim theCombo As ComboBox = DirectCast(theControl, ComboBox)
                                    theCombo.SelectedIndex = theCombo.Items.IndexOf(theFields(i + 1))
                                Else
                                    theControl.Text = theFields(i + 1)
                                End If
                            Next
                            Click(f, "OK_Button")
                        End Sub, Function(f) f.Controls.Find(theFields(0), True).Length > 0)
    End Sub

    ''' <summary>
    ''' When the next list of records (GridViewDialog) shows: puts its rows in theFound (the values of
    ''' each joined by "|"), selects the first row holding theValue (the first row when Nothing), OK.
    ''' </summary>
    Friend Sub AnswerPick(Optional theValue As String = Nothing, Optional theFound As List(Of String) = Nothing)
        Answer(Of LibraryGlobal.GridViewMgnt.GridViewDialog)(Sub(d)
                                                                 Dim theCells = Function(r As DataGridViewRow) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))
                                                                 Dim theRows As List(Of DataGridViewRow) = d.DataGVlist.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList
                                                                 theFound?.AddRange(theRows.Select(Function(r) String.Join("|", theCells(r))))
                                                                 d.DataGVlist.ClearSelection()
                                                                 theRows.First(Function(r) theValue Is Nothing OrElse theCells(r).Contains(theValue, StringComparer.OrdinalIgnoreCase)).Selected = True
                                                                 d.OK_Button.PerformClick()
                                                             End Sub)
    End Sub

    ''' <summary>When the next zip code window shows, selects the first row holding theValue, OK.</summary>
    Friend Sub AnswerZip(theValue As String)
        Answer(Of ZipCodeDialog)(Sub(z)
                                     Dim theRow As DataGridViewRow = z.DataGridZipCod.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) theValue.Equals(c.Value)))
                                     z.DataGridZipCod.ClearSelection()
                                     theRow.Selected = True
                                     z.OK_Button.PerformClick()
                                 End Sub)
    End Sub

    ''' <summary>
    ''' When the next file window (open or save) shows, gives it thePath and presses its Open or Save
    ''' button (thePath Nothing: cancels it).
    ''' </summary>
    Friend Sub AnswerFile(thePath As String)
        Answer(Of Form)(Sub(f)
                            If thePath Is Nothing Then
                                f.DialogResult = DialogResult.Cancel
                                Return
                            End If
                            ' The window first settles (it fills the list of its folder).
                            Pump(300)
                            Dim theControls As List(Of Control) = Descendants(f).ToList
                            theControls.OfType(Of ComboBox).Single(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = thePath
                            theControls.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                        End Sub, Function(f) TypeOf DialogOf(f) Is FileDialog)
    End Sub

    ''' <summary>
    ''' When the next folder window shows, chooses thePath in it (Nothing: cancels it); its
    ''' description goes to theText.
    ''' </summary>
    Friend Sub AnswerFolder(thePath As String, Optional theText As List(Of String) = Nothing)
        Answer(Of Form)(Sub(f)
                            Dim theDialog As FolderBrowserDialog = DirectCast(DialogOf(f), FolderBrowserDialog)
                            theText?.Add(theDialog.Description)
                            If thePath IsNot Nothing Then theDialog.SelectedPath = thePath
                            f.DialogResult = If(thePath Is Nothing, DialogResult.Cancel, DialogResult.OK)
                        End Sub, Function(f) TypeOf DialogOf(f) Is FolderBrowserDialog)
    End Sub

    ''' <summary>The common dialog (file, folder, colour) that theForm shows under Mono, Nothing for another window.</summary>
    Friend Function DialogOf(theForm As Form) As CommonDialog
        Dim theOwner As Reflection.FieldInfo = theForm.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(theOwner Is Nothing, Nothing, TryCast(theOwner.GetValue(theForm), CommonDialog))
    End Function

    ''' <summary>The controls of a window and of its children.</summary>
    Friend Function Descendants(theControl As Control) As IEnumerable(Of Control)
        Return theControl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ' The next answer goes to a window shown over the main one; a modal window that no answer
    ' takes is closed after 5 seconds, and told as a problem.
    Private Sub Watch(sender As Object, e As EventArgs)
        For Each theForm As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            If theForm Is mainForm OrElse Not theForm.Visible OrElse handled.Contains(theForm) Then Continue For
            If answers.Count > 0 AndAlso answers(0).Key(theForm) Then
                Dim fillIt As Action(Of Form) = answers(0).Value
                answers.RemoveAt(0)
                handled.Add(theForm)
                ' Run outside the tick, so a window the answer opens gets answered too.
                theForm.BeginInvoke(New Action(Sub()
                                                   Try
                                                       fillIt(theForm)
                                                   Catch ex As Exception
                                                       Problems.Add("answer to " & theForm.GetType.Name & " '" & theForm.Text & "' failed: " & ex.ToString)
                                                       theForm.Close()
                                                   End Try
                                               End Sub))
                Exit Sub
            End If
            If Not theForm.Modal Then Continue For
            If Not firstSeen.ContainsKey(theForm) Then firstSeen(theForm) = Now
            If (Now - firstSeen(theForm)).TotalSeconds > 5 Then
                handled.Add(theForm)
                Problems.Add("window not answered: " & theForm.GetType.Name & " '" & theForm.Text & "' " & String.Join(" / ", Texts(theForm)))
                theForm.Close()
            End If
            Exit Sub
        Next
    End Sub

    Private Function Texts(theControl As Control) As IEnumerable(Of String)
        Return theControl.Controls.Cast(Of Control).SelectMany(Function(c) If(TypeOf c Is Label OrElse TypeOf c Is TextBox, {c.Text}, Texts(c)))
    End Function

    ''' <summary>Lets the windows work (and the watcher answer) for a while.</summary>
    Friend Sub Pump(Optional theMilliseconds As Integer = 200)
        Dim theEnd As Date = Now.AddMilliseconds(theMilliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < theEnd
    End Sub

    ''' <summary>The control theName of a window (searched in its children).</summary>
    Friend Function Find(Of T As Control)(theForm As Control, theName As String) As T
        Return DirectCast(theForm.Controls.Find(theName, True).Single(), T)
    End Function

    ''' <summary>Presses the button theName of a window.</summary>
    Friend Sub Click(theForm As Form, theName As String)
        Find(Of Button)(theForm, theName).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs a member of an object that no public member reaches: an event method of a control
    ''' (OnLostFocus, OnDoubleClick...) or a window's own handler.
    ''' </summary>
    Friend Function Run(theObject As Object, theMember As String, ParamArray theArguments As Object()) As Object
        Return theObject.GetType.GetMethod(theMember, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(theObject, theArguments)
    End Function

    ''' <summary>Clicks the link of a link label, as the user does.</summary>
    Friend Sub ClickLink(theLink As LinkLabel)
        Run(theLink, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(theLink.Links(0)))
    End Sub

    Private Declare Function setenv Lib "libc" (theName As String, theValue As String, overwrite As Integer) As Integer
    Private openerDir As String

    ''' <summary>
    ''' What the program gave the system's opener (xdg-open) since the last call, one target a
    ''' line: pages, files, mailto: and tel: links; it waits up to theMilliseconds for theCount of
    ''' them. The first call (Start makes it) puts a stand-in opener first on the PATH of this run
    ''' (also for the runtime's own shell start), which only records them.
    ''' </summary>
    Friend Function Opened(Optional theMilliseconds As Integer = 1000, Optional theCount As Integer = 1) As List(Of String)
        If openerDir Is Nothing Then
            openerDir = Path.Combine(Path.GetTempPath(), "mc-opener-" & Process.GetCurrentProcess.Id)
            Directory.CreateDirectory(openerDir)
            File.WriteAllText(Path.Combine(openerDir, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> """ & Path.Combine(openerDir, "opened.txt") & """" & vbLf)
            Process.Start("chmod", "+x """ & Path.Combine(openerDir, "xdg-open") & """").WaitForExit()
        End If
        ' First again when something put another before it.
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(openerDir & ":") Then
            Dim thePath As String = openerDir & ":" & Environment.GetEnvironmentVariable("PATH")
            Environment.SetEnvironmentVariable("PATH", thePath)
            setenv("PATH", thePath, 1)
        End If
        Dim theFile As String = Path.Combine(openerDir, "opened.txt")
        Dim theEnd As Date = Now.AddMilliseconds(theMilliseconds)
        Do While (Not File.Exists(theFile) OrElse File.ReadAllLines(theFile).Length < theCount) AndAlso Now < theEnd
            Pump(50)
        Loop
        Pump(100)
        If Not File.Exists(theFile) Then Return New List(Of String)
        Dim theLines As List(Of String) = File.ReadAllLines(theFile).ToList
        File.Delete(theFile)
        Return theLines
    End Function

    ''' <summary>The XML file thePath (a file of a book, an export).</summary>
    Friend Function LoadXml(thePath As String) As Xml.XmlDocument
        LoadXml = New Xml.XmlDocument
        LoadXml.Load(thePath)
    End Function

    ''' <summary>Writes theRecords (the XML of a list of records, as the program stores it) as the file theType.xml of theBook.</summary>
    Friend Sub WriteRecords(theBook As String, theType As String, theRecords As String)
        File.WriteAllText(theBook & theType & ".xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Root>" & theRecords & "</Root>")
    End Sub

    ''' <summary>
    ''' Puts contacts in the book's file through its store, one an address ("zip;city;state;country",
    ''' then a category if given), each with a phone; their last names are Lee101, Lee102...
    ''' </summary>
    Friend Sub AddContacts(theBook As String, ParamArray theAddresses As String())
        Dim theContacts As New ClassContactMgnt.ClassContactDB(theBook & "Contact.xml")
        Dim theId As Long = 100
        For Each theAddress As String In theAddresses
            theId += 1
            Dim theParts() As String = theAddress.Split(";"c)
            Dim theContact As New ClassContactView() With {.Id = theId}
            theContact.Contact = New ClassPersonMgnt.ClassPersonView(theId) With {.firstName = "Ann", .lastName = "Lee" & theId}
            theContact.SetAddress("Home", "1 rue Haute", theParts(0), theParts(1), theParts(2), theParts(3))
            theContact.AddPhone("04 75 12 34 " & (theId - 100), "Home")
            If theParts.Length > 4 Then theContact.theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(False, theParts(4)) With {.CategorySelected = New List(Of String) From {theParts(4)}}
            Assert.True(theContacts.Import(theContact))
        Next
        Assert.True(theContacts.SaveIt(True))
    End Sub

    ''' <summary>Puts companies (their names) in the book's file through its store.</summary>
    Friend Sub AddCompanies(theBook As String, ParamArray theNames As String())
        Dim theCompanies As New CompanyMgnt.ClassCompanyDB(theBook & "Company.xml")
        For Each theName As String In theNames
            Assert.True(theCompanies.Import(New ClassCompanyView() With {.companyName = theName}))
        Next
        Assert.True(theCompanies.SaveIt(True))
    End Sub

    ''' <summary>The values of theColumn (its name or index) in the rows of a grid (only the selected ones when onlySelected), in the grid's order.</summary>
    Friend Function Values(theGrid As DataGridView, theColumn As Object, Optional onlySelected As Boolean = False) As String()
        Return theGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow AndAlso (r.Selected OrElse Not onlySelected)).Select(Function(r) CStr(r.Cells(theColumn).Value)).ToArray
    End Function

    ''' <summary>Selects only the rows of a grid whose theColumn (its name or index) holds one of theValues.</summary>
    Friend Sub SelectOnly(theGrid As DataGridView, theColumn As Object, ParamArray theValues As String())
        Dim theRows As List(Of DataGridViewRow) = theGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) theValues.Contains(CStr(r.Cells(theColumn).Value))).ToList
        Assert.Equal(theValues.Distinct.Count, theRows.Select(Function(r) CStr(r.Cells(theColumn).Value)).Distinct.Count)
        theGrid.ClearSelection()
        For Each theRow As DataGridViewRow In theRows
            theRow.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Ends the run: closes the main window; fails when an answer was not used, a window was not
    ''' answered or the program recorded an error.
    ''' </summary>
    Friend Sub Finish()
        Pump(100)
        Dim theLeft As Integer = answers.Count
        answers.Clear()
        ' The watcher still closes a window that the closing shows, rather than leave it waiting.
        If mainForm IsNot Nothing AndAlso Not mainForm.IsDisposed Then mainForm.Dispose()
        mainForm = Nothing
        watcher.Stop()
        Dim theErrors As List(Of String) = LibraryGlobal.ErrorListMgnt.theErrorList.Items().Select(Function(i) i.Message & " | " & i.Detail).ToList()
        Assert.True(Problems.Count = 0 AndAlso theErrors.Count = 0 AndAlso theLeft = 0,
                    String.Join(vbLf, Problems.Concat(theErrors)) & If(theLeft > 0, vbLf & theLeft & " answer(s) not used", ""))
    End Sub

End Module

''' <summary>An SMTP server of the test's own on 127.0.0.1 that keeps each mail's recipients and data.</summary>
Friend Class SmtpListener
    Implements IDisposable

    Private ReadOnly theListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    Private ReadOnly theMails As New List(Of String)

    Friend Sub New()
        theListener.Start()
        Dim theThread As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        theThread.Start()
    End Sub

    ''' <summary>The port it listens on.</summary>
    Friend ReadOnly Property Port As Integer
        Get
            Return CType(theListener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    ''' <summary>The mails received, once theCount of them came (or after 5 seconds).</summary>
    Friend Function Mails(theCount As Integer) As List(Of String)
        Dim theEnd As Date = Now.AddSeconds(5)
        Do While Now < theEnd
            SyncLock theMails
                If theMails.Count >= theCount Then Exit Do
            End SyncLock
            Harness.Pump(50)
        Loop
        SyncLock theMails
            Return theMails.ToList
        End SyncLock
    End Function

    Private Sub Serve()
        Try
            Do
                Using theClient As Net.Sockets.TcpClient = theListener.AcceptTcpClient(), theStream As Net.Sockets.NetworkStream = theClient.GetStream(),
                      theReader As New StreamReader(theStream), theWriter As New StreamWriter(theStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    theWriter.WriteLine("220 localhost")
                    Dim theMail As New Text.StringBuilder
                    Dim inData As Boolean = False
                    Do
                        Dim theLine As String = theReader.ReadLine()
                        If theLine Is Nothing Then Exit Do
                        If inData Then
                            If theLine = "." Then
                                inData = False
                                SyncLock theMails
                                    theMails.Add(theMail.ToString)
                                End SyncLock
                                theMail.Clear()
                                theWriter.WriteLine("250 OK")
                            Else
                                theMail.AppendLine(theLine)
                            End If
                        ElseIf theLine.StartsWith("DATA", StringComparison.OrdinalIgnoreCase) Then
                            inData = True
                            theWriter.WriteLine("354 go on")
                        ElseIf theLine.StartsWith("QUIT", StringComparison.OrdinalIgnoreCase) Then
                            theWriter.WriteLine("221 bye")
                            Exit Do
                        Else
                            If theLine.StartsWith("RCPT", StringComparison.OrdinalIgnoreCase) Then theMail.AppendLine(theLine)
                            theWriter.WriteLine("250 OK")
                        End If
                    Loop
                End Using
            Loop
        Catch ex As Exception
            ' The listener was stopped.
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        theListener.Stop()
    End Sub

End Class

''' <summary>
''' A test of the program: it starts behind the licence check as the program's start does
''' (Harness.Start), and ends on the harness's checks (no error recorded, no window left unanswered).
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Sub New()
        Harness.Start()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

End Class
