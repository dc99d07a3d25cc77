''' <summary>
''' The core of LibraryGlobal: error list, log, labels and messages, XML stores (plain and
''' encrypted, backups), record cards and preferences. These use module state, so they run in
''' one collection.
''' </summary>
Public Class CoreTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance works in its own folder under the system temp path, named with a GUID in
    ''' "N" form, so one test's stores, logs and backups never meet another test's files.
    ''' </summary>
    Private ReadOnly theDir As String = Path.Combine(Path.GetTempPath(), "core-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(theDir)
    End Sub

    ''' <summary>
    ''' Label lookups read the current language from a module field, so it is cleared before its
    ''' folder is deleted; otherwise a later test would still see this test's Language object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        LanguageMgnt.currentLanguage = Nothing
        Directory.Delete(theDir, True)
    End Sub

    Private Function InDir(ByVal theName As String) As String
        Return Path.Combine(theDir, theName)
    End Function

    <Fact>
    Public Sub An_error_is_recorded_listed_and_logged()
        LogEventManagement.ChangeLogDirectory(InDir("Log"))
        ' The error list is shared module state that earlier tests may already have filled, so the
        ' checks count from its size before the call.
        Dim before As Integer = ErrorListMgnt.theErrorList.Items.Count

        ' The assertions expect the text before the vertical bar as Message and the text after it
        ' as Detail. They expect "CoreTest", the part before the hyphen, as Domain. With the fifth
        ' argument True the error also joins the list.
        ErrorListMgnt.AddError("CoreTest- reading the book failed.|disk is full", False, False, True, True, LogEventManagement.TypeOfLog.File)

        Assert.True(ErrorListMgnt.theErrorList.stateErrorList())
        Dim theItem As ErrorListMgnt.ErrorItem = ErrorListMgnt.theErrorList.Items.Last
        Assert.Equal(before + 1, ErrorListMgnt.theErrorList.Items.Count)
        Assert.Equal("CoreTest", theItem.Domain)
        Assert.Equal("CoreTest- reading the book failed.", theItem.Message)
        Assert.Equal("disk is full", theItem.Detail)
        Assert.Contains("disk is full", File.ReadAllText(InDir("Log/Logs.xml")))
        ' Without addToList the error only reaches the log.
        ErrorListMgnt.AddError("CoreTest- only logged.|x", False, False, True, False)
        ' The count is still one above the start, because the second call, with the fifth argument
        ' False, left the list alone.
        Assert.Equal(before + 1, ErrorListMgnt.theErrorList.Items.Count)
    End Sub

    <Fact>
    Public Sub A_log_line_reaches_the_log_file_and_the_table()
        ' The file checked below is Log/Server.xml, so the last argument names the log file in the
        ' given directory.
        LogEventManagement.ChangeLogDirectory(InDir("Log"), False, InDir("Backup"), "Server")
        ' logActivity gates logIt: the line written while it is True reaches the file, and the
        ' line written after it is set to False does not.
        Dim theObject As New LogEventManagement.ClassLogIt With {.InfoLabel = "CoreLog", .logActivity = True}

        theObject.logIt("first step done")
        theObject.logActivity = False
        theObject.logIt("not traced")
        ' The flush comes before the file is read, since lines from logIt need not be on disk
        ' until then.
        LogEventManagement.FlushTheLogs()

        Dim content As String = File.ReadAllText(InDir("Log/Server.xml"))
        Assert.Contains("first step done", content)
        Assert.DoesNotContain("not traced", content)
        Dim theTable As DataTable = LogEventManagement.GetTableLogs()
        Assert.True(theTable.Columns.Count >= 5)
        ' The row is found by its message, taking the last match, because the shared log can hold
        ' lines from other tests.
        Dim theRow As DataRow = theTable.Rows.Cast(Of DataRow).Last(Function(r) CStr(r(3)) = "first step done")
        Assert.Equal("CoreLog", CStr(theRow(4)))
        Assert.Equal(Now.ToString("yyyy-MM-dd"), CStr(theRow(2)))
        ' A stopped log keeps only the errors.
        LogEventManagement.StartOrStopLog(False)
        LogEventManagement.WriteTheLog("ignored line", "CoreLog")
        LogEventManagement.WriteTheLog("kept error", LogEventManagement.TypeOfLog.Error)
        ' Logging is switched back on before any assertion, so the shared log keeps running for
        ' other tests even when a check below fails.
        LogEventManagement.StartOrStopLog(True)
        content = File.ReadAllText(InDir("Log/Server.xml"))
        Assert.DoesNotContain("ignored line", content)
        Assert.Contains("kept error", content)
    End Sub

    <Fact>
    Public Sub A_label_is_read_in_its_culture_and_falls_back_to_the_default()
        Dim theFile As String = InDir("Language/Language.xml")
        Dim theLanguage As New LanguageMgnt.Language(theFile)
        LanguageMgnt.currentLanguage = theLanguage
        ' English gets indexes 1 and 4, France only 1 and Deutsch only 2, so the lookups below hit
        ' both a text in the chosen language and the English fallback.
        theLanguage.SetClassMessage("CoreBook", 1, "Titre", "France", True, False)
        theLanguage.SetClassMessage("CoreBook", 1, "Title", "English", True, False)
        theLanguage.SetClassMessage("CoreBook", 4, "Notes", "English", True, False)
        theLanguage.SetClassMessage("CoreBook", 2, "Zwei", "Deutsch", True, False)
        ' Registering again keeps the first text unless updateMsg is set.
        theLanguage.SetClassMessage("CoreBook", 1, "Autre", "France", True, False)

        ' With France active, index 4 is missing in France and gives the English text. The English
        ' count is 4 although only indexes 1 and 4 were set, so the count follows the highest
        ' index, not the number of entries.
        Assert.True(theLanguage.SetCountryUsing("France"))
        Assert.Equal("Titre", LanguageMgnt.GetClassLabel("CoreBook", 1))
        Assert.Equal("Notes", LanguageMgnt.GetClassLabel("CoreBook", 4))
        Assert.Equal(4, LanguageMgnt.GetClassLabelCount("CoreBook", "English"))
        ' The language name matches regardless of case. Under Deutsch, index 1 falls back to
        ' English and index 2 has its own text.
        Assert.True(theLanguage.SetCountryUsing("deutsch"))
        Assert.Equal("Title", LanguageMgnt.GetClassLabel("CoreBook", 1))
        Assert.Equal("Zwei", LanguageMgnt.GetClassLabel("CoreBook", 2))
        Assert.Null(LanguageMgnt.GetClassLabel("CoreBook", 3, Nothing, False))
        Assert.False(theLanguage.SetCountryUsing("Klingon"))

        ' The labels file keeps them.
        Assert.True(theLanguage.WriteToFile(Nothing, True, True))
        ' A new object on the same file returns the French label, so WriteToFile kept each text
        ' with its language. The module field is pointed at this object because GetClassLabel
        ' reads the current language.
        Dim reloaded As New LanguageMgnt.Language(theFile)
        Assert.True(reloaded.SetCountryUsing("France"))
        LanguageMgnt.currentLanguage = reloaded
        Assert.Equal("Titre", LanguageMgnt.GetClassLabel("CoreBook", 1))
    End Sub

    <Fact>
    Public Sub A_numbered_message_is_read_in_the_current_language()
        ' Nothing in this test writes this file, so the texts checked below come from the Language
        ' object without a file.
        Dim theLanguage As New LanguageMgnt.Language(InDir("Language.xml"))
        LanguageMgnt.currentLanguage = theLanguage

        Assert.True(theLanguage.SetCountryUsing("France"))
        Assert.Equal("Fermer", LanguageMgnt.GetMessage(33))
        Assert.Equal("Fichiers XML (*.xml)|*.xml", theLanguage.GetMessage(ParamMgnt.ParamID.ParamXmlFile, Nothing, False))
        Assert.True(theLanguage.SetCountryUsing("English"))
        Assert.Equal("Close", LanguageMgnt.GetMessage(LanguageMgnt.userMessageID.okButton))
        ' An unknown message number yields an empty string.
        Assert.Equal("", LanguageMgnt.GetMessage(9999))
    End Sub

    <Fact>
    Public Sub A_book_file_is_written_and_read_back_with_and_without_a_password()
        Dim plainFile As String = InDir("Plain.xml")
        Dim theBook As New XmlDataMgnt.XmlMgnt(plainFile)
        Assert.True(theBook.CreateDefaultRoot("Contacts", "42"))
        Assert.True(theBook.AddElement("/Root/Contacts", "Name", "Ann Lee"))
        Assert.True(theBook.SaveIt(True))
        Assert.True(XmlDataMgnt.IsXmlFile(plainFile))
        Dim plainCopy As New XmlDataMgnt.XmlMgnt(plainFile)
        Assert.Equal("Ann Lee", plainCopy.GetElementValuePath("/Root/Contacts/Name"))
        Assert.False(plainCopy.CheckAttributeID("/Root/"))
        Assert.Equal(42L, plainCopy.Id)

        Dim secretFile As String = InDir("Secret.xml")
        ' The sixth constructor argument is the password. The saved file is then not recognised as
        ' XML and does not hold the stored name in clear text. Only an object opened with the same
        ' password reads the value back.
        Dim secretBook As New XmlDataMgnt.XmlMgnt(secretFile, False, Nothing, "Root", False, "s3cret")
        secretBook.CreateDefaultRoot("Contacts")
        secretBook.SetElementValue("/Root/Contacts/Name", "Bob Moe")
        Assert.True(secretBook.SaveIt(True))
        Assert.False(XmlDataMgnt.IsXmlFile(secretFile))
        Assert.DoesNotContain("Bob Moe", File.ReadAllText(secretFile))
        Dim secretCopy As New XmlDataMgnt.XmlMgnt(secretFile, False, Nothing, "Root", False, "s3cret")
        Assert.Equal("Bob Moe", secretCopy.GetElementValuePath("/Root/Contacts/Name"))

        ' Removing the password writes plain XML again.
        secretCopy.SetPassword(Nothing)
        Assert.True(secretCopy.SaveIt())
        Assert.True(XmlDataMgnt.IsXmlFile(secretFile))
    End Sub

    <Fact>
    Public Sub A_wrong_password_is_refused_and_the_file_kept()
        Dim theFile As String = InDir("Book.xml")
        Dim theBook As New XmlDataMgnt.XmlMgnt(theFile, False, Nothing, "Root", False, "right")
        theBook.CreateDefaultRoot("Contacts")
        theBook.SetElementValue("/Root/Contacts/Name", "Cy Roe")
        theBook.SaveIt(True)
        ' The encrypted bytes are kept so the end of the test can show that no failed load or save
        ' changed the file.
        Dim content As Byte() = File.ReadAllBytes(theFile)

        Dim wrong As New XmlDataMgnt.XmlMgnt(theFile)
        ' After a failed load, reading throws InvalidOperationException and SaveIt returns False,
        ' so a wrong password cannot overwrite the file.
        Assert.False(wrong.LoadTheFile(theFile, "wrong"))
        Assert.Throws(Of InvalidOperationException)(Function() wrong.GetElementValuePath("/Root/Contacts/Name"))
        Assert.False(wrong.SaveIt(True))
        Assert.False(New XmlDataMgnt.XmlMgnt(theFile).LoadTheFile(theFile))
        Assert.Equal(content, File.ReadAllBytes(theFile))
        Assert.True(wrong.LoadTheFile(theFile, "right"))
        Assert.Equal("Cy Roe", wrong.GetElementValuePath("/Root/Contacts/Name"))
    End Sub

    <Fact>
    Public Sub Saving_rotates_the_backups_and_keeps_one_for_the_month()
        Dim theFile As String = InDir("Contact.xml")
        Dim backupDir As String = InDir("Backup")
        Dim first As New XmlDataMgnt.XmlMgnt(theFile)
        first.CreateDefaultRoot("Contacts", "7")
        For Each version As String In {"v1", "v2", "v3", "v4"}
            ' A new object for each pass makes every pass a separate session on the same file,
            ' with two rotating backups and one monthly backup.
            Dim session As New XmlDataMgnt.XmlMgnt(theFile) With {.backupBeforeSaving = True, .backupRotation = 2, .backupMonth = True, .backupFolderTarget = backupDir}
            session.SetElementValue("/Root/Version", version)
            ' Trace: each session's first save moves 1_ to 2_ and copies the file as it was into
            ' 1_. After the v4 save, 1_ holds v3 and 2_ holds v2, and with a rotation of 2 there
            ' is no 3_.
            Assert.True(session.SaveIt(True, Nothing, False, False, False, "7_"))
            ' A second save of the same session makes no new backup.
            session.SetElementValue("/Root/Note", "again")
            Assert.True(session.SaveIt(True, Nothing, False, False, False, "7_"))
        Next

        Dim versionOf = Function(f As String) New XmlDataMgnt.XmlMgnt(Path.Combine(backupDir, f)).GetElementValuePath("/Root/Version")
        Assert.Equal("v3", versionOf("1_Contact_sav_7.xml"))
        Assert.Equal("v2", versionOf("2_Contact_sav_7.xml"))
        Assert.False(File.Exists(Path.Combine(backupDir, "3_Contact_sav_7.xml")))
        ' The monthly backup is the state before the month's first save.
        Assert.True(File.Exists(Path.Combine(backupDir, "Contact_bak_7_" & Now.ToString("MM") & ".xml")))
        ' This backup has no Version element, so it was taken before v1 was set, and the later
        ' saves of the month did not replace it.
        Assert.Null(versionOf("Contact_bak_7_" & Now.ToString("MM") & ".xml"))
        Assert.Equal("v4", New XmlDataMgnt.XmlMgnt(theFile).GetElementValuePath("/Root/Version"))
    End Sub

    <Fact>
    Public Sub A_record_card_is_rendered_from_its_node_and_xsl()
        Dim theStore As New XmlDataMgnt.XmlMgnt(InDir("Contact.xml"))
        theStore.CreateDefaultRoot("Contacts")
        ' CreateNode gives a Contact element that gets its id and children before AddNode attaches
        ' it under Contacts. FindElement then finds it by id 101.
        Dim theRecord As Xml.XmlNode = theStore.CreateNode("/Root/Contacts", "Contact")
        theStore.SetAttribute(theRecord, theStore.CreateAttribute("id", "101"))
        theStore.AddElement(theRecord, "LastName", "Lee")
        theStore.AddElement(theRecord, "Web", "www.example.org")
        ' The html check at the end expects a line feed where this text has "[BR]".
        theStore.AddElement(theRecord, "Notes", "first[BR]second")
        ' The bytes 1, 2 and 3 are stored as Base64. SaveLogo writes them back as raw bytes to
        ' Image.png, which the card refers to by file name.
        theStore.AddElement(theRecord, "Logo", Convert.ToBase64String({1, 2, 3}))
        ' "Hobby" becomes a label and value row in the card, while "Pet", whose value is empty,
        ' does not appear.
        Assert.True(theStore.XmlPushDictionaryList(theRecord, "/Root/Contacts/Contact", New Dictionary(Of String, String) From {{"Hobby", "chess"}, {"Pet", ""}}))
        Assert.True(theStore.AddNode("/Root/Contacts", theRecord))
        Dim nodeFile As String = InDir("ContactNode.xml")
        ' Only the found Contact node is written, so in the card file the paths start at
        ' "/Contact/".
        Assert.True(XmlDataMgnt.WriteNodeToFile(theStore.FindElement("/Root/Contacts", "Contact", "id", "101"), nodeFile))

        Dim theCard As New XmlDataMgnt.XmlMgnt(nodeFile, False, Nothing, "Root", False, Nothing, False, Nothing, True)
        Assert.True(theCard.SaveLogo("/Contact/", InDir("Image.png")))
        theCard.ChangeNotes("/Contact/")
        theCard.CheckWeb("/Contact/")
        theCard.CheckCustom("/Contact/", "Customs")
        ' The stylesheet is looked up in an xsl folder beside the test assembly, so it has to be
        ' copied to the output directory.
        Dim html As String = XsltDataMgnt.GetFromXSLTfile(nodeFile, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xsl", "Contact-EN.xsl"))

        ' Whitespace between tags is removed so adjacent cells can be matched as one string,
        ' whatever indentation the transform produced.
        html = Text.RegularExpressions.Regex.Replace(html, ">\s+<", "><")
        Assert.Equal({CByte(1), CByte(2), CByte(3)}, File.ReadAllBytes(InDir("Image.png")))
        Assert.Contains("Contact card", html)
        Assert.Contains("<td class=""value"">Lee</td>", html)
        Assert.Contains("href=""http://www.example.org""", html)
        Assert.Contains("src=""Image.png""", html)
        Assert.Contains("<td class=""label"">Hobby</td><td class=""value"">chess</td>", html)
        Assert.DoesNotContain("Pet", html)
        Assert.Contains("first" & vbLf & "second", html)
    End Sub

    <Fact>
    Public Sub A_preference_and_a_recent_file_are_kept_across_a_reload()
        Assert.True(PreferencesMgnt.ChangePrefsDirectory(InDir("Prefs")))
        PreferencesMgnt.SetPreferences("Port", 8080, "HttpNetwork")
        PreferencesMgnt.SetPreferences("Log", True)
        PreferencesMgnt.SetPreferences("CustomsTableLine", New Collection From {"Hobby", "Pet"}, "Contact")
        PreferencesMgnt.AddRecentFile(InDir("BookA"))
        PreferencesMgnt.AddRecentFile(InDir("BookB"))
        ' Adding BookA again does not duplicate it: it is back in first place, with BookB second
        ' and no third entry.
        PreferencesMgnt.AddRecentFile(InDir("BookA"))

        ' An empty folder gives the default 8075, so the values belong to the folder; switching
        ' back loads them again.
        Assert.True(PreferencesMgnt.ChangePrefsDirectory(InDir("Other")))
        Assert.Equal(8075, PreferencesMgnt.GetPreferences("Port", 8075, "HttpNetwork"))
        Assert.True(PreferencesMgnt.ChangePrefsDirectory(InDir("Prefs")))

        Assert.Equal(8080, PreferencesMgnt.GetPreferences("Port", 8075, "HttpNetwork"))
        Assert.Equal(True, PreferencesMgnt.GetPreferences("Log", False, "Global"))
        Assert.Equal({"Hobby", "Pet"}, PreferencesMgnt.GetPreferencesColl("CustomsTableLine", "Contact").Cast(Of String).ToArray)
        Assert.Equal(InDir("BookA"), PreferencesMgnt.GetRecentFile("File1"))
        Assert.Equal(InDir("BookB"), PreferencesMgnt.GetRecentFile("File2"))
        Assert.Equal("", PreferencesMgnt.GetPreferences("File3", Nothing, "RecentFiles"))
        PreferencesMgnt.RemoveRecentFile(InDir("BookA"))
        ' Removing BookA moves BookB up to File1.
        Assert.Equal(InDir("BookB"), PreferencesMgnt.GetRecentFile("File1"))
    End Sub

End Class
