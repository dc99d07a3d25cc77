Namespace LibraryGlobal

    ''' <summary>
    ''' Application and system helpers: documents folder, phone calls, the program's pages, system
    ''' information, release check, program exit.
    ''' </summary>
    Public Module AppMgnt

        Private Const cGlobal As String = "Global"

        ''' <summary>
        ''' Opens a page, a file or a URI (mailto:, tel:, skype:) with the system's default handler:
        ''' xdg-open on Linux, the shell elsewhere.
        ''' </summary>
        ''' <returns>True when the handler was started.</returns>
        Public Function OpenWithDefaultHandler(theTarget As String) As Boolean
            If Len(theTarget) <= 0 Then Return False
            If Environment.OSVersion.Platform = PlatformID.Unix OrElse Environment.OSVersion.Platform = PlatformID.MacOSX Then
                Process.Start(New ProcessStartInfo("xdg-open", """" & theTarget.Replace("""", "\""") & """") With {.UseShellExecute = False})
            Else
                Process.Start(New ProcessStartInfo(theTarget) With {.UseShellExecute = True})
            End If
            Return True
        End Function

        ''' <summary>
        ''' The program's folder in the user's documents, ending with a separator.
        ''' </summary>
        ''' <param name="createIt">True to create it when missing.</param>
        ''' <param name="traceActivity">True to log the activity.</param>
        Public Function GetDocumentsPath(Optional createIt As Boolean = False, Optional traceActivity As Boolean = False) As String
            Dim thePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Application.ProductName) & Path.DirectorySeparatorChar
            Try
                If createIt AndAlso Not Directory.Exists(thePath) Then
                    Directory.CreateDirectory(thePath)
                    If traceActivity Then LogEventManagement.WriteTheLog("Documents folder created: " & thePath)
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError("AppMgnt- creating documents folder failed: " & thePath & "|" & ex.Message)
            End Try
            Return thePath
        End Function

        ''' <summary>
        ''' Tells whether a number can be dialled and, with callIt, dials it by the phone mode of the
        ''' options (preferences of the section Global): Skype (SkypeCallMode, SkypeCallModeAccess to
        ''' start the call at once), a phone program (Phone, PhoneProgram: the number is its
        ''' argument), a web phone (PhoneWeb, PhoneProgramWeb: the number ends the address), else the
        ''' system's tel: handler.
        ''' </summary>
        ''' <param name="theNumber">Phone number; spaces, dots, dashes and brackets are dropped.</param>
        ''' <param name="theOwner">Not used.</param>
        ''' <param name="callIt">True (the default) to dial, False only to check the number.</param>
        ''' <param name="theLabel">Not used.</param>
        ''' <returns>True when the number has digits (and, with callIt, when the call was started).</returns>
        Public Function CallThisNumber(theNumber As String, Optional theOwner As Object = Nothing, Optional callIt As Boolean = True, Optional theLabel As Object = Nothing) As Boolean
            Try
                Dim theDigits As String = Text.RegularExpressions.Regex.Replace(If(theNumber, ""), "[\s\.\-\(\)/]", "")
                If Not Text.RegularExpressions.Regex.IsMatch(theDigits, "^\+?[0-9]+$") Then Return False
                If Not callIt Then Return True
                If CBool(PreferencesMgnt.GetPreferences("SkypeCallMode", False, cGlobal)) Then
                    Return OpenWithDefaultHandler("skype:" & theDigits & If(CBool(PreferencesMgnt.GetPreferences("SkypeCallModeAccess", False, cGlobal)), "?call", ""))
                End If
                Dim theProgram As String = CStr(PreferencesMgnt.GetPreferences("PhoneProgram", "", cGlobal))
                If CBool(PreferencesMgnt.GetPreferences("Phone", False, cGlobal)) AndAlso File.Exists(theProgram) Then
                    Process.Start(theProgram, theDigits)
                    Return True
                End If
                Dim theWebPhone As String = CStr(PreferencesMgnt.GetPreferences("PhoneProgramWeb", "", cGlobal))
                If CBool(PreferencesMgnt.GetPreferences("PhoneWeb", False, cGlobal)) AndAlso Len(theWebPhone) > 0 Then
                    Return OpenWithDefaultHandler(theWebPhone & Uri.EscapeDataString(theDigits))
                End If
                Return OpenWithDefaultHandler("tel:" & theDigits)
            Catch ex As Exception
                ErrorListMgnt.AddError("AppMgnt- calling phone number failed: " & theNumber & "|" & ex.Message, True)
            End Try
            Return False
        End Function

        ''' <summary>Opens the program's blog (on the host of the language message 100).</summary>
        Public Sub DisplayBlog()
            OpenWithDefaultHandler($"https://{LanguageMgnt.GetMessage(eMsg.ProjectURL)}/blog/")
        End Sub

        ''' <summary>Opens the program's video channel (a search of the program's name).</summary>
        Public Sub DisplayYoutube()
            OpenWithDefaultHandler("https://www.youtube.com/results?search_query=" & Uri.EscapeDataString(Application.ProductName))
        End Sub

        ''' <summary>Opens the program's social page (a search of the program's name).</summary>
        Public Sub DisplayTwitter()
            OpenWithDefaultHandler("https://twitter.com/search?q=" & Uri.EscapeDataString(Application.ProductName))
        End Sub

        ''' <summary>
        ''' System, runtime and user information, one fact a line.
        ''' </summary>
        Public Function GetSystemInformation() As String
            Dim theRuntime As Type = Type.GetType("Mono.Runtime")
            Dim theMono As String = Nothing
            If theRuntime IsNot Nothing Then theMono = CStr(theRuntime.GetMethod("GetDisplayName", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.Invoke(Nothing, Nothing))
            Return String.Join(Environment.NewLine, {
                "OS: " & Runtime.InteropServices.RuntimeInformation.OSDescription & " (" & GetArchitecture() & ")",
                "Runtime: " & If(Len(theMono) > 0, "Mono " & theMono, Runtime.InteropServices.RuntimeInformation.FrameworkDescription) & If(Environment.Is64BitProcess, ", 64-bit", ", 32-bit"),
                "Machine: " & Environment.MachineName & ", " & Environment.ProcessorCount & " processors",
                "User: " & Environment.UserDomainName & "\" & Environment.UserName,
                "Culture: " & Globalization.CultureInfo.CurrentCulture.Name & ", up time " & GetSystemUptime(True, "d")})
        End Function

        ''' <summary>
        ''' Maker and model of the main board.
        ''' </summary>
        Public Function GetSystemMainBoardCard() As String
            Dim theBoard As String
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                theBoard = ReadSystemFile("/sys/class/dmi/id/board_vendor") & " " & ReadSystemFile("/sys/class/dmi/id/board_name") & " " & ReadSystemFile("/sys/class/dmi/id/board_version")
            Else
                theBoard = ReadRegistry("HARDWARE\DESCRIPTION\System\BIOS", "BaseBoardManufacturer") & " " & ReadRegistry("HARDWARE\DESCRIPTION\System\BIOS", "BaseBoardProduct")
            End If
            Return "Main board: " & If(Len(Trim(theBoard)) > 0, Trim(theBoard), "unknown")
        End Function

        ''' <summary>
        ''' Name of the processor.
        ''' </summary>
        Public Function GetSystemProcessor() As String
            Dim theName As String = Nothing
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                For Each theLine As String In Split(ReadSystemFile("/proc/cpuinfo"), vbLf)
                    If theLine.StartsWith("model name") OrElse theLine.StartsWith("Model") OrElse theLine.StartsWith("Hardware") Then
                        theName = Trim(Mid(theLine, InStr(theLine, ":") + 1))
                        Exit For
                    End If
                Next
            Else
                theName = ReadRegistry("HARDWARE\DESCRIPTION\System\CentralProcessor\0", "ProcessorNameString")
            End If
            Return "Processor: " & If(Len(theName) > 0, theName, GetArchitecture()) & ", " & Environment.ProcessorCount & " cores"
        End Function

        ''' <summary>
        ''' Processor architecture of the system (X86, X64, Arm, Arm64).
        ''' </summary>
        Public Function GetArchitecture() As String
            Return Runtime.InteropServices.RuntimeInformation.OSArchitecture.ToString
        End Function

        ''' <summary>
        ''' Time since the system started: "2d 03:04", or "2d 03:04:05" in long format.
        ''' </summary>
        ''' <param name="longFormat">True to add the seconds.</param>
        ''' <param name="dayLabel">Letter of the days, as "d" or "J".</param>
        Public Function GetSystemUptime(longFormat As Boolean, dayLabel As String) As String
            Dim theTime As TimeSpan = TimeSpan.FromSeconds(Stopwatch.GetTimestamp() / Stopwatch.Frequency)
            Dim theUptime As String = ReadSystemFile("/proc/uptime")
            Dim theSeconds As Double
            If Len(theUptime) > 0 AndAlso Double.TryParse(Split(theUptime, " ")(0), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, theSeconds) Then theTime = TimeSpan.FromSeconds(theSeconds)
            Return theTime.Days & dayLabel & " " & theTime.ToString(If(longFormat, "hh\:mm\:ss", "hh\:mm"))
        End Function

        ''' <summary>
        ''' Shows the system information: the system's tool on Windows, else the facts of this module.
        ''' </summary>
        Public Sub ShowSystemInfo()
            If Not RecordForm.HasDisplay() Then Return
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Process.Start("msinfo32.exe")
            Else
                DialogMgnt.DialogMessageLong(GetSystemInformation() & Environment.NewLine & GetSystemMainBoardCard() & Environment.NewLine & GetSystemProcessor(),
                                             "System", DialogMgnt.DialogTypes.Information, False)
            End If
        End Sub

        ''' <summary>
        ''' Reads the release page, compares the first version number found there with the running
        ''' program's and tells the user: a newer version is offered, else the program is up to
        ''' date; a page that can't be reached is said so.
        ''' </summary>
        ''' <param name="theUrl">Release page.</param>
        ''' <param name="theTitle">Window title.</param>
        ''' <param name="theMessage">First lines of the message (the running version).</param>
        ''' <param name="theOwner">Not used.</param>
        ''' <param name="traceActivity">True to log the check.</param>
        ''' <returns>True when a newer version exists and the user wants to see it.</returns>
        Public Function CheckNewVersionDialog(theUrl As String, theTitle As String, theMessage As String, theOwner As Object, traceActivity As Boolean) As Boolean
            Dim thePage As String = Nothing
            Try
                Dim theRequest As Net.HttpWebRequest = CType(Net.WebRequest.Create(theUrl), Net.HttpWebRequest)
                theRequest.Timeout = 15000
                Using theResponse As Net.WebResponse = theRequest.GetResponse(), theReader As New StreamReader(theResponse.GetResponseStream())
                    thePage = theReader.ReadToEnd()
                End Using
            Catch ex As Exception
                If traceActivity Then LogEventManagement.WriteTheLog("AppMgnt- release page unreachable: " & theUrl & " " & ex.Message)
                If RecordForm.HasDisplay() Then DialogMgnt.DialogMessage(theMessage & vbCrLf & vbCrLf & "Unable to reach " & theUrl & vbCrLf & ex.Message, theTitle)
                Return False
            End Try
            Dim theFound As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(thePage, "\b\d+\.\d+(\.\d+){0,2}\b")
            Dim theProgram As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetCallingAssembly())
            Dim theLatest As Version = Nothing
            If Not theFound.Success OrElse Not Version.TryParse(theFound.Value, theLatest) Then
                If RecordForm.HasDisplay() Then DialogMgnt.DialogMessage(theMessage & vbCrLf & vbCrLf & "No version found at " & theUrl, theTitle)
                Return False
            End If
            If traceActivity Then LogEventManagement.WriteTheLog("AppMgnt- latest release " & theLatest.ToString & " at " & theUrl)
            If Not RecordForm.HasDisplay() Then Return False
            If theLatest > theProgram.GetName().Version Then
                Return DialogMgnt.DialogTrueFalse(theMessage & vbCrLf & vbCrLf & "New version: " & theLatest.ToString & vbCrLf & "Display it?", theTitle)
            End If
            DialogMgnt.DialogMessage(theMessage & vbCrLf & vbCrLf & "Up to date (latest version: " & theLatest.ToString & ")", theTitle)
            Return False
        End Function

        ''' <summary>
        ''' Ends the program: closes its windows and ends the message loop.
        ''' </summary>
        Public Sub CloseProgram()
            Application.Exit()
        End Sub

        Private Function ReadSystemFile(theFile As String) As String
            Try
                If File.Exists(theFile) Then Return Trim(File.ReadAllText(theFile))
            Catch ex As Exception
                ' Files of /proc and /sys can be unreadable: the fact is then unknown.
            End Try
            Return ""
        End Function

        Private Function ReadRegistry(theKey As String, theValue As String) As String
            Try
                Using theEntry As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(theKey)
                    If theEntry IsNot Nothing Then Return CStr(theEntry.GetValue(theValue, ""))
                End Using
            Catch ex As Exception
                ' An unreadable key leaves the fact unknown.
            End Try
            Return ""
        End Function

    End Module

End Namespace
