''' <summary>
''' Start of the program: its documents folder with the preferences, the licence and the language,
''' then the main window. The message loop runs until the program is closed (ExitProgram, through
''' AppMgnt.CloseProgram); closing only the main window keeps it running, with the launcher.
''' </summary>
Module ProgramStart

    Public Sub Main()
        Try
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            ' The preferences live in the program's folder of the user's documents; they may name
            ' another main folder (ButtonStatusMyDocuments, DefaultMainDirectory).
            Dim documentsDir As String = LibraryGlobal.FileSystemLib.CheckPath(LibraryGlobal.AppMgnt.GetDocumentsPath(True))
            If Not LibraryGlobal.PreferencesMgnt.ChangePrefsDirectory(documentsDir, False) Then
                LibraryGlobal.ErrorListMgnt.AddError("Program- opening preferences file operation failed.|" & documentsDir)
            End If
            ProgramMainDir = LibraryGlobal.FileSystemLib.CheckPath(LibraryGlobal.PreferencesMgnt.GetPreferences("DefaultMainDirectory", documentsDir))
            If Not IO.Directory.Exists(ProgramMainDir) Then ProgramMainDir = documentsDir
            LibraryGlobal.LogEventManagement.ChangeLogDirectory(ProgramMainDir & "Log")

            ' Without a key that passes the check, the free edition runs.
            LibraryGlobal.LicenceKeyManagement.currentLicence = New LibraryGlobal.LicenceKeyManagement.ClassLicence
            With LibraryGlobal.LicenceKeyManagement.currentLicence
                If Not .OpenKeys(ProgramMainDir & "Licence.lic") OrElse Not .CheckLicence(My.Application.Info.Title) Then .IsNone = True
            End With

            If Not LibraryGlobal.LanguageMgnt.LoadAppLanguage(IO.Path.Combine(ProgramMainDir, "Language", "Language.xml"), False, ProgramMainDir & "Backup") Then
                LibraryGlobal.ErrorListMgnt.AddError("Program- loading language database operation failed.|" & ProgramMainDir)
            End If

            ShowAddressBook(Nothing, LibraryGlobal.PreferencesMgnt.GetPreferences("Log", False, "Global"))
            AddHandler Application.Idle, AddressOf ShowLauncher
            Application.Run()
        Catch ex As Exception
            LibraryGlobal.ErrorListMgnt.AddError("Program- starting operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When no window is left (Quit closes only the main window), the launcher shows: its Launch
    ''' button and recent books open the main window again; closing it ends the program.
    ''' </summary>
    Friend Sub ShowLauncher(sender As Object, e As EventArgs)
        If Application.OpenForms.Count > 0 Then Return
        RemoveHandler Application.Idle, AddressOf ShowLauncher
        Using theLauncher As New AddressBookOptions(ProgramMainDir, True)
            theLauncher.ShowDialog()
        End Using
        If Application.OpenForms.Count = 0 Then
            LibraryGlobal.AppMgnt.CloseProgram()
        Else
            AddHandler Application.Idle, AddressOf ShowLauncher
        End If
    End Sub

End Module
