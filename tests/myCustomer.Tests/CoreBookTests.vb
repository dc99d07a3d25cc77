''' <summary>
''' The program's address book on the XML data layer: a book made with a password is encrypted
''' on disk, opens again with that password and is refused with a wrong one or none.
''' </summary>
<Collection("Core")>
Public Class CoreBookTests
    Implements IDisposable

    Private ReadOnly theDir As String = Path.Combine(Path.GetTempPath(), "corebook-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Directory.CreateDirectory(theDir)
        ' The book takes its backup settings from the preferences.
        LibraryGlobal.PreferencesMgnt.ChangePrefsDirectory(theDir & "Prefs")
        LibraryGlobal.PreferencesMgnt.SetPreferences("BackupAuto", True, "Backup")
        LibraryGlobal.PreferencesMgnt.SetPreferences("BackupMonthRotation", 2, "Backup")
        LibraryGlobal.PreferencesMgnt.SetPreferences("BackupFolder", theDir & "Backup", "Backup")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(theDir, True)
    End Sub

    Private Function OpenBook(ByVal thePassword As String) As myCustomer.AddressBookManager
        Dim theBook As New myCustomer.AddressBookManager(theDir & "Backup", 2, True, False, False)
        Return If(theBook.SetDatabaseDirectory(theDir, Nothing, Nothing, thePassword, False, False, False, False), theBook, Nothing)
    End Function

    <Fact>
    Public Sub A_book_with_a_password_is_encrypted_and_opens_only_with_it()
        Dim theBook As New myCustomer.AddressBookManager(theDir & "Backup", 2, True, False, False)
        Assert.True(theBook.SetDatabaseDirectory(theDir, Nothing, Nothing, "s3cret", True, False, False, False))
        theBook.SetElementValue(LibraryGlobal.XmlDataMgnt.CheckXmlPath("/Root/AddressBook") & "Title", "Customers of the north", True)
        Assert.True(theBook.SaveDB())
        Assert.True(theBook.theContacts.Save())

        For Each theFile As String In {"AddressBook.xml", "Contact.xml", "Company.xml"}
            Assert.False(LibraryGlobal.XmlDataMgnt.IsXmlFile(theDir & theFile), theFile)
        Next
        Assert.DoesNotContain("Customers of the north", File.ReadAllText(theDir & "AddressBook.xml"))

        Dim reopened As myCustomer.AddressBookManager = OpenBook("s3cret")
        Assert.NotNull(reopened)
        Assert.Equal(theBook.Id, reopened.Id)
        Assert.Equal("Customers of the north", reopened.GetElementValuePath("/Root/AddressBook/Title"))
        Assert.NotNull(reopened.theContacts)
        Assert.Equal(theBook.theContacts.Id, reopened.theContacts.Id)

        Assert.Null(OpenBook("wrong"))
        Assert.Null(OpenBook(Nothing))
    End Sub

    <Fact>
    Public Sub A_book_without_a_password_is_plain_xml_and_is_backed_up_before_saving()
        Dim theBook As New myCustomer.AddressBookManager(theDir & "Backup", 2, True, False, False)
        Assert.True(theBook.SetDatabaseDirectory(theDir, Nothing, Nothing, Nothing, True, False, False, False))
        Assert.True(theBook.SaveDB())
        Assert.True(LibraryGlobal.XmlDataMgnt.IsXmlFile(theDir & "AddressBook.xml"))

        Dim reopened As myCustomer.AddressBookManager = OpenBook(Nothing)
        Assert.NotNull(reopened)
        reopened.SetElementValue("/Root/AddressBook/Notes", "second session", True)
        Assert.True(reopened.SaveDB())

        Dim rotation As String = theDir & "Backup" & Path.DirectorySeparatorChar & "1_AddressBook_sav_" & reopened.Id & ".xml"
        Assert.True(File.Exists(rotation))
        Assert.DoesNotContain("second session", File.ReadAllText(rotation))
        Assert.Contains("second session", File.ReadAllText(theDir & "AddressBook.xml"))
    End Sub

End Class
