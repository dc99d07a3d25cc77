' Fills an About dialog with product, licence and runtime details, and lets the user browse the
' assemblies loaded in the current application domain. On load, the form handler sets the captions
' and the licence edition, records the entry, executing and calling assembly names, and then fills
' the assembly summary list and the application information list. Per-assembly data comes from
' AssemblyAttribs, which builds one name/value collection from custom attributes, code base, build
' date, location and version; the summary and detail views both use it. Choosing an assembly in
' the combo box, directly or by double-clicking a summary row, refills the detail list, and
' clicking a summary column sorts the rows through ListViewItemComparer. Failures are reported to
' ErrorListMgnt rather than raised.
Imports LibraryGlobal
Imports System.Reflection
Imports System.IO
Imports vb = Microsoft.VisualBasic
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.Collections.Specialized

Public NotInheritable Class AboutSoftwareDialog

    ''' <summary>
    ''' Label passed to the event log for every entry written by logIt.
    ''' </summary>
    Const InfoLabel As String = "CamAbout"
    ''' <summary>
    ''' When False, logIt writes nothing, so registry read failures pass silently.
    ''' </summary>
    Public Property logActivity As Boolean = False

    ''' <summary>
    ''' Simple names of the entry, calling and executing assemblies, captured during load. They mark
    ''' summary rows and choose the first assembly selected in the combo box.
    ''' </summary>
    Private _EntryAssemblyName As String
    Private _CallingAssemblyName As String
    Private _ExecutingAssemblyName As String
    ''' <summary>
    ''' Entry assembly, or the executing assembly when the process has no managed entry assembly.
    ''' </summary>
    Private _EntryAssembly As System.Reflection.Assembly
    Private _EntryAssemblyAttribCollection As NameValueCollection

    ''' <summary>
    ''' Writes to the event log only when logActivity is set. If the logging call itself throws, the
    ''' message is moved to the error list so this helper never raises.
    ''' </summary>
    Private Sub logIt(ByVal theInformation As String)
        Try
            If logActivity Then
                LogEventManagement.WriteTheLog(theInformation, InfoLabel, False, False, EventLogEntryType.Information, False)
            End If
        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- unable to log information: " & theInformation & "|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
            Return
        End Try
    End Sub


    ''' <summary>
    ''' Falls back to the file's timestamp on disk. If the location cannot be read, it returns
    ''' Date.MaxValue, which AssemblyAttribs shows as "(unknown)".
    ''' </summary>
    Private Shared Function AssemblyLastWriteTime(ByVal a As System.Reflection.Assembly) As Date
        Try
            Return System.IO.File.GetLastWriteTime(a.Location)
        Catch ex As Exception
            Return Date.MaxValue
        End Try
    End Function


    ''' <summary>
    ''' Derives a build time from the version numbers: Build counts days from 2000-01-01 and
    ''' Revision counts two-second steps. For example, Build 730 with Revision 3600 gives 2001-12-31
    ''' plus 7200 seconds, which is 02:00. Returns Date.MinValue if anything throws.
    ''' </summary>
    Private Shared Function AssemblyBuildDate(ByVal a As System.Reflection.Assembly, _
        Optional ByVal ForceFileDate As Boolean = False) As Date
        Dim result As Date = Date.MinValue
        Try
            Dim Ver As Version = a.GetName.Version
            Dim s As Date
            If ForceFileDate Then

                s = AssemblyLastWriteTime(a)
            Else
                Dim d As Date = CDate("01/01/2000")
                d = d.AddDays(Ver.Build)
                s = d.AddSeconds(Ver.Revision * 2)
                ' If the computed time falls inside daylight saving time for the local zone, one
                ' hour is added.
                If TimeZone.IsDaylightSavingTime(s, System.TimeZone.CurrentTimeZone.GetDaylightChanges(s.Year)) Then
                    s = s.AddHours(1)
                End If
                ' The file time is used instead when the derived date lies in the future, when
                ' Build is below 730, or when Revision is 0. All three are checked because Or does
                ' not short-circuit.
                If s > Date.Now Or Not Ver.Build >= 730 Or Ver.Revision = 0 Then

                    s = AssemblyLastWriteTime(a)
                End If
            End If
            result = s
        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- building date assembly operation failed.|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
        Return result
    End Function


    ''' <summary>
    ''' Builds a collection keyed by the short attribute name, then appends CodeBase, BuildDate,
    ''' Location, Version and FullName. Returns Nothing if anything outside the inner Try blocks
    ''' throws.
    ''' </summary>
    Private Function AssemblyAttribs(ByVal a As Reflection.Assembly) As NameValueCollection
        Dim o As NameValueCollection = Nothing
        Try
            Dim s As NameValueCollection = New NameValueCollection
            Dim allattribs() As Object = a.GetCustomAttributes(False)

            ' Strips the namespace and the "Attribute" suffix. For example,
            ' "System.Reflection.AssemblyTitleAttribute" gives Name "Title", and
            ' "System.CLSCompliantAttribute" gives "CLSCompliant".
            Dim rg As New Regex( _
                  "(\.Assembly|\.)(?<Name>[^.]*)Attribute$", _
                  RegexOptions.IgnoreCase)
            For Each ea As Object In allattribs
                Dim atype As String = ea.GetType.ToString
                Dim m As Match = rg.Match(atype)
                Dim name As String = m.Groups("Name").ToString()
                Dim value As String = ""

                ' Known attribute types are reduced to their main property. Any other type stores
                ' its full type name as the value.
                Select Case atype

                    Case "System.CLSCompliantAttribute"

                        value = DirectCast(ea, System.CLSCompliantAttribute).IsCompliant.ToString
                    Case "System.Diagnostics.DebuggableAttribute"

                        value = DirectCast(ea, System.Diagnostics.DebuggableAttribute).IsJITTrackingEnabled.ToString
                    Case "System.Reflection.AssemblyCompanyAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyCompanyAttribute).Company.ToString
                    Case "System.Reflection.AssemblyConfigurationAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyConfigurationAttribute).Configuration.ToString
                    Case "System.Reflection.AssemblyCopyrightAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyCopyrightAttribute).Copyright.ToString
                    Case "System.Reflection.AssemblyDefaultAliasAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyDefaultAliasAttribute).DefaultAlias.ToString
                    Case "System.Reflection.AssemblyDelaySignAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyDelaySignAttribute).DelaySign.ToString
                    Case "System.Reflection.AssemblyDescriptionAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyDescriptionAttribute).Description.ToString
                    Case "System.Reflection.AssemblyInformationalVersionAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyInformationalVersionAttribute).InformationalVersion.ToString
                    Case "System.Reflection.AssemblyKeyFileAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyKeyFileAttribute).KeyFile.ToString
                    Case "System.Reflection.AssemblyProductAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyProductAttribute).Product.ToString
                    Case "System.Reflection.AssemblyTrademarkAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyTrademarkAttribute).Trademark.ToString
                    Case "System.Reflection.AssemblyTitleAttribute"

                        value = DirectCast(ea, System.Reflection.AssemblyTitleAttribute).Title.ToString
                    Case "System.Resources.NeutralResourcesLanguageAttribute"

                        value = DirectCast(ea, System.Resources.NeutralResourcesLanguageAttribute).CultureName.ToString
                    Case "System.Resources.SatelliteContractVersionAttribute"

                        value = DirectCast(ea, System.Resources.SatelliteContractVersionAttribute).Version.ToString
                    Case "System.Runtime.InteropServices.ComCompatibleVersionAttribute"
                        Dim tA As System.Runtime.InteropServices.ComCompatibleVersionAttribute = DirectCast(ea, System.Runtime.InteropServices.ComCompatibleVersionAttribute)

                        value = tA.MajorVersion & "." & tA.MinorVersion & "." & tA.BuildNumber & "." & tA.RevisionNumber
                    Case "System.Runtime.InteropServices.ComVisibleAttribute"

                        value = DirectCast(ea, System.Runtime.InteropServices.ComVisibleAttribute).Value.ToString
                    Case "System.Runtime.InteropServices.GuidAttribute"

                        value = DirectCast(ea, System.Runtime.InteropServices.GuidAttribute).Value.ToString
                    Case "System.Runtime.InteropServices.TypeLibVersionAttribute"
                        Dim tA As System.Runtime.InteropServices.TypeLibVersionAttribute = _
                            DirectCast(ea, System.Runtime.InteropServices.TypeLibVersionAttribute)

                        value = tA.MajorVersion & "." & tA.MinorVersion
                    Case "System.Security.AllowPartiallyTrustedCallersAttribute"

                        ' This attribute carries no data, so only its presence is recorded.
                        value = "(Present)"
                    Case Else
                        value = atype
                End Select

                ' A missing key reads as Nothing, which equals "" in VB. The first attribute of a
                ' given short name therefore wins and later duplicates are dropped.
                If s(name) = "" Then
                    s.Add(name, value)
                End If
            Next

            ' sV refers to the same collection as s, so the entries added through sV are part of
            ' the returned value.
            Dim sV As NameValueCollection = s

            Try

                sV.Add("CodeBase", a.CodeBase.Replace("file:///", ""))
            Catch nse As NotSupportedException
                sV.Add("CodeBase", "(not supported)")
            End Try


            Dim d As Date = AssemblyBuildDate(a)
            ' Date.MaxValue can only come from a failed file-time lookup, so it is shown as
            ' unknown rather than as a year-9999 date.
            If d = Date.MaxValue Then
                sV.Add("BuildDate", "(unknown)")
            Else
                ' Uses a 12-hour clock with AM/PM, for example "2001-12-31 02:00 AM".
                sV.Add("BuildDate", d.ToString("yyyy-MM-dd hh:mm tt"))
            End If


            Try

                ' For an in-memory (dynamic) assembly, Location throws NotSupportedException,
                ' which is recorded as "(not supported)".
                sV.Add("Location", a.Location)
            Catch nse As NotSupportedException
                sV.Add("Location", "(not supported)")
            End Try

            Try

                ' A version of 0.0 is treated as unset and shown as "(unknown)", whatever its
                ' build and revision parts are.
                If a.GetName.Version.Major = 0 And a.GetName.Version.Minor = 0 Then
                    sV.Add("Version", "(unknown)")
                Else
                    sV.Add("Version", a.GetName.Version.ToString)
                End If
            Catch Ex As Exception
                sV.Add("Version", "(unknown)")
            End Try


            sV.Add("FullName", a.FullName)
            sV = Nothing
            Return s
        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- getting assembly attributes operation failed.|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
            Return o
        End Try
    End Function


    ''' <summary>
    ''' Returns the value text, "" when the value is absent, or Nothing when the key cannot be
    ''' opened or read. The key is closed in every case.
    ''' </summary>
    Private Function RegistryHklmValue(ByVal KeyName As String, ByVal SubKeyRef As String) As String
        Dim rk As RegistryKey = Nothing
        Dim RegKeyValue As String = Nothing
        Try

            rk = Registry.LocalMachine.OpenSubKey(KeyName)
            RegKeyValue = CStr(rk.GetValue(SubKeyRef, ""))
        Catch e As Exception
            logIt("Reading HKLM Registry key value operation failed. " & e.Message)
        Finally
            If rk IsNot Nothing Then rk.Close()
        End Try
        Return RegKeyValue
    End Function


    ''' <summary>
    ''' Adds a two-column row of key and value. Empty or Nothing values are skipped, which keeps
    ''' blank properties out of the lists; a single space still shows, which is how spacer rows are
    ''' made.
    ''' </summary>
    Private Sub Populate(ByVal lvw As ListView, ByVal Key As String, ByVal Value As String)
        Try
            Dim lvi As ListViewItem

            If Value = "" Then Exit Sub

            lvi = New ListViewItem

            If lvi Is Nothing Then
                Exit Sub
            Else
                lvi.Text = Key
                lvi.SubItems.Add(Value)
                lvw.Items.Add(lvi)
            End If
        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- adding values to listview operation failed.|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
            Return
        End Try
    End Sub


    Private Sub PopulateAppInfo()
        Try
            Dim myAppDomain As AppDomain = AppDomain.CurrentDomain

            ' Path of the application file that is hashed below, joined from the application base
            ' (as returned by FileSystemLib.CheckPath) and the application name.
            Dim strAppPath As String = FileSystemLib.CheckPath(myAppDomain.SetupInformation.ApplicationBase, False, Nothing) & myAppDomain.SetupInformation.ApplicationName
            Populate(AppInfoListView, "Application Name", myAppDomain.SetupInformation.ApplicationName)
            Populate(AppInfoListView, "Application Base", myAppDomain.SetupInformation.ApplicationBase)
            Populate(AppInfoListView, "Cache Path", myAppDomain.SetupInformation.CachePath)
            Populate(AppInfoListView, "Configuration File", myAppDomain.SetupInformation.ConfigurationFile)
            Populate(AppInfoListView, "Dynamic Base", myAppDomain.SetupInformation.DynamicBase)
            Populate(AppInfoListView, "Friendly Name", myAppDomain.FriendlyName)
            Populate(AppInfoListView, "License File", myAppDomain.SetupInformation.LicenseFile)
            Populate(AppInfoListView, "Private Bin Path", myAppDomain.SetupInformation.PrivateBinPath)
            Populate(AppInfoListView, "Shadow Copy Directories", myAppDomain.SetupInformation.ShadowCopyDirectories)
            ' Blank separator row; the value " " is not empty, so Populate keeps it.
            Populate(AppInfoListView, " ", " ")
            Populate(AppInfoListView, "Entry Assembly", _EntryAssemblyName)
            Populate(AppInfoListView, "Executing Assembly", _ExecutingAssemblyName)
            Populate(AppInfoListView, "Calling Assembly", _CallingAssemblyName)
            Populate(AppInfoListView, " ", " ")
            ' Hash rows appear only when the hashing helper returns non-empty text.
            Populate(AppInfoListView, "SHA256", CryptMgnt.GetHashFileSHA256(strAppPath))
            Populate(AppInfoListView, "SHA512", CryptMgnt.GetHashFileSHA512(strAppPath))
            Populate(AppInfoListView, "RIPMED160", CryptMgnt.GetHashFileRIPEMD160(strAppPath))
        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- adding application information operation failed.|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
            Return
        End Try
    End Sub


    ''' <summary>
    ''' Adds one summary row and one combo entry per loaded assembly. It then selects the entry
    ''' assembly in the combo box, which raises SelectedIndexChanged and fills the detail list.
    ''' </summary>
    Private Sub PopulateAssemblies()
        Try
            Dim oneAssemy As Assembly
            For Each oneAssemy In AppDomain.CurrentDomain.GetAssemblies()
                PopulateAssemblySummary(oneAssemy)
            Next oneAssemy
            ' FindStringExact returns -1 when the entry assembly name is absent, for example when
            ' it could not be read during load.
            AssemblyNamesComboBox.SelectedIndex = AssemblyNamesComboBox.FindStringExact(_EntryAssemblyName)
        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- adding assembly information operation failed.|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
            Return
        End Try
    End Sub


    ''' <summary>
    ''' The row text carries suffixes such as " (executing) (entry)", which can stack. Tag keeps the
    ''' bare name so the double-click handler can find the combo entry.
    ''' </summary>
    Private Sub PopulateAssemblySummary(ByVal a As Reflection.Assembly)

        Try
            Dim sA As NameValueCollection = AssemblyAttribs(a)
            Dim sN As String = a.GetName.Name
            Dim lvi As ListViewItem
            lvi = New ListViewItem
            If lvi Is Nothing Then
                Exit Sub
            Else
                With lvi
                    .Text = sN
                    .Tag = sN
                    If sN = _CallingAssemblyName Then
                        .Text &= " (calling)"
                    End If
                    If sN = _ExecutingAssemblyName Then
                        .Text &= " (executing)"
                    End If
                    If sN = _EntryAssemblyName Then
                        .Text &= " (entry)"
                    End If
                    ' NameValueCollection keys are case-insensitive by default, so "version"
                    ' matches the "Version" key added in AssemblyAttribs.
                    .SubItems.Add(sA("version"))
                    .SubItems.Add(sA("builddate"))
                    .SubItems.Add(sA("codebase"))
                End With
                AssemblyInfoListView.Items.Add(lvi)
                AssemblyNamesComboBox.Items.Add(sN)
            End If
        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- adding assembly summary operation failed.|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
            Return
        End Try
    End Sub


    ''' <summary>
    ''' Returns the named attribute value from the entry-assembly collection. A missing or empty
    ''' value yields placeholder source text, for example "&lt;Assembly: AssemblyTitle("")&gt;" for
    ''' "Title".
    ''' </summary>
    Private Function EntryAssemblyAttrib(ByVal strName As String) As String
        Dim result As String = Nothing
        Try
            If _EntryAssemblyAttribCollection(strName) = "" Then
                result = "<Assembly: Assembly" & strName & "("""")>"
            Else
                result = _EntryAssemblyAttribCollection(strName).ToString
            End If
        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- retrieving assembly value operation failed.|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
        Return result
    End Function


    ''' <summary>
    ''' Clears the list first, so each selection replaces the previous details instead of adding to
    ''' them. Two runtime facts are followed by every attribute pair.
    ''' </summary>
    Private Sub PopulateAssemblyDetails(ByVal a As Reflection.Assembly, ByVal lvw As ListView)
        Try
            Dim coll As NameValueCollection

            lvw.Items.Clear()

            Populate(lvw, "Image Runtime Version", a.ImageRuntimeVersion)
            Populate(lvw, "Loaded from GAC", a.GlobalAssemblyCache.ToString)
            coll = AssemblyAttribs(a)

            For Each k As String In coll
                Populate(lvw, k, coll.Item(k))
            Next

        Catch Ex As Exception
            ErrorListMgnt.AddError("CamAbout- adding assembly details operation failed.|" & Ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Compares simple names, not full names, and returns the first match in load order, or Nothing
    ''' if none matches.
    ''' </summary>
    Private Function MatchAssemblyByName(ByVal AssemblyName As String) As System.Reflection.Assembly
        Try
            For Each oneAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If oneAssembly.GetName().Name = AssemblyName Then
                    Return oneAssembly
                End If
            Next
        Catch ex As Exception
            ErrorListMgnt.AddError("CamAbout- matching assembly name operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Maps a summary row back to its combo entry. Changing the combo selection refills the details
    ''' before the tab switches.
    ''' </summary>
    Private Sub AssemblyInfoListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles AssemblyInfoListView.DoubleClick
        Try
            Dim assembly As String = Nothing

            If AssemblyInfoListView.SelectedItems.Count > 0 Then
                assembly = Convert.ToString(AssemblyInfoListView.SelectedItems.Item(0).Tag)
                AssemblyNamesComboBox.SelectedIndex = AssemblyNamesComboBox.FindStringExact(assembly)
                TabPanelDetails.SelectedTab = TabPageAssemblyDetails
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CamAbout- double clicking on list operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    Private Sub AssemblyNamesComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles AssemblyNamesComboBox.SelectedIndexChanged
        Try
            ' Convert.ToString turns a Nothing selection into "".
            Dim selectedAssembly As String = Convert.ToString(AssemblyNamesComboBox.SelectedItem)

            PopulateAssemblyDetails(MatchAssemblyByName(selectedAssembly), AssemblyDetailsListView)
        Catch ex As Exception
            ErrorListMgnt.AddError("CamAbout- selecting list item operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Compares two ListView rows by the text of one sub-item, with an optional reversed order.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer

        ''' <summary>
        ''' Zero-based sub-item index; 0 is the row's main text.
        ''' </summary>
        Private _intCol As Integer
        Private _IsAscending As Boolean = True

        Public Sub New()
            Try
                _intCol = 0
                _IsAscending = True
            Catch ex As Exception
            End Try
        End Sub


        ''' <summary>
        ''' The column argument is one-based and signed: 3 selects sub-item 2 ascending, and -3
        ''' selects sub-item 2 descending whatever ascending says.
        ''' </summary>
        Public Sub New(ByVal column As Integer, Optional ByVal ascending As Boolean = True)
            Try
                If column < 0 Then
                    _IsAscending = False
                Else
                    _IsAscending = ascending
                End If
                _intCol = Math.Abs(column) - 1
            Catch ex As Exception
            End Try
        End Sub


        ''' <summary>
        ''' Uses String.Compare on the two texts. Any failure, such as a row with too few sub-items,
        ''' makes the pair compare as equal.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) _
                   As Integer Implements System.Collections.IComparer.Compare

            Dim result As Integer = 0
            Try
                'Compare the two items.
                Dim iCompRes As Integer = String.Compare(CType(x, ListViewItem).SubItems(_intCol).Text,
                                                         CType(y, ListViewItem).SubItems(_intCol).Text)
                If _IsAscending Then
                    result = iCompRes
                Else
                    result = -iCompRes
                End If
            Catch ex As Exception
            End Try
            Return result
        End Function
    End Class


    ''' <summary>
    ''' The list's Tag stores the signed, one-based sort column. Clicking the same column again
    ''' flips the sign; for example, clicks on column index 1 give 2, then -2, then 2, which
    ''' alternates ascending and descending.
    ''' </summary>
    Private Sub AssemblyInfoListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
    Handles AssemblyInfoListView.ColumnClick

        Try
            Dim intSortOrder As Integer = e.Column + 1
            If Not AssemblyInfoListView.Tag Is Nothing Then
                If Math.Abs(Convert.ToInt32(AssemblyInfoListView.Tag)) = intSortOrder Then
                    intSortOrder = -Convert.ToInt32(AssemblyInfoListView.Tag)
                End If
            End If

            AssemblyInfoListView.Tag = intSortOrder
            ' Assigning a new sorter makes the ListView re-sort its rows at once.
            AssemblyInfoListView.ListViewItemSorter = New ListViewItemComparer(intSortOrder)
        Catch ex As Exception
            ErrorListMgnt.AddError("CamAbout- clicking column list operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub


    Private Sub TabPanelDetails_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TabPanelDetails.SelectedIndexChanged
        Try
            If TabPanelDetails.SelectedTab Is TabPageAssemblyDetails Then
                AssemblyNamesComboBox.Focus()
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("CamAbout- selecting index tab operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub ContactManagerAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Dim t As String
            Dim StrFullVersion As String = Nothing
            ' The window caption falls back to the assembly file name when the title is empty.
            If My.Application.Info.Title <> "" Then
                t = My.Application.Info.Title
            Else
                t = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
            End If
            ' Default caption pattern; a loaded language replaces it with its own label, and {0}
            ' receives the product name.
            StrFullVersion = "À propos de {0}"
            If LanguageMgnt.currentLanguage IsNot Nothing Then
                StrFullVersion = LanguageMgnt.GetClassLabel("ContactManager", 1, Nothing, False) & " {0}"
            End If


            Me.Text = String.Format(StrFullVersion, My.Application.Info.ProductName)
            LabelProductName.Text = t
            If LanguageMgnt.currentLanguage IsNot Nothing Then
                LabelProductName.Text = LanguageMgnt.GetClassLabel("ContactManager", 2, Nothing, False)
            End If

            ' A positive beta edition number is appended after the version.
            LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString) & If(LicenceKeyManagement.BetaEdition > 0, " " & LicenceKeyManagement.cBETA & LicenceKeyManagement.BetaEdition, "")

            LabelCopyright.Text = My.Application.Info.Copyright
            LabelCompanyName.Text = My.Application.Info.CompanyName & ". " & My.Application.Info.Description

            TextBoxDescription.Text = My.Application.Info.Description
            If LanguageMgnt.currentLanguage IsNot Nothing Then
                TextBoxDescription.Text = LanguageMgnt.GetClassLabel("ContactManager", 3, Nothing, False)
            End If
            ' Appends a line of 90 dashes, a credits block and then the system information text
            ' below the description.
            TextBoxDescription.Text &= Environment.NewLine & Environment.NewLine &
                                       StringMgnt.StringChar("-", 90) & Environment.NewLine &
                                       "Credits:" & Environment.NewLine &
                                       " * Assembly information - John Sample, www.sample-blog.example" & Environment.NewLine &
                                       " * Graphic Loads, Freeware - graphicloads.com" & Environment.NewLine &
                                       " * Graphic Rating, Freeware - graphicrating.com" & Environment.NewLine &
                                       " * vCard - Mark Example" & Environment.NewLine &
                                       " * Control Tab Less - Code Project Open License, Peter Placeholder." & Environment.NewLine & "   www.codeproject.com/Articles/286695/Switchcontrols-now-with-text" & Environment.NewLine & Environment.NewLine

            TextBoxDescription.Text &= StringMgnt.StringChar("-", 90) & Environment.NewLine &
                                        AppMgnt.GetSystemInformation()

            ' Chooses the edition text. Licence data overrides the defaults, and each "." in the
            ' edition label becomes a line break, so "A.B" shows on two lines. Outside beta, an
            ' empty result falls back to the "Label2" preference, which defaults to "Shareware".
            If LicenceKeyManagement.BetaEdition > 0 Then
                LabelEdition.Text = LicenceKeyManagement.cBETA & LicenceKeyManagement.BetaEdition & ", " & "Shareware" & vbCrLf
                If LicenceKeyManagement.currentLicence IsNot Nothing Then
                    LabelEdition.Text = LicenceKeyManagement.currentLicence.CustomerLabel1 & " " &
                        LicenceKeyManagement.currentLicence.CustomerLabel2 & vbCrLf &
                        Replace(LicenceKeyManagement.currentLicence.GetLabelEdition(), ".", vbCrLf)
                End If
            Else
                LabelEdition.Text = PreferencesMgnt.GetPreferences("Label" & 1, Nothing, "Licence")
                If LicenceKeyManagement.currentLicence IsNot Nothing Then
                    LabelEdition.Text = Trim(LicenceKeyManagement.currentLicence.CustomerLabel1 & " " & LicenceKeyManagement.currentLicence.CustomerLabel2) & vbCrLf &
                        Replace(LicenceKeyManagement.currentLicence.GetLabelEdition(), ".", vbCrLf)
                End If
                If Len(LabelEdition.Text) <= 0 Then
                    LabelEdition.Text = PreferencesMgnt.GetPreferences("Label" & 2, "Shareware", "Licence") & vbCrLf &
                        If(LicenceKeyManagement.currentLicence IsNot Nothing, Replace(LicenceKeyManagement.currentLicence.GetLabelEdition(), ".", vbCrLf), "")
                End If
            End If

            OKButton.Text = LanguageMgnt.GetMessage(userMessageID.okButton, Nothing)

            ' GetEntryAssembly returns Nothing when no managed entry point exists, so the
            ' executing assembly is used instead.
            If _EntryAssembly Is Nothing Then
                _EntryAssembly = System.Reflection.Assembly.GetEntryAssembly
            End If
            If _EntryAssembly Is Nothing Then
                _EntryAssembly = System.Reflection.Assembly.GetExecutingAssembly
            End If
            ' These names must be set before PopulateAssemblies and PopulateAppInfo run, because
            ' both use them to mark and select rows.
            _ExecutingAssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name()
            _CallingAssemblyName = System.Reflection.Assembly.GetCallingAssembly().GetName().Name()
            ' Any failure here is swallowed and leaves the entry name Nothing, so the other
            ' captured names and the lists still load.
            Try
                _EntryAssemblyName = System.Reflection.Assembly.GetEntryAssembly().GetName().Name()
            Catch ex As Exception
            End Try

            PopulateAssemblies()
            PopulateAppInfo()
        Catch ex As Exception
            ErrorListMgnt.AddError("CamAbout- loading About window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Try
            ' Setting DialogResult closes a form shown with ShowDialog and reports OK to the
            ' caller.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ErrorListMgnt.AddError("CamAbout- closing About window operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the request to AppMgnt.ShowSystemInfo and only records an error if that call throws.
    ''' </summary>
    Private Sub MSButton_Click(sender As Object, e As EventArgs) Handles MSButton.Click
        Try
            AppMgnt.ShowSystemInfo()
        Catch ex As Exception
            ErrorListMgnt.AddError("CamAbout- launching MS system info operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

End Class
