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
        MainDir = Path.Combine(Path.GetTempPath(), "mc-" & Guid.NewGuid.ToString("N").Substring(0, 8)) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(MainDir)
        ProgramMainDir = MainDir
        ' The main window stays half set up when another copy of the program runs (DetectUsing's
        ' lock in the temp folder): a test run of another worktree must not count as one.
        Dim theLock As Reflection.FieldInfo = GetType(Library.Tool.DetectUsing).GetField("lockFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        If theLock.GetValue(Nothing) Is Nothing Then theLock.SetValue(Nothing, New FileStream(Path.Combine(Path.GetTempPath(), "mc-run-" & Process.GetCurrentProcess.Id & ".lock"), FileMode.Create))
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
    ''' Opens the main window on theBook as AddressBookMgnt.ShowAddressBook does (the free
    ''' edition's message after the opening is answered).
    ''' </summary>
    Friend Function ShowMain(theBook As String) As AddressBookForm
        Answer(Of Form)(Sub(f) Click(f, "OK_Button"), Function(f) f.Text = "Shareware")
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

    ''' <summary>
    ''' When the next file window (open or save) shows, gives it thePath and presses its Open or Save button.
    ''' </summary>
    Friend Sub AnswerFile(thePath As String)
        Answer(Of Form)(Sub(f)
                            Dim theControls As List(Of Control) = Descendants(f).ToList
                            theControls.OfType(Of ComboBox).Single(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = thePath
                            theControls.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                        End Sub, Function(f) f.GetType.Name = "DialogForm")
    End Sub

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
        ' First again when a test put an opener of its own before it.
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(openerDir & ":") Then
            Dim thePath As String = openerDir & ":" & Environment.GetEnvironmentVariable("PATH")
            Environment.SetEnvironmentVariable("PATH", thePath)
            setenv("PATH", thePath, 1)
        End If
        ' Another stand-in put first on the PATH since (a test of its own) gives way again.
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

    ''' <summary>
    ''' Ends the run: closes the main window; fails when an answer was not used, a window was not
    ''' answered or the program recorded an error.
    ''' </summary>
    Friend Sub Finish()
        Pump(100)
        Dim theLeft As Integer = answers.Count
        answers.Clear()
        watcher.Stop()
        If mainForm IsNot Nothing AndAlso Not mainForm.IsDisposed Then mainForm.Dispose()
        mainForm = Nothing
        Dim theErrors As List(Of String) = LibraryGlobal.ErrorListMgnt.theErrorList.Items().Select(Function(i) i.Message & " | " & i.Detail).ToList()
        Assert.True(Problems.Count = 0 AndAlso theErrors.Count = 0 AndAlso theLeft = 0,
                    String.Join(vbLf, Problems.Concat(theErrors)) & If(theLeft > 0, vbLf & theLeft & " answer(s) not used", ""))
    End Sub

End Module
