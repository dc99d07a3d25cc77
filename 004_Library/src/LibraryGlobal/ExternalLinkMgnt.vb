Namespace LibraryGlobal

    ''' <summary>
    ''' External links of a record (web pages, profiles, files, folders, commands). In the record's
    ''' XML node they are an "ExternalLinks" element with one "Link" child a link: attributes id,
    ''' type and date, children LinkCategory, LinkLabel, Data, Parameters and Notes.
    ''' </summary>
    Public Module ExternalLinkMgnt

        ''' <summary>
        ''' Kinds of links. Several names stand for one kind (same value).
        ''' </summary>
        Public Enum ExternalType
            None = 0
            [Default] = 0
            Internet = 1
            web = 1
            Website = 1
            WWW = 1
            Link = 1
            blog = 1
            File = 2
            ItFile = 2
            Internal_Picture = 2
            Folder = 3
            Command = 4
            ItIsExecuted = 4
            Email = 5
            vCard = 6
            Onedrive = 7
            facebook = 8
            Facebookpage = 8
            Twitter = 9
            profiles = 10
            myself = 11
        End Enum

        ' One name a kind, by value: the name shown and written.
        Private ReadOnly typeNames As String() = {"None", "Internet", "File", "Folder", "Command", "Email", "vCard", "Onedrive", "facebook", "Twitter", "profiles", "myself"}

        ''' <summary>Name of a kind of link.</summary>
        Friend Function GetLinkTypeName(theType As ExternalType) As String
            Return If(CInt(theType) >= 0 AndAlso CInt(theType) < typeNames.Length, typeNames(CInt(theType)), theType.ToString)
        End Function

        ''' <summary>Kind of link of a name (any of its names, any case); None when unknown.</summary>
        Friend Function GetLinkTypeFromName(theName As String) As ExternalType
            Dim theType As ExternalType = ExternalType.None
            If Len(theName) > 0 AndAlso [Enum].TryParse(Trim(theName), True, theType) AndAlso [Enum].IsDefined(GetType(ExternalType), theType) Then Return theType
            Return ExternalType.None
        End Function

        ''' <summary>
        ''' Gives each link at a path of a record file an "href" attribute that opens it (a
        ''' file: URI for files and folders, mailto: for an e-mail, https:// for a web address
        ''' without scheme), for the record's web view, and saves the file.
        ''' </summary>
        ''' <param name="theXml">The record file.</param>
        ''' <param name="thePath">Path of the record node, as "/Contact/Contact/".</param>
        ''' <returns>True when the record has links.</returns>
        Public Function CheckXmlExternalLinks(theXml As XmlDataMgnt.XmlMgnt, thePath As String) As Boolean
            Try
                If theXml Is Nothing OrElse theXml.theXmlDoc Is Nothing Then Return False
                Dim theLinks As XmlNodeList = theXml.theXmlDoc.SelectNodes(thePath.TrimEnd("/"c) & "/ExternalLinks/Link")
                If theLinks.Count <= 0 Then Return False
                For Each theLink As XmlElement In theLinks
                    Dim theData As XmlNode = theLink.SelectSingleNode("Data")
                    If theData Is Nothing OrElse Len(Trim(theData.InnerText)) <= 0 Then Continue For
                    Dim theTarget As String = Trim(theData.InnerText)
                    Select Case GetLinkTypeFromName(theLink.GetAttribute("type"))
                        Case ExternalType.File, ExternalType.Folder, ExternalType.Command, ExternalType.vCard
                            If Path.IsPathRooted(theTarget) Then theTarget = New Uri(Path.GetFullPath(theTarget)).AbsoluteUri
                        Case ExternalType.Email
                            If Not theTarget.StartsWith("mailto:", StringComparison.OrdinalIgnoreCase) Then theTarget = "mailto:" & theTarget
                        Case Else
                            If Not theTarget.Contains("://") Then theTarget = "https://" & theTarget
                    End Select
                    theLink.SetAttribute("href", theTarget)
                Next
                theXml.SaveIt(True, Nothing, True)
                Return True
            Catch ex As Exception
                ErrorListMgnt.AddError("ExternalLink- checking Xml external links failed: " & thePath & "|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' One external link.
        ''' </summary>
        Public Class ClassExternalLink

            Private ReadOnly logActivity As Boolean

            ''' <summary>New link of a kind, dated now.</summary>
            ''' <param name="theType">Kind of link.</param>
            ''' <param name="traceActivity">True to log the activity.</param>
            ''' <param name="readOnlyMode">Kept for the callers; the link is always writable.</param>
            Public Sub New(Optional theType As ExternalType = ExternalType.None, Optional traceActivity As Boolean = False, Optional readOnlyMode As Boolean = False)
                logActivity = traceActivity
                Type = theType
                Id = NewRecordId()
                aDate = Date.Now
            End Sub

            ''' <summary>New link of no kind yet, dated now.</summary>
            ''' <param name="traceActivity">True to log the activity.</param>
            ''' <param name="readOnlyMode">Kept for the callers; the link is always writable.</param>
            Public Sub New(traceActivity As Boolean, Optional readOnlyMode As Boolean = False)
                Me.New(ExternalType.None, traceActivity, readOnlyMode)
            End Sub

            ''' <summary>Id of the link in its list.</summary>
            Friend Property Id As Long
            ''' <summary>Kind.</summary>
            Public Property Type As ExternalType
            ''' <summary>Target: address, path, command.</summary>
            Public Property Data As String
            ''' <summary>Label.</summary>
            Public Property Label As String
            ''' <summary>Parameters of a command.</summary>
            Public Property Parameters As String
            ''' <summary>Category.</summary>
            Public Property Category As String
            ''' <summary>Notes.</summary>
            Public Property Notes As String
            ''' <summary>Date.</summary>
            Public Property aDate As Date

            ' The labels of the links given to a grid row, by id: the row has no label cell, and
            ' SetFromRow takes the label back from here.
            Private Shared ReadOnly rowLabels As New Dictionary(Of Long, String)

            ''' <summary>
            ''' Cells of a link grid row: id, date, kind, category, target, parameters, notes (the
            ''' label goes with the id).
            ''' </summary>
            Public ReadOnly Property GetRow As String()
                Get
                    rowLabels(Id) = Label
                    Return {Id.ToString, aDate.ToString, GetLinkTypeName(Type), Category, Data, Parameters, Notes}
                End Get
            End Property

            ''' <summary>
            ''' Lets the user edit the link.
            ''' </summary>
            ''' <param name="theTitle">Window title.</param>
            ''' <param name="traceActivity">True to log the activity.</param>
            ''' <returns>True when confirmed.</returns>
            Public Function Display(theTitle As String, traceActivity As Boolean) As Boolean
                Try
                    Using theForm As New RecordForm(If(Len(theTitle) > 0, theTitle, "Link"))
                        Dim theType As ComboBox = theForm.AddField("Type", "ComboType", New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
                        theType.Items.AddRange(typeNames)
                        theType.SelectedIndex = If(CInt(Type) < typeNames.Length, CInt(Type), 0)
                        Dim theLabel As TextBox = theForm.AddField("Label", "TextLabel", New TextBox With {.Text = Label})
                        Dim theCategory As TextBox = theForm.AddField("Category", "TextCategory", New TextBox With {.Text = Category})
                        Dim theData As TextBox = theForm.AddField("Link", "TextData", New TextBox With {.Text = Data})
                        Dim theBrowse As Button = theForm.AddField("", "ButtonBrowse", New Button With {.Text = "..."})
                        Dim theParameters As TextBox = theForm.AddField("Parameters", "TextParameters", New TextBox With {.Text = Parameters})
                        Dim theNotes As TextBox = theForm.AddField("Notes", "TextNotes", New TextBox With {.Multiline = True, .Height = 80, .Text = Notes})
                        AddHandler theBrowse.Click, Sub()
                                                        If theType.SelectedIndex = ExternalType.Folder Then
                                                            Using theDialog As New FolderBrowserDialog With {.SelectedPath = theData.Text}
                                                                If theDialog.ShowDialog(theForm) = DialogResult.OK Then theData.Text = theDialog.SelectedPath
                                                            End Using
                                                        Else
                                                            Using theDialog As New OpenFileDialog With {.FileName = theData.Text, .CheckFileExists = False}
                                                                If theDialog.ShowDialog(theForm) = DialogResult.OK Then theData.Text = theDialog.FileName
                                                            End Using
                                                        End If
                                                    End Sub
                        If Not theForm.Ask() Then Return False
                        Type = CType(theType.SelectedIndex, ExternalType)
                        Label = theLabel.Text
                        Category = theCategory.Text
                        Data = theData.Text
                        Parameters = theParameters.Text
                        Notes = theNotes.Text
                        If traceActivity Or logActivity Then LogEventManagement.WriteTheLog("ExternalLink- link edited: " & Data)
                        Return True
                    End Using
                Catch ex As Exception
                    ErrorListMgnt.AddError("ExternalLink- displaying link failed.|" & ex.Message, True)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Reads the link from the cells of a link grid row (see GetRow), its label by its id.
            ''' </summary>
            ''' <returns>False when there are fewer than 5 cells.</returns>
            Public Function SetFromRow(theValues As String(), traceActivity As Boolean) As Boolean
                If theValues Is Nothing OrElse theValues.Length < 5 Then Return False
                If IsNumeric(theValues(0)) AndAlso CLng(theValues(0)) > 0 Then Id = CLng(theValues(0))
                If rowLabels.ContainsKey(Id) Then Label = rowLabels(Id)
                If IsDate(theValues(1)) Then aDate = CDate(theValues(1))
                Type = GetLinkTypeFromName(theValues(2))
                Category = theValues(3)
                Data = theValues(4)
                If theValues.Length > 5 Then Parameters = theValues(5)
                If theValues.Length > 6 Then Notes = theValues(6)
                Return True
            End Function

            ''' <summary>
            ''' Copies every value of the link, its id too, to another link.
            ''' </summary>
            ''' <returns>False when theDestination is Nothing.</returns>
            Public Function CopyTo(theDestination As ClassExternalLink, traceActivity As Boolean) As Boolean
                If theDestination Is Nothing Then Return False
                theDestination.Id = Id
                theDestination.Type = Type
                theDestination.Data = Data
                theDestination.Label = Label
                theDestination.Parameters = Parameters
                theDestination.Category = Category
                theDestination.Notes = Notes
                theDestination.aDate = aDate
                Return True
            End Function

        End Class

        ''' <summary>
        ''' The external links of a record, by id.
        ''' </summary>
        Public Class ClassExternalLinkList

            Private ReadOnly logActivity As Boolean

            ''' <summary>New empty list.</summary>
            ''' <param name="traceActivity">True to log the activity.</param>
            Public Sub New(traceActivity As Boolean)
                logActivity = traceActivity
                LinkList = New Dictionary(Of Long, ClassExternalLink)
            End Sub

            ''' <summary>The links by id.</summary>
            Public Property LinkList As Dictionary(Of Long, ClassExternalLink)

            ''' <summary>
            ''' Adds a link of a kind with a label and a target.
            ''' </summary>
            ''' <returns>False when the target is empty.</returns>
            Public Function AddLinkValue(theLabel As String, theValue As String, theType As ExternalType) As Boolean
                If Len(Trim(theValue)) <= 0 Then Return False
                Insert(New ClassExternalLink(theType, logActivity) With {.Label = theLabel, .Data = Trim(theValue)})
                Return True
            End Function

            ''' <summary>
            ''' Adds a link. A link whose id is already held is added as a copy with a new id.
            ''' </summary>
            Public Sub Add(theLink As ClassExternalLink)
                If theLink Is Nothing Then Return
                If LinkList.ContainsKey(theLink.Id) Then
                    Dim theCopy As New ClassExternalLink(logActivity)
                    theLink.CopyTo(theCopy, logActivity)
                    theLink = theCopy
                End If
                Insert(theLink)
            End Sub

            ''' <summary>
            ''' Appends the ExternalLinks element, one Link child a link, to a record node. Nothing
            ''' is written when there is no link.
            ''' </summary>
            ''' <param name="theXml">Store of the node.</param>
            ''' <param name="thePath">Path of the record node.</param>
            ''' <param name="theNode">Record node, attached or not.</param>
            ''' <param name="traceActivity">True to log the activity.</param>
            Public Function PushToXml(theXml As XmlDataMgnt.XmlMgnt, thePath As String, theNode As XmlNode, traceActivity As Boolean) As Boolean
                Try
                    If theNode Is Nothing Then Return False
                    If LinkList.Count <= 0 Then Return True
                    Dim theDoc As XmlDocument = theNode.OwnerDocument
                    Dim theList As XmlNode = theNode.AppendChild(theDoc.CreateElement("ExternalLinks"))
                    For Each theId As Long In LinkList.Keys
                        Dim theLink As ClassExternalLink = LinkList(theId)
                        Dim theChild As XmlElement = theDoc.CreateElement("Link")
                        theChild.SetAttribute("id", theId.ToString)
                        theChild.SetAttribute("type", GetLinkTypeName(theLink.Type))
                        theChild.SetAttribute("date", theLink.aDate.ToString("s"))
                        theChild.AppendChild(theDoc.CreateElement("LinkCategory")).InnerText = theLink.Category
                        theChild.AppendChild(theDoc.CreateElement("LinkLabel")).InnerText = theLink.Label
                        theChild.AppendChild(theDoc.CreateElement("Data")).InnerText = theLink.Data
                        theChild.AppendChild(theDoc.CreateElement("Parameters")).InnerText = theLink.Parameters
                        theChild.AppendChild(theDoc.CreateElement("Notes")).InnerText = theLink.Notes
                        theList.AppendChild(theChild)
                    Next
                    If traceActivity Or logActivity Then LogEventManagement.WriteTheLog("ExternalLink- " & LinkList.Count & " links written under " & thePath)
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("ExternalLink- writing links to Xml node failed: " & thePath & "|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Reads the links of an ExternalLinks element into the list.
            ''' </summary>
            ''' <param name="theNode">The ExternalLinks element.</param>
            Public Function SetFromXmlNode(theNode As XmlNode) As Boolean
                Try
                    If theNode Is Nothing Then Return False
                    For Each theChild As XmlElement In theNode.SelectNodes("Link")
                        Dim theLink As New ClassExternalLink(GetLinkTypeFromName(theChild.GetAttribute("type")), logActivity)
                        If IsNumeric(theChild.GetAttribute("id")) Then theLink.Id = CLng(theChild.GetAttribute("id"))
                        Dim theDate As Date
                        If Date.TryParse(theChild.GetAttribute("date"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, theDate) Then theLink.aDate = theDate
                        theLink.Category = ChildText(theChild, "LinkCategory")
                        theLink.Label = ChildText(theChild, "LinkLabel")
                        theLink.Data = ChildText(theChild, "Data")
                        theLink.Parameters = ChildText(theChild, "Parameters")
                        theLink.Notes = ChildText(theChild, "Notes")
                        Add(theLink)
                    Next
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("ExternalLink- reading links from Xml node failed.|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Replaces the links by the rows of the link grid (see ClassExternalLink.GetRow).
            ''' </summary>
            Public Function SetLinkListFromGrid(theGrid As DataGridView) As Boolean
                If theGrid Is Nothing Then Return False
                LinkList = New Dictionary(Of Long, ClassExternalLink)
                For Each theRow As DataGridViewRow In theGrid.Rows
                    If theRow.IsNewRow Then Continue For
                    Dim theValues(theRow.Cells.Count - 1) As String
                    For theIndex As Integer = 0 To theValues.Length - 1
                        theValues(theIndex) = If(theRow.Cells(theIndex).Value Is Nothing, "", theRow.Cells(theIndex).Value.ToString)
                    Next
                    Dim theLink As New ClassExternalLink(logActivity)
                    If Not theLink.SetFromRow(theValues, logActivity) Then Continue For
                    Insert(theLink)
                Next
                Return True
            End Function

            ''' <summary>
            ''' Takes copies of the links of a window, each labelled by its key.
            ''' </summary>
            ''' <param name="theLinks">Links by label.</param>
            ''' <param name="clearIt">True to empty the list first.</param>
            Public Function SetLinkListFromLinkList(theLinks As Dictionary(Of String, ClassExternalLink), clearIt As Boolean) As Boolean
                If clearIt Then LinkList.Clear()
                If theLinks Is Nothing Then Return False
                For Each theLabel As String In theLinks.Keys
                    Dim theLink As New ClassExternalLink(logActivity)
                    If theLinks(theLabel) Is Nothing OrElse Not theLinks(theLabel).CopyTo(theLink, logActivity) Then Continue For
                    theLink.Label = theLabel
                    Insert(theLink)
                Next
                Return True
            End Function

            ' Adds under the link's id, or under a new id when that one is held.
            Private Sub Insert(theLink As ClassExternalLink)
                If theLink.Id <= 0 OrElse LinkList.ContainsKey(theLink.Id) Then theLink.Id = NewRecordId()
                LinkList.Add(theLink.Id, theLink)
            End Sub

            Private Shared Function ChildText(theNode As XmlNode, theName As String) As String
                Dim theChild As XmlNode = theNode.SelectSingleNode(theName)
                Return If(theChild Is Nothing, Nothing, theChild.InnerText)
            End Function

        End Class

    End Module

End Namespace
