Namespace LibraryGlobal

    ''' <summary>
    ''' Message ids of the record dialogs (numbered messages of the language file).
    ''' </summary>
    Public Enum MsgId
        msgsure = 12
        msgdosplitcell = 13
        msgclearselected = 18
    End Enum

    ''' <summary>
    ''' The labels of the program in several languages ("France", "English"...): every class
    ''' registers its default labels (SetClassMessage, SetClassTitle), every form its messages,
    ''' title and control texts; they are read back in the current language (currentCountry),
    ''' or else in a default one. Numbered messages (GetMessage) ship with the program in
    ''' Language\Messages.xml.
    ''' </summary>
    Public Module LanguageMgnt

        ''' <summary>
        ''' Messages named in the code.
        ''' </summary>
        Public Enum eMsg
            ProjectURL = 100
        End Enum

        ''' <summary>
        ''' Messages of the buttons of a record dialog.
        ''' </summary>
        Public Enum userMessageID
            newButton = 30
            changeButton = 31
            deleteButton = 32
            okButton = 33
            duplicatedButton = 35
        End Enum

        ''' <summary>
        ''' Cultures tried, in order, after the asked one.
        ''' </summary>
        Private ReadOnly DefaultCountries As String() = {"English", "France"}
        Private _defaultMessages As Dictionary(Of String, String) = Nothing
        Private ReadOnly _optimizedLabels As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' The loaded labels: until LoadAppLanguage, the default language (in memory, with the
        ''' labels that ship with the program).
        ''' </summary>
        Public Property currentLanguage As Language = New Language()

        ''' <summary>
        ''' The labels store (an XML file of Label elements: kind, owner, id, culture, text).
        ''' </summary>
        Public Class Language
            Inherits XmlDataMgnt.XmlMgnt

            Private Const LabelsPath As String = "/Root/Labels"
            ' Labels by kind|owner|id|culture, and by kind|owner|id for any culture.
            Private ReadOnly _labels As New Dictionary(Of String, XmlElement)(StringComparer.OrdinalIgnoreCase)
            Private ReadOnly _anyCulture As New Dictionary(Of String, XmlElement)(StringComparer.OrdinalIgnoreCase)
            Private _country As String

            ''' <summary>
            ''' Opens the labels file dataFile (created when missing) and adds the messages that
            ''' ship with the program.
            ''' </summary>
            Public Sub New(Optional ByVal dataFile As String = Nothing, Optional ByVal traceActivity As Boolean = False, Optional ByVal backupFolder As String = Nothing)
                MyBase.New(traceActivity, False, Nothing)
                InfoLabel = "Language"
                backupFolderTarget = backupFolder
                backupBeforeSaving = Len(backupFolder) > 0
                backupRotation = 1
                _country = If(Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "fr", "France", "English")
                theXmlFile = dataFile
                If Not (File.Exists(dataFile) AndAlso LoadTheFile(dataFile)) Then
                    If File.Exists(dataFile) Then FileSystemLib.RenameFileExtension(dataFile, "old")
                    theXmlFile = dataFile
                    CreateDefaultRoot("Labels")
                End If
                isPathExist(LabelsPath, True)
                For Each theLabel As XmlNode In GetNode(LabelsPath).ChildNodes
                    If TypeOf theLabel Is XmlElement Then IndexLabel(DirectCast(theLabel, XmlElement))
                Next
                For Each entry As KeyValuePair(Of String, String) In DefaultMessages()
                    Dim parts As String() = entry.Key.Split("|"c)
                    SetLabel(parts(0), parts(1), parts(2), parts(3), entry.Value, True, False)
                Next
            End Sub

            Private Shared Function LabelKey(ByVal kind As String, ByVal owner As String, ByVal theId As String, ByVal culture As String) As String
                Return kind & "|" & owner & "|" & theId & If(culture Is Nothing, "", "|" & culture)
            End Function

            Private Sub IndexLabel(ByVal theLabel As XmlElement)
                Dim kind As String = theLabel.GetAttribute("kind"), owner As String = theLabel.GetAttribute("owner"), theId As String = theLabel.GetAttribute("id")
                _labels(LabelKey(kind, owner, theId, theLabel.GetAttribute("culture"))) = theLabel
                If Not _anyCulture.ContainsKey(LabelKey(kind, owner, theId, Nothing)) Then _anyCulture(LabelKey(kind, owner, theId, Nothing)) = theLabel
            End Sub

            ' Adds a label (addIt) or changes an existing one (updateMsg).
            Private Function SetLabel(ByVal kind As String, ByVal owner As String, ByVal theId As String, ByVal culture As String, ByVal text As String, ByVal addIt As Boolean, ByVal updateMsg As Boolean) As Boolean
                If Len(culture) <= 0 Then culture = _country
                Dim found As XmlElement = Nothing
                If _labels.TryGetValue(LabelKey(kind, If(owner, ""), theId, culture), found) Then
                    If updateMsg Then found.InnerText = If(text, "")
                    Return True
                End If
                If Not addIt Then Return False
                Dim theLabel As XmlElement = _theXmlDoc.CreateElement("Label")
                theLabel.SetAttribute("kind", kind)
                theLabel.SetAttribute("owner", If(owner, ""))
                theLabel.SetAttribute("id", theId)
                theLabel.SetAttribute("culture", culture)
                theLabel.InnerText = If(text, "")
                GetNode(LabelsPath).AppendChild(theLabel)
                IndexLabel(theLabel)
                Return True
            End Function

            ''' <summary>
            ''' Text of a label in theCountry (default: the current language), else in English,
            ''' in French, in any language; Nothing when it does not exist.
            ''' </summary>
            Friend Function Lookup(ByVal kind As String, ByVal owner As String, ByVal theId As String, ByVal theCountry As String, Optional ByVal exactCulture As Boolean = False) As String
                Dim found As XmlElement = Nothing
                For Each culture As String In {If(Len(theCountry) > 0, theCountry, _country)}.Concat(If(exactCulture, New String() {}, DefaultCountries))
                    If _labels.TryGetValue(LabelKey(kind, If(owner, ""), theId, culture), found) Then Return found.InnerText
                Next
                If Not exactCulture AndAlso _anyCulture.TryGetValue(LabelKey(kind, If(owner, ""), theId, Nothing), found) Then Return found.InnerText
                Return Nothing
            End Function

            ''' <summary>
            ''' The current language (a culture name such as "France" or "English").
            ''' </summary>
            Public ReadOnly Property currentCountry As String
                Get
                    Return _country
                End Get
            End Property

            ''' <summary>
            ''' The labels file.
            ''' </summary>
            Public ReadOnly Property dataFile As String
                Get
                    Return theXmlFile
                End Get
            End Property

            ''' <summary>
            ''' The languages that have labels (and the current one).
            ''' </summary>
            Public Function GetCountries() As List(Of String)
                Dim result As New List(Of String) From {_country}
                For Each theLabel As XmlElement In _labels.Values
                    Dim culture As String = theLabel.GetAttribute("culture")
                    If Not result.Contains(culture, StringComparer.OrdinalIgnoreCase) Then result.Add(culture)
                Next
                result.Sort(StringComparer.OrdinalIgnoreCase)
                Return result
            End Function

            ''' <summary>
            ''' Makes theCountry the current language; False when no label exists in it.
            ''' </summary>
            Public Function SetCountryUsing(ByVal theCountry As String) As Boolean
                If Len(theCountry) <= 0 Then Return False
                For Each culture As String In GetCountries()
                    If String.Equals(culture, theCountry.Trim, StringComparison.OrdinalIgnoreCase) Then
                        _country = culture
                        logIt("Current language: " & culture)
                        Return True
                    End If
                Next
                Return False
            End Function

            ''' <summary>
            ''' Registers label theId of the class theClass in theCulture: added when missing
            ''' (addIt), replaced when updateMsg.
            ''' </summary>
            Public Function SetClassMessage(ByVal theClass As String, ByVal theId As Integer, ByVal theText As String, ByVal theCulture As String, Optional ByVal addIt As Boolean = True, Optional ByVal updateMsg As Boolean = False) As Boolean
                Return SetLabel("Class", theClass, theId.ToString, theCulture, theText, addIt, updateMsg)
            End Function

            ''' <summary>
            ''' Registers the title (label 0) of the class theClass in theCulture.
            ''' </summary>
            Public Function SetClassTitle(ByVal theClass As String, ByVal theTitle As String, ByVal theCulture As String, Optional ByVal addIt As Boolean = True, Optional ByVal updateMsg As Boolean = False) As Boolean
                Return SetLabel("Class", theClass, "0", theCulture, theTitle, addIt, updateMsg)
            End Function

            ''' <summary>
            ''' Registers message theId of the form theForm in theCulture.
            ''' </summary>
            Public Function SetFormMessage(ByVal theForm As String, ByVal theId As Integer, ByVal theText As String, ByVal theCulture As String, Optional ByVal addIt As Boolean = True, Optional ByVal updateMsg As Boolean = False) As Boolean
                Return SetLabel("Form", theForm, theId.ToString, theCulture, theText, addIt, updateMsg)
            End Function

            ''' <summary>
            ''' Registers the title of the form theForm in theCulture.
            ''' </summary>
            Public Function SetFormTitle(ByVal theForm As String, ByVal theTitle As String, ByVal theCulture As String, Optional ByVal addIt As Boolean = True, Optional ByVal updateMsg As Boolean = False) As Boolean
                Return SetLabel("Form", theForm, "0", theCulture, theTitle, addIt, updateMsg)
            End Function

            ''' <summary>
            ''' Registers the text of the control theControl of the form theForm in theCulture.
            ''' </summary>
            Public Function SetControlText(ByVal theForm As String, ByVal theControl As String, ByVal theText As String, ByVal theCulture As String, Optional ByVal addIt As Boolean = True, Optional ByVal updateMsg As Boolean = False) As Boolean
                Return SetLabel("Control", theForm, theControl, theCulture, theText, addIt, updateMsg)
            End Function

            ''' <summary>
            ''' Text of the control theControl of the form theForm.
            ''' </summary>
            Public Function GetControlText(ByVal theForm As String, ByVal theControl As String, Optional ByVal theCountry As String = Nothing) As String
                Return Lookup("Control", theForm, theControl, theCountry)
            End Function

            ''' <summary>
            ''' Message theId of the form theForm, else label theId of the class of that name (the
            ''' program reads the class labels of "AddressBook" as its messages too).
            ''' </summary>
            Public Function GetFormMessage(ByVal theForm As String, ByVal theId As Integer, Optional ByVal theCountry As String = Nothing) As String
                Return If(Lookup("Form", theForm, theId.ToString, theCountry), Lookup("Class", theForm, theId.ToString, theCountry))
            End Function

            ''' <summary>
            ''' Numbered message theId ("" when it does not exist; logged with logMissing).
            ''' </summary>
            Public Function GetMessage(ByVal theId As Integer, Optional ByVal theCountry As String = Nothing, Optional ByVal logMissing As Boolean = True) As String
                Dim theText As String = Lookup("Message", "", theId.ToString, theCountry)
                If theText Is Nothing AndAlso logMissing Then logIt("Missing message: " & theId, True)
                Return If(theText, "")
            End Function

            ''' <summary>
            ''' Shows the labels (of theOwner's name filter when given) in a window where their
            ''' texts can be changed; OK keeps the changes (and saves the file with saveOnOk).
            ''' Cancel where no display exists.
            ''' </summary>
            Public Function Display(Optional ByVal theOwner As IWin32Window = Nothing, Optional ByVal modalDialog As Boolean = True, Optional ByVal allowEdit As Boolean = True,
                                    Optional ByVal theFilter As String = Nothing, Optional ByVal saveOnOk As Boolean = True) As DialogResult
                If Not IsDisplayAvailable() Then Return DialogResult.Cancel
                Dim theTable As New DataTable("Labels")
                For Each theName As String In {"Kind", "Owner", "Id", "Culture", "Text"}
                    theTable.Columns.Add(theName, GetType(String))
                Next
                Dim rows As New List(Of XmlElement)
                For Each theLabel As XmlElement In _labels.Values
                    If Len(theFilter) > 0 AndAlso Not String.Equals(theLabel.GetAttribute("owner"), theFilter, StringComparison.OrdinalIgnoreCase) Then Continue For
                    theTable.Rows.Add(theLabel.GetAttribute("kind"), theLabel.GetAttribute("owner"), theLabel.GetAttribute("id"), theLabel.GetAttribute("culture"), theLabel.InnerText)
                    rows.Add(theLabel)
                Next
                For i As Integer = 0 To 3
                    theTable.Columns(i).ReadOnly = True
                Next
                Using theDialog As New ErrorListMgnt.TableDialog(Application.ProductName & " - " & If(Len(theFilter) > 0, theFilter, InfoLabel) & " [" & _country & "]", theTable, allowEdit)
                    Dim result As DialogResult = theDialog.ShowDialog(theOwner)
                    If result = DialogResult.OK AndAlso allowEdit Then
                        For i As Integer = 0 To rows.Count - 1
                            Dim theText As String = CStr(theTable.Rows(i)("Text"))
                            If rows(i).InnerText <> theText Then rows(i).InnerText = theText
                        Next
                        If saveOnOk Then WriteToFile(Nothing, False, False)
                    End If
                    Return result
                End Using
            End Function

            ''' <summary>
            ''' Shows theText on theLabel (a status bar) with the wait cursor, for a long task.
            ''' </summary>
            Public Sub SetBusy(ByVal theLabel As ToolStripItem, ByVal theText As String)
                If theLabel IsNot Nothing Then theLabel.Text = theText
                Cursor.Current = Cursors.WaitCursor
            End Sub

            ''' <summary>
            ''' Saves the labels (to theFile when given, which becomes the labels file).
            ''' </summary>
            Public Function WriteToFile(Optional ByVal theFile As String = Nothing, Optional ByVal forceIt As Boolean = False, Optional ByVal noBackup As Boolean = False) As Boolean
                If Len(theFile) > 0 Then theXmlFile = theFile
                Return SaveIt(forceIt, Nothing, noBackup)
            End Function

            ''' <summary>
            ''' Number of labels of the class theClass in theCountry: the highest label number
            ''' (labels are numbered from 1).
            ''' </summary>
            Friend Function ClassLabelCount(ByVal theClass As String, ByVal theCountry As String, ByVal includeTitle As Boolean) As Integer
                Dim culture As String = If(Len(theCountry) > 0, theCountry, _country)
                Dim highest As Integer = 0, theId As Integer
                For Each theLabel As XmlElement In _labels.Values
                    If theLabel.GetAttribute("kind") = "Class" AndAlso String.Equals(theLabel.GetAttribute("owner"), theClass, StringComparison.OrdinalIgnoreCase) _
                       AndAlso String.Equals(theLabel.GetAttribute("culture"), culture, StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(theLabel.GetAttribute("id"), theId) Then
                        If theId > highest OrElse (includeTitle AndAlso theId = 0 AndAlso highest = 0) Then highest = Math.Max(theId, highest)
                    End If
                Next
                Return highest
            End Function
        End Class

        ''' <summary>
        ''' The labels that ship with the program (Language\Messages.xml beside these libraries,
        ''' which lie beside the program): its numbered messages and the labels no class or form
        ''' registers, by "kind|owner|id|culture".
        ''' </summary>
        Friend Function DefaultMessages() As Dictionary(Of String, String)
            If _defaultMessages IsNot Nothing Then Return _defaultMessages
            Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Try
                Dim theFile As String = Path.Combine(Path.Combine(Path.GetDirectoryName(GetType(Language).Assembly.Location), "Language"), "Messages.xml")
                If File.Exists(theFile) Then
                    Dim theDoc As New XmlDocument() With {.XmlResolver = Nothing}
                    theDoc.Load(theFile)
                    For Each theLabel As XmlElement In theDoc.SelectNodes("/Root/Labels/Label")
                        result(String.Join("|", {"kind", "owner", "id", "culture"}.Select(Function(a) theLabel.GetAttribute(a)))) = theLabel.InnerText
                    Next
                End If
            Catch ex As Exception
                AddError("LanguageMgnt- loading default messages operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            _defaultMessages = result
            Return result
        End Function

        ''' <summary>
        ''' Loads the labels file theFile as currentLanguage, in the language of the
        ''' "Language" preference when there is one.
        ''' </summary>
        Public Function LoadAppLanguage(ByVal theFile As String, Optional ByVal logActivity As Boolean = False, Optional ByVal backupFolder As String = Nothing) As Boolean
            Try
                Dim theLanguage As New Language(theFile, logActivity, backupFolder)
                Dim preferred As String = CStr(PreferencesMgnt.GetPreferences("Language", Nothing, "Global"))
                If Len(preferred) > 0 Then theLanguage.SetCountryUsing(preferred)
                currentLanguage = theLanguage
                Return True
            Catch ex As Exception
                AddError("LanguageMgnt- loading language file operation failed: " & theFile & "|" & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' True when the current language is French (without a language loaded, when the
        ''' system's language is, with useSystemLanguage).
        ''' </summary>
        Public Function isFrenchLanguage(Optional ByVal useSystemLanguage As Boolean = True) As Boolean
            If currentLanguage IsNot Nothing Then Return String.Equals(currentLanguage.currentCountry, "France", StringComparison.OrdinalIgnoreCase)
            Return useSystemLanguage AndAlso Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "fr"
        End Function

        Private Sub NoteMissingLabel(ByVal what As String, ByVal logIt As Boolean)
            If logIt Then WriteTheLog("Missing label: " & what, "Language")
        End Sub

        ''' <summary>
        ''' Label theId (0: the title) of the class theClass in theCountry (default: the
        ''' current language), falling back to another language; Nothing when none has it.
        ''' </summary>
        Public Function GetClassLabel(ByVal theClass As String, Optional ByVal theId As Integer = 0, Optional ByVal theCountry As String = Nothing, Optional ByVal logMissing As Boolean = True) As String
            If currentLanguage Is Nothing Then Return Nothing
            Dim theText As String = currentLanguage.Lookup("Class", theClass, theId.ToString, theCountry)
            If theText Is Nothing Then NoteMissingLabel(theClass & "/" & theId, logMissing)
            Return theText
        End Function

        ''' <summary>
        ''' Title of the class theClass.
        ''' </summary>
        Public Function GetClassTitle(ByVal theClass As String, Optional ByVal logMissing As Boolean = True) As String
            Return GetClassLabel(theClass, 0, Nothing, logMissing)
        End Function

        ''' <summary>
        ''' Number of labels of the class theClass in theCountry (the highest label number).
        ''' </summary>
        Public Function GetClassLabelCount(ByVal theClass As String, Optional ByVal theCountry As String = Nothing, Optional ByVal includeTitle As Boolean = False) As Integer
            If currentLanguage Is Nothing Then Return 0
            Return currentLanguage.ClassLabelCount(theClass, theCountry, includeTitle)
        End Function

        ''' <summary>
        ''' Numbered message theId in the current language ("" when missing); without a
        ''' language loaded, the messages that ship with the program are read.
        ''' </summary>
        Public Function GetMessage(ByVal theId As Integer, Optional ByVal theCountry As String = Nothing) As String
            If currentLanguage IsNot Nothing Then Return currentLanguage.GetMessage(theId, theCountry, True)
            Dim messages As Dictionary(Of String, String) = DefaultMessages()
            Dim theText As String = Nothing
            For Each culture As String In {If(Len(theCountry) > 0, theCountry, If(isFrenchLanguage(), "France", "English"))}.Concat(DefaultCountries)
                If messages.TryGetValue("Message||" & theId & "|" & culture, theText) Then Return theText
            Next
            Return ""
        End Function

        ''' <summary>
        ''' Message theId of the form theForm, followed on a new line by message nextId when
        ''' one is given.
        ''' </summary>
        Public Function GetFormMessage(ByVal theForm As String, ByVal theId As Integer, Optional ByVal nextId As Integer = 0, Optional ByVal logMissing As Boolean = True) As String
            If currentLanguage Is Nothing Then Return ""
            Dim theText As String = currentLanguage.GetFormMessage(theForm, theId)
            If theText Is Nothing Then NoteMissingLabel(theForm & "/" & theId, logMissing)
            If nextId > 0 Then theText &= vbCrLf & GetFormMessage(theForm, nextId, 0, logMissing)
            Return If(theText, "")
        End Function

        ''' <summary>
        ''' Title of the form theForm in theCountry.
        ''' </summary>
        Public Function GetFormTitle(ByVal theForm As String, Optional ByVal theCountry As String = Nothing) As String
            If currentLanguage Is Nothing Then Return ""
            Return If(currentLanguage.Lookup("Form", theForm, "0", theCountry), "")
        End Function

        ''' <summary>
        ''' Registers message theId of the form theForm (see Language.SetFormMessage).
        ''' </summary>
        Public Function SetFormMessage(ByVal theForm As String, ByVal theId As Integer, ByVal theText As String, ByVal theCulture As String,
                                       Optional ByVal addIt As Boolean = True, Optional ByVal updateMsg As Boolean = False, Optional ByVal logActivity As Boolean = False) As Boolean
            If currentLanguage Is Nothing Then Return False
            If logActivity Then WriteTheLog("Form message " & theForm & "/" & theId & " (" & theCulture & ")", "Language")
            Return currentLanguage.SetFormMessage(theForm, theId, theText, theCulture, addIt, updateMsg)
        End Function

        ''' <summary>
        ''' Text of the control theControl of the form theForm (theControl itself when the form's
        ''' labels are not kept yet, as for a window never opened).
        ''' </summary>
        Public Function GetControlLabel(ByVal theForm As String, ByVal theControl As String, Optional ByVal theCountry As String = Nothing, Optional ByVal logMissing As Boolean = True) As String
            If currentLanguage Is Nothing Then Return Nothing
            Dim theText As String = currentLanguage.GetControlText(theForm, theControl, theCountry)
            If theText Is Nothing Then NoteMissingLabel(theForm & "/" & theControl, logMissing)
            Return If(theText, theControl)
        End Function

        ''' <summary>
        ''' Keeps theValue as the label of theName (for example a column header).
        ''' </summary>
        Public Sub SetOptimizedLabel(ByVal theName As String, ByVal theValue As Object)
            SyncLock _optimizedLabels
                _optimizedLabels(theName) = If(theValue Is Nothing, "", theValue.ToString)
            End SyncLock
        End Sub

        ''' <summary>
        ''' The label kept for theName (theName itself when none was kept), in upper case with
        ''' upperCase.
        ''' </summary>
        Public Function GetOptimizedLabel(ByVal theName As String, Optional ByVal upperCase As Boolean = False) As String
            Dim theValue As String = Nothing
            SyncLock _optimizedLabels
                If Not _optimizedLabels.TryGetValue(theName, theValue) Then theValue = theName
            End SyncLock
            Return If(upperCase, theValue.ToUpper, theValue)
        End Function

        ' Each text of a form: its title, its controls (and their tooltips), the items of its
        ' tool strips and the column headers of its grids, with a name and a setter.
        Private Sub WalkForm(ByVal theForm As Form, ByVal theComponents As ComponentModel.IContainer, ByVal withToolTips As Boolean,
                             ByVal visit As Action(Of String, String, Action(Of String)))
            Dim toolTips As New List(Of ToolTip)
            If withToolTips AndAlso theComponents IsNot Nothing Then toolTips.AddRange(theComponents.Components.OfType(Of ToolTip))
            Dim visitItems As Action(Of ToolStripItemCollection) = Nothing
            visitItems = Sub(items As ToolStripItemCollection)
                             For Each item As ToolStripItem In items
                                 If Len(item.Name) <= 0 Then Continue For
                                 Dim current As ToolStripItem = item
                                 If Len(item.Text) > 0 Then visit(item.Name, item.Text, Sub(t) current.Text = t)
                                 If withToolTips AndAlso Len(item.ToolTipText) > 0 Then visit(item.Name & ".ToolTip", item.ToolTipText, Sub(t) current.ToolTipText = t)
                                 If TypeOf item Is ToolStripDropDownItem Then visitItems(DirectCast(item, ToolStripDropDownItem).DropDownItems)
                             Next
                         End Sub
            Dim visitControl As Action(Of Control) = Nothing
            visitControl = Sub(c As Control)
                               For Each child As Control In c.Controls
                                   Dim current As Control = child
                                   If Len(child.Name) > 0 Then
                                       If Len(child.Text) > 0 AndAlso Not (TypeOf child Is TextBoxBase OrElse TypeOf child Is ComboBox OrElse TypeOf child Is NumericUpDown) Then
                                           visit(child.Name, child.Text, Sub(t) current.Text = t)
                                       End If
                                       For Each tip As ToolTip In toolTips
                                           Dim theTip As ToolTip = tip
                                           If Len(tip.GetToolTip(child)) > 0 Then visit(child.Name & ".ToolTip", tip.GetToolTip(child), Sub(t) theTip.SetToolTip(current, t))
                                       Next
                                       If TypeOf child Is ToolStrip Then visitItems(DirectCast(child, ToolStrip).Items)
                                       If TypeOf child Is DataGridView Then
                                           For Each col As DataGridViewColumn In DirectCast(child, DataGridView).Columns
                                               Dim theColumn As DataGridViewColumn = col
                                               If Len(col.Name) > 0 AndAlso Len(col.HeaderText) > 0 Then visit(child.Name & "." & col.Name, col.HeaderText, Sub(t) theColumn.HeaderText = t)
                                           Next
                                       End If
                                   End If
                                   visitControl(child)
                               Next
                           End Sub
            visitControl(theForm)
            If theComponents IsNot Nothing Then
                For Each menu As ContextMenuStrip In theComponents.Components.OfType(Of ContextMenuStrip)
                    visitItems(menu.Items)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Registers the current texts of theForm (title, controls, tool strips, grid headers
        ''' and, with readToolTips, tooltips) as its labels in theCountry (default: the current
        ''' language); updateMsg replaces labels already there.
        ''' </summary>
        Public Function GetObjectForm(ByVal theForm As Form, ByVal theComponents As ComponentModel.IContainer, Optional ByVal theCountry As String = Nothing,
                                      Optional ByVal readToolTips As Boolean = True, Optional ByVal updateMsg As Boolean = False) As Boolean
            Try
                If currentLanguage Is Nothing OrElse theForm Is Nothing Then Return False
                Dim culture As String = If(Len(theCountry) > 0, theCountry, currentLanguage.currentCountry)
                If Len(theForm.Text) > 0 Then currentLanguage.SetFormTitle(theForm.Name, theForm.Text, culture, True, updateMsg)
                WalkForm(theForm, theComponents, readToolTips, Sub(theName, theText, setter) currentLanguage.SetControlText(theForm.Name, theName, theText, culture, True, updateMsg))
                Return True
            Catch ex As Exception
                AddError("LanguageMgnt- reading form labels operation failed: " & If(theForm Is Nothing, "", theForm.Name) & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Gives theForm's title, controls, tool strips, grid headers and (readToolTips)
        ''' tooltips the labels of theCountry (default: the current language); a text without a
        ''' label in that language stays as it is.
        ''' </summary>
        Public Function ReadLabelWindow(ByVal theForm As Form, ByVal theComponents As ComponentModel.IContainer, Optional ByVal theCountry As String = Nothing,
                                        Optional ByVal readToolTips As Boolean = True, Optional ByVal logMissing As Boolean = False) As Boolean
            Try
                If currentLanguage Is Nothing OrElse theForm Is Nothing Then Return False
                Dim culture As String = If(Len(theCountry) > 0, theCountry, currentLanguage.currentCountry)
                Dim title As String = currentLanguage.Lookup("Form", theForm.Name, "0", culture, True)
                If Len(title) > 0 Then theForm.Text = title
                WalkForm(theForm, theComponents, readToolTips, Sub(theName, theText, setter)
                                                                   Dim theLabel As String = currentLanguage.Lookup("Control", theForm.Name, theName, culture, True)
                                                                   If Len(theLabel) > 0 Then
                                                                       setter(theLabel)
                                                                   Else
                                                                       NoteMissingLabel(theForm.Name & "/" & theName, logMissing)
                                                                   End If
                                                               End Sub)
                Return True
            Catch ex As Exception
                AddError("LanguageMgnt- setting form labels operation failed: " & If(theForm Is Nothing, "", theForm.Name) & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' On Ctrl+Shift+L, opens the labels of theForm for editing and applies them; other
        ''' keys do nothing. addTitleInfo writes the edited form's title to the log. False
        ''' when the labels could not be shown or applied.
        ''' </summary>
        Public Function CheckDisplayLanguageKeyPress(ByVal theForm As Form, ByVal theComponents As ComponentModel.IContainer, ByVal e As KeyEventArgs,
                                                     Optional ByVal addTitleInfo As Boolean = False, Optional ByVal logMissing As Boolean = False) As Boolean
            Try
                If e Is Nothing OrElse Not (e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.L) Then Return True
                If currentLanguage Is Nothing OrElse theForm Is Nothing Then Return False
                If Not GetObjectForm(theForm, theComponents) Then Return False
                If addTitleInfo Then WriteTheLog("Editing labels of: " & theForm.Text, "Language")
                If currentLanguage.Display(theForm, True, True, theForm.Name, True) = DialogResult.OK Then
                    Return ReadLabelWindow(theForm, theComponents, Nothing, True, logMissing)
                End If
                Return True
            Catch ex As Exception
                AddError("LanguageMgnt- displaying form labels operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
            End Try
            Return False
        End Function

    End Module

End Namespace
