Namespace LibraryGlobal

    ''' <summary>
    ''' The program's preferences file (theAppPrefs): options by section (default "Global"),
    ''' lists, window sizes, list view states and the recent files (section "RecentFiles",
    ''' File1 the newest).
    ''' </summary>
    Public Module PreferencesMgnt

        Private Const DefaultSection As String = "Global"
        Private Const RecentSection As String = "RecentFiles"
        Private Const MaxRecentFiles As Integer = 5
        Private ReadOnly PrefsLock As New Object
        Private _appPrefs As ClassPreferences = Nothing

        ''' <summary>
        ''' Set by a window while it loads, so that its change handlers do not store values.
        ''' </summary>
        Public Property FormIsLoading As Boolean = False

        ''' <summary>
        ''' An options file: Option elements (key, text or Item list) grouped in Section
        ''' elements (name), saved at each change.
        ''' </summary>
        Public Class ClassPreferences
            Inherits XmlDataMgnt.XmlMgnt

            Private Const SectionsPath As String = "/Root/Preferences"

            ''' <summary>
            ''' Opens the options file thePrefsFile (created when missing).
            ''' </summary>
            Public Sub New(ByVal thePrefsFile As String, Optional ByVal traceActivity As Boolean = False)
                MyBase.New(traceActivity, False, Nothing)
                InfoLabel = "Preferences"
                backupRotation = 1
                theXmlFile = thePrefsFile
                If Not (File.Exists(thePrefsFile) AndAlso LoadTheFile(thePrefsFile)) Then
                    If File.Exists(thePrefsFile) Then FileSystemLib.RenameFileExtension(thePrefsFile, "old")
                    theXmlFile = thePrefsFile
                    CreateDefaultRoot("Preferences")
                End If
                isPathExist(SectionsPath, True)
            End Sub

            Private Function FindOption(ByVal theSection As String, ByVal theKey As String, ByVal createIt As Boolean) As XmlElement
                Dim sections As XmlNode = GetNode(SectionsPath)
                If sections Is Nothing Then Return Nothing
                If Len(theSection) <= 0 Then theSection = DefaultSection
                Dim sectionNode As XmlElement = sections.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(s) s.GetAttribute("name") = theSection)
                If sectionNode Is Nothing Then
                    If Not createIt Then Return Nothing
                    sectionNode = DirectCast(sections.AppendChild(sections.OwnerDocument.CreateElement("Section")), XmlElement)
                    sectionNode.SetAttribute("name", theSection)
                End If
                Dim optionNode As XmlElement = sectionNode.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(o) o.GetAttribute("key") = theKey)
                If optionNode Is Nothing AndAlso createIt Then
                    optionNode = DirectCast(sectionNode.AppendChild(sectionNode.OwnerDocument.CreateElement("Option")), XmlElement)
                    optionNode.SetAttribute("key", theKey)
                End If
                Return optionNode
            End Function

            Private Sub Record()
                If Len(theXmlFile) > 0 Then SaveIt(False)
            End Sub

            ''' <summary>
            ''' Text of an option, Nothing when it is missing.
            ''' </summary>
            Friend Function GetValue(ByVal theKey As String, ByVal theSection As String) As String
                Dim optionNode As XmlElement = FindOption(theSection, theKey, False)
                If optionNode Is Nothing Then Return Nothing
                If optionNode.HasAttribute("list") Then Return String.Join(";", GetList(theKey, theSection).Select(Function(v) Convert.ToString(v)))
                Return optionNode.InnerText
            End Function

            ''' <summary>
            ''' Sets the text of an option (Nothing gives ""), or adds it to the option's list
            ''' with addToList.
            ''' </summary>
            Friend Sub SetValue(ByVal theKey As String, ByVal theValue As String, ByVal theSection As String, Optional ByVal addToList As Boolean = False)
                Dim optionNode As XmlElement = FindOption(theSection, theKey, True)
                If addToList Then
                    Dim values As List(Of Object) = GetList(theKey, theSection)
                    If Not values.Contains(theValue) Then values.Add(theValue)
                    SetList(theKey, values, theSection)
                    Exit Sub
                End If
                optionNode.RemoveAll()
                optionNode.SetAttribute("key", theKey)
                optionNode.InnerText = If(theValue, "")
                Record()
            End Sub

            ''' <summary>
            ''' The values of a list option (a text, or an array of texts for an item of several
            ''' values); a plain option gives its text as the only value.
            ''' </summary>
            Friend Function GetList(ByVal theKey As String, ByVal theSection As String) As List(Of Object)
                Dim result As New List(Of Object)
                Dim optionNode As XmlElement = FindOption(theSection, theKey, False)
                If optionNode Is Nothing Then Return result
                If Not optionNode.HasAttribute("list") Then
                    If Len(optionNode.InnerText) > 0 Then result.Add(optionNode.InnerText)
                    Return result
                End If
                For Each item As XmlElement In optionNode.SelectNodes("Item")
                    Dim values As XmlNodeList = item.SelectNodes("Value")
                    If values.Count > 0 Then
                        result.Add(values.Cast(Of XmlNode).Select(Function(v) v.InnerText).ToArray)
                    Else
                        result.Add(item.InnerText)
                    End If
                Next
                Return result
            End Function

            ''' <summary>
            ''' Stores theValues as a list option (an array or list item keeps its values).
            ''' </summary>
            Friend Sub SetList(ByVal theKey As String, ByVal theValues As Collections.IEnumerable, ByVal theSection As String)
                Dim optionNode As XmlElement = FindOption(theSection, theKey, True)
                optionNode.RemoveAll()
                optionNode.SetAttribute("key", theKey)
                optionNode.SetAttribute("list", "True")
                If theValues IsNot Nothing Then
                    For Each theValue As Object In theValues
                        Dim item As XmlNode = optionNode.AppendChild(optionNode.OwnerDocument.CreateElement("Item"))
                        If TypeOf theValue Is Collections.IEnumerable AndAlso Not TypeOf theValue Is String Then
                            For Each part As Object In DirectCast(theValue, Collections.IEnumerable)
                                item.AppendChild(optionNode.OwnerDocument.CreateElement("Value")).InnerText = Convert.ToString(part)
                            Next
                        Else
                            item.InnerText = Convert.ToString(theValue)
                        End If
                    Next
                End If
                Record()
            End Sub

            ''' <summary>
            ''' Text of the option theKey of theSection; theDefault when it is missing.
            ''' </summary>
            Public Function GetOption(ByVal theKey As String, ByVal theDefault As String, Optional ByVal theSection As String = DefaultSection) As String
                Dim theValue As String = GetValue(theKey, theSection)
                Return If(theValue Is Nothing, theDefault, theValue)
            End Function

            ''' <summary>
            ''' Adds the values of the option theKey of theSection to theList (no duplicates);
            ''' False when the option is missing.
            ''' </summary>
            Public Function GetOption(ByVal theKey As String, ByVal theList As List(Of String), Optional ByVal theSection As String = DefaultSection) As Boolean
                If theList Is Nothing OrElse FindOption(theSection, theKey, False) Is Nothing Then Return False
                For Each theValue As Object In GetList(theKey, theSection)
                    Dim theText As String = Convert.ToString(theValue)
                    If Len(theText) > 0 AndAlso Not theList.Contains(theText) Then theList.Add(theText)
                Next
                Return True
            End Function

            ''' <summary>
            ''' The option theKey of theSection as a Boolean; theDefault when it is missing or
            ''' not a Boolean.
            ''' </summary>
            Public Function GetOptionCheck(ByVal theKey As String, ByVal theDefault As Boolean, Optional ByVal theSection As String = DefaultSection) As Boolean
                Dim result As Boolean
                If Boolean.TryParse(GetValue(theKey, theSection), result) Then Return result
                Return theDefault
            End Function

            ''' <summary>
            ''' Sets the option theKey of theSection to theValue (saved at once); addToList adds
            ''' theValue to the option's list instead.
            ''' </summary>
            Public Function SetOption(ByVal theKey As String, ByVal theValue As Object, Optional ByVal theSection As String = DefaultSection, Optional ByVal addToList As Boolean = False) As Boolean
                Try
                    SetValue(theKey, If(theValue Is Nothing, Nothing, Convert.ToString(theValue)), theSection, addToList)
                    Return True
                Catch ex As Exception
                    AddError(InfoLabel & "- setting option operation failed: " & theSection & "/" & theKey & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
                End Try
                Return False
            End Function
        End Class

        ''' <summary>
        ''' The program's preferences (by default Preferences.xml in the user's application
        ''' data folder; ChangePrefsDirectory moves it).
        ''' </summary>
        Public ReadOnly Property theAppPrefs As ClassPreferences
            Get
                SyncLock PrefsLock
                    If _appPrefs Is Nothing Then
                        Dim theDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), If(Len(Application.ProductName) > 0, Application.ProductName, "Library"))
                        _appPrefs = New ClassPreferences(FileSystemLib.CheckPath(theDir, True) & "Preferences.xml")
                    End If
                    Return _appPrefs
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' Uses Preferences.xml of theDirectory (created when missing) as the preferences.
        ''' </summary>
        Public Function ChangePrefsDirectory(ByVal theDirectory As String, Optional ByVal logActivity As Boolean = False) As Boolean
            Try
                If Len(theDirectory) <= 0 Then Return False
                Dim thePrefs As New ClassPreferences(FileSystemLib.CheckPath(theDirectory, True) & "Preferences.xml", logActivity)
                SyncLock PrefsLock
                    _appPrefs = thePrefs
                End SyncLock
                Return File.Exists(thePrefs.theXmlFile)
            Catch ex As Exception
                AddError("PreferencesMgnt- changing preferences folder operation failed: " & theDirectory & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' The preference theKey of theSection, converted to the type of theDefault (theDefault
        ''' when it is missing; it is then stored with recordDefault). With a Collection as
        ''' theDefault, the stored list is added to it; with a PictureBox, the stored image is
        ''' shown in it (its Base64 text in the Tag); the result then tells whether it exists.
        ''' </summary>
        Public Function GetPreferences(ByVal theKey As String, Optional ByVal theDefault As Object = Nothing, Optional ByVal theSection As String = DefaultSection, Optional ByVal recordDefault As Boolean = False) As Object
            Try
                Dim thePrefs As ClassPreferences = theAppPrefs
                If TypeOf theDefault Is PictureBox Then Return GetPicture(theKey, DirectCast(theDefault, PictureBox), theSection)
                If TypeOf theDefault Is Collection Then
                    Dim theValues As List(Of Object) = thePrefs.GetList(theKey, theSection)
                    For Each theValue As Object In theValues
                        DirectCast(theDefault, Collection).Add(theValue)
                    Next
                    Return theValues.Count > 0
                End If
                Dim stored As String = thePrefs.GetValue(theKey, theSection)
                If stored Is Nothing Then
                    If recordDefault AndAlso theDefault IsNot Nothing Then thePrefs.SetValue(theKey, Convert.ToString(theDefault), theSection)
                    Return theDefault
                End If
                If theDefault Is Nothing OrElse TypeOf theDefault Is String Then Return stored
                If TypeOf theDefault Is Boolean Then
                    Dim b As Boolean
                    Return If(Boolean.TryParse(stored, b), b, theDefault)
                End If
                Return Convert.ChangeType(stored, theDefault.GetType, Globalization.CultureInfo.InvariantCulture)
            Catch ex As Exception
                AddError("PreferencesMgnt- getting preference operation failed: " & theSection & "/" & theKey & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return theDefault
        End Function

        ''' <summary>
        ''' Stores theValue as the preference theKey of theSection (a Collection or another list
        ''' is stored as a list, an enumeration as its number); saved at once. The image of a
        ''' PictureBox is stored as the preference named theSection in the section theKey (a
        ''' window's name), where GetPreferences(name, picture, window) reads it.
        ''' </summary>
        Public Function SetPreferences(ByVal theKey As String, ByVal theValue As Object, Optional ByVal theSection As String = DefaultSection) As Boolean
            Try
                If TypeOf theValue Is PictureBox Then Return SetPicture(theSection, DirectCast(theValue, PictureBox), theKey)
                ' An enumeration is kept as its number, which GetPreferences gives back to a number.
                If TypeOf theValue Is [Enum] Then theValue = Convert.ToInt64(theValue)
                If TypeOf theValue Is Collections.IEnumerable AndAlso Not TypeOf theValue Is String Then
                    theAppPrefs.SetList(theKey, DirectCast(theValue, Collections.IEnumerable), theSection)
                Else
                    theAppPrefs.SetValue(theKey, If(theValue Is Nothing, Nothing, Convert.ToString(theValue, Globalization.CultureInfo.InvariantCulture)), theSection)
                End If
                Return True
            Catch ex As Exception
                AddError("PreferencesMgnt- setting preference operation failed: " & theSection & "/" & theKey & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Stores the columns and rows of theList as the preference theKey of theSection.
        ''' </summary>
        Public Function SetPreferences(ByVal theSection As String, ByVal theKey As String, ByVal theList As ListView) As Boolean
            If theList Is Nothing Then Return False
            Dim rows As New List(Of Object) From {theList.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray}
            For Each item As ListViewItem In theList.Items
                rows.Add(item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray)
            Next
            Try
                theAppPrefs.SetList(theKey, rows, theSection)
                Return True
            Catch ex As Exception
                AddError("PreferencesMgnt- setting list preference operation failed: " & theSection & "/" & theKey & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Fills theList with the columns and rows stored as the preference theKey of
        ''' theSection; False when there are none.
        ''' </summary>
        Public Function GetPreferences(ByVal theSection As String, ByVal theKey As String, ByVal theList As ListView) As Boolean
            Dim rows As List(Of Object) = theAppPrefs.GetList(theKey, theSection)
            If theList Is Nothing OrElse rows.Count <= 1 Then Return False
            theList.Items.Clear()
            theList.Columns.Clear()
            For Each theTitle As String In AsTexts(rows(0))
                theList.Columns.Add(theTitle)
            Next
            For Each row As Object In rows.Skip(1)
                theList.Items.Add(New ListViewItem(AsTexts(row)))
            Next
            Return True
        End Function

        Private Function SetPicture(ByVal theKey As String, ByVal thePicture As PictureBox, ByVal theSection As String) As Boolean
            Try
                Dim theValue As String = Nothing
                If thePicture IsNot Nothing AndAlso thePicture.Image IsNot Nothing Then
                    Using theStream As New MemoryStream()
                        thePicture.Image.Save(theStream, Imaging.ImageFormat.Png)
                        theValue = Convert.ToBase64String(theStream.ToArray)
                    End Using
                End If
                ' Named apart from a list kept under the same name (an invoice's shipper and its logo).
                Return SetPreferences(theKey & ".Image", theValue, theSection)
            Catch ex As Exception
                AddError("PreferencesMgnt- setting image preference operation failed: " & theSection & "/" & theKey & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        Private Function GetPicture(ByVal theKey As String, ByVal thePicture As PictureBox, ByVal theSection As String) As Boolean
            Try
                Dim theValue As String = theAppPrefs.GetValue(theKey & ".Image", theSection)
                If Len(theValue) <= 0 OrElse thePicture Is Nothing Then Return False
                Using theStream As New MemoryStream(Convert.FromBase64String(theValue))
                    thePicture.Image = New Bitmap(Image.FromStream(theStream))
                End Using
                thePicture.Tag = theValue
                Return True
            Catch ex As Exception
                AddError("PreferencesMgnt- getting image preference operation failed: " & theSection & "/" & theKey & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        Private Function AsTexts(ByVal theValue As Object) As String()
            If TypeOf theValue Is String() Then Return DirectCast(theValue, String())
            Return New String() {Convert.ToString(theValue)}
        End Function

        ''' <summary>
        ''' The list stored as the preference theKey of theSection (an item of several values is
        ''' a String array).
        ''' </summary>
        Public Function GetPreferencesColl(ByVal theKey As String, Optional ByVal theSection As String = DefaultSection) As Collection
            Dim result As New Collection
            For Each theValue As Object In theAppPrefs.GetList(theKey, theSection)
                result.Add(theValue)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Stores theList as the preference theKey of theSection.
        ''' </summary>
        Public Function SetPreferencesCollList(ByVal theKey As String, ByVal theList As Collection, Optional ByVal theSection As String = DefaultSection) As Boolean
            Return SetPreferences(theKey, If(theList, New Collection), theSection)
        End Function

        ''' <summary>
        ''' Stores the position, size and state of theForm (section: its name).
        ''' </summary>
        Public Sub SaveFormSizePrefs(ByVal theForm As Form)
            If theForm Is Nothing Then Exit Sub
            Dim bounds As Rectangle = If(theForm.WindowState = FormWindowState.Normal, theForm.Bounds, theForm.RestoreBounds)
            SetPreferences("FormBounds", String.Join(",", bounds.X, bounds.Y, bounds.Width, bounds.Height), theForm.Name)
            SetPreferences("FormState", If(theForm.WindowState = FormWindowState.Minimized, FormWindowState.Normal, theForm.WindowState).ToString, theForm.Name)
        End Sub

        ''' <summary>
        ''' Gives theForm its stored position, size and state, when they fit on a screen.
        ''' </summary>
        Public Sub LoadFormSizePrefs(ByVal theForm As Form)
            Try
                If theForm Is Nothing Then Exit Sub
                Dim parts As String() = Convert.ToString(GetPreferences("FormBounds", "", theForm.Name)).Split(","c)
                If parts.Length = 4 Then
                    Dim bounds As New Rectangle(CInt(parts(0)), CInt(parts(1)), CInt(parts(2)), CInt(parts(3)))
                    If bounds.Width > 0 AndAlso bounds.Height > 0 AndAlso Screen.AllScreens.Any(Function(s) s.WorkingArea.IntersectsWith(bounds)) Then
                        theForm.StartPosition = FormStartPosition.Manual
                        theForm.Bounds = bounds
                    End If
                End If
                Dim theState As FormWindowState
                If [Enum].TryParse(Convert.ToString(GetPreferences("FormState", "", theForm.Name)), theState) Then theForm.WindowState = theState
            Catch ex As Exception
                AddError("PreferencesMgnt- restoring window size operation failed: " & theForm.Name & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Stores the column widths of theList (key: its name) in theSection.
        ''' </summary>
        Public Sub SetPreferencesSize(ByVal theList As ListView, Optional ByVal theSection As String = DefaultSection)
            If theList Is Nothing Then Exit Sub
            SetPreferences(theList.Name & "Columns", String.Join(",", theList.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Width)), theSection)
        End Sub

        ''' <summary>
        ''' Gives the columns of theList their stored widths.
        ''' </summary>
        Public Sub GetPreferencesSize(ByVal theList As ListView, Optional ByVal theSection As String = DefaultSection)
            If theList Is Nothing Then Exit Sub
            Dim widths As String() = Convert.ToString(GetPreferences(theList.Name & "Columns", "", theSection)).Split(","c)
            For i As Integer = 0 To Math.Min(widths.Length, theList.Columns.Count) - 1
                Dim w As Integer
                If Integer.TryParse(widths(i), w) AndAlso w > 0 Then theList.Columns(i).Width = w
            Next
        End Sub

        ''' <summary>
        ''' Stores which items of theList are checked (key theName): the checked ones, or the
        ''' state of every item with allItems.
        ''' </summary>
        Public Sub SetPreferencesCheck(ByVal theName As String, ByVal theList As ListView, Optional ByVal theSection As String = DefaultSection, Optional ByVal allItems As Boolean = False)
            If theList Is Nothing Then Exit Sub
            Dim states As New List(Of Object)
            For Each item As ListViewItem In theList.Items
                If allItems OrElse item.Checked Then states.Add(New String() {item.Text, item.Checked.ToString})
            Next
            SetPreferences(theName, states, theSection)
        End Sub

        ''' <summary>
        ''' Checks the items of theList as stored by SetPreferencesCheck: an item without a
        ''' stored state is unchecked when only checked items were stored, else it is left.
        ''' </summary>
        Public Sub GetPreferencesCheck(ByVal theName As String, ByVal theList As ListView, Optional ByVal theSection As String = DefaultSection)
            If theList Is Nothing Then Exit Sub
            Dim stored As List(Of Object) = theAppPrefs.GetList(theName, theSection)
            If stored.Count = 0 Then Exit Sub
            Dim states As New Dictionary(Of String, Boolean)
            For Each entry As Object In stored
                Dim parts As String() = AsTexts(entry)
                Dim b As Boolean
                If parts.Length >= 2 AndAlso Boolean.TryParse(parts(1), b) Then states(parts(0)) = b
            Next
            Dim allItems As Boolean = states.ContainsValue(False)
            For Each item As ListViewItem In theList.Items
                Dim b As Boolean
                If states.TryGetValue(item.Text, b) Then
                    item.Checked = b
                ElseIf Not allItems Then
                    item.Checked = False
                End If
            Next
        End Sub

        Private Function RecentFiles() As List(Of String)
            Dim result As New List(Of String)
            For i As Integer = 1 To MaxRecentFiles
                Dim theValue As String = theAppPrefs.GetValue("File" & i, RecentSection)
                If Len(theValue) > 0 Then result.Add(theValue)
            Next
            Return result
        End Function

        Private Sub StoreRecentFiles(ByVal theFiles As List(Of String))
            For i As Integer = 1 To MaxRecentFiles
                theAppPrefs.SetValue("File" & i, If(i <= theFiles.Count, theFiles(i - 1), ""), RecentSection)
            Next
        End Sub

        ''' <summary>
        ''' Puts thePath first in the recent files (at most five), then shows them in theForm's
        ''' menu.
        ''' </summary>
        Public Sub AddRecentFile(ByVal thePath As String, Optional ByVal theForm As Form = Nothing)
            If Len(thePath) <= 0 Then Exit Sub
            Dim theFiles As List(Of String) = RecentFiles()
            theFiles.RemoveAll(Function(f) String.Equals(f, thePath, StringComparison.OrdinalIgnoreCase))
            theFiles.Insert(0, thePath)
            StoreRecentFiles(theFiles.Take(MaxRecentFiles).ToList)
            If theForm IsNot Nothing Then LoadRecentFiles(theForm)
        End Sub

        ''' <summary>
        ''' Removes thePath from the recent files, then shows them in theForm's menu.
        ''' </summary>
        Public Sub RemoveRecentFile(ByVal thePath As String, Optional ByVal theForm As Form = Nothing)
            Dim theFiles As List(Of String) = RecentFiles()
            theFiles.RemoveAll(Function(f) String.Equals(f, thePath, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(FileSystemLib.CheckPath(f), FileSystemLib.CheckPath(thePath), StringComparison.OrdinalIgnoreCase))
            StoreRecentFiles(theFiles)
            If theForm IsNot Nothing Then LoadRecentFiles(theForm)
        End Sub

        ''' <summary>
        ''' The recent file named by theEntry (its path, or its key "File1".."File5"); theEntry
        ''' itself when it is not one of them.
        ''' </summary>
        Public Function GetRecentFile(ByVal theEntry As String) As String
            If Len(theEntry) <= 0 Then Return theEntry
            For i As Integer = 1 To MaxRecentFiles
                Dim theValue As String = theAppPrefs.GetValue("File" & i, RecentSection)
                If Len(theValue) <= 0 Then Continue For
                If String.Equals(theEntry, "File" & i, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(theEntry.Trim, theValue, StringComparison.OrdinalIgnoreCase) Then Return theValue
            Next
            Return theEntry
        End Function

        ''' <summary>
        ''' Shows the recent files in the menu items itemPrefix1..5 of theForm ("&amp;1 path"),
        ''' hiding the unused ones, and the separator separatorName when there is one.
        ''' </summary>
        Public Sub LoadRecentFiles(ByVal theForm As Form, Optional ByVal itemPrefix As String = "FileMenuRecentFile", Optional ByVal separatorName As String = "FileMenuSepRecentFile")
            Try
                If theForm Is Nothing Then Exit Sub
                Dim theFiles As List(Of String) = RecentFiles()
                Dim strips As List(Of ToolStrip) = AllControls(theForm).OfType(Of ToolStrip).ToList
                Dim theItems As List(Of ToolStripItem) = strips.SelectMany(Function(s) AllItems(s.Items)).ToList
                Dim findItem = Function(theName As String) theItems.FirstOrDefault(Function(f) String.Equals(f.Name, theName, StringComparison.OrdinalIgnoreCase))
                For i As Integer = 1 To MaxRecentFiles
                    Dim item As ToolStripItem = findItem(itemPrefix & i)
                    If item Is Nothing Then Continue For
                    item.Visible = i <= theFiles.Count
                    item.Text = If(i <= theFiles.Count, "&" & i & " " & theFiles(i - 1), "")
                    item.Tag = If(i <= theFiles.Count, theFiles(i - 1), Nothing)
                Next
                Dim separator As ToolStripItem = findItem(separatorName)
                If separator IsNot Nothing Then separator.Visible = theFiles.Count > 0
            Catch ex As Exception
                AddError("PreferencesMgnt- loading recent files operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
        End Sub

        ' The items of a tool strip and of its drop-downs (Mono's Items.Find does not search the drop-downs).
        Private Function AllItems(ByVal theItems As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
            Return theItems.Cast(Of ToolStripItem).SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripDropDownItem, AllItems(DirectCast(i, ToolStripDropDownItem).DropDownItems), Enumerable.Empty(Of ToolStripItem))))
        End Function

        Private Function AllControls(ByVal theParent As Control) As IEnumerable(Of Control)
            Dim result As New List(Of Control)
            For Each child As Control In theParent.Controls
                result.Add(child)
                result.AddRange(AllControls(child))
            Next
            Return result
        End Function

    End Module

End Namespace
