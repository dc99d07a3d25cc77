Namespace LibraryGlobal

    ''' <summary>
    ''' History (journal) entries of a record. In the record's XML node they are a "Historical"
    ''' element with one "History" child an entry: attributes id, date, status (the HistoryStatus
    ''' number) and label, the text being the information.
    ''' </summary>
    Public Module HistoryView

        ''' <summary>
        ''' Status of an entry, in the order of GetDefaultHistoryStatus (a status list's position
        ''' is cast to this type).
        ''' </summary>
        Public Enum HistoryStatus
            Untracked = 0
            NewItem = 1
            Current = 2
            OutOfDated = 3
            Deprecated = 4
            Obsolete = 5
            InfoPhone = 6
            AutoMessage = 7
            Lost = 8
            Destroyed = 9
        End Enum

        Private ReadOnly defaultStatusLabels As String() = {"Untracked", "New", "Current", "Out of date", "Deprecated", "Obsolete",
                                                            "Phone call", "Automatic message", "Lost", "Destroyed"}
        Private ReadOnly idLock As New Object
        Private lastId As Long

        ''' <summary>
        ''' The default status labels, one a HistoryStatus in its order, from the language labels
        ''' of the class "History" (English when missing).
        ''' </summary>
        ''' <returns>A Collection (first item 1).</returns>
        Public Function GetDefaultHistoryStatus() As Collection
            Dim theList As New Collection
            For theIndex As Integer = 0 To defaultStatusLabels.Length - 1
                Dim theLabel As String = LanguageMgnt.GetClassLabel("History", theIndex + 1, defaultStatusLabels(theIndex))
                theList.Add(If(Len(theLabel) > 0, theLabel, defaultStatusLabels(theIndex)))
            Next
            Return theList
        End Function

        ''' <summary>
        ''' A new id for a record part (history entry, link): the time in ticks, always increasing.
        ''' </summary>
        Friend Function NewRecordId() As Long
            SyncLock idLock
                lastId = Math.Max(lastId + 1, Date.Now.Ticks)
                Return lastId
            End SyncLock
        End Function

        ''' <summary>
        ''' The history entries of a record, by id.
        ''' </summary>
        Public Class ClassHistoryList

            Private Const cHistory As String = "History"
            Private ReadOnly logActivity As Boolean

            ''' <summary>New empty list.</summary>
            ''' <param name="traceActivity">True to log the activity.</param>
            ''' <param name="readOnlyMode">Kept for the callers; the list is always writable.</param>
            Public Sub New(traceActivity As Boolean, Optional readOnlyMode As Boolean = False)
                logActivity = traceActivity
                HistoryList = New Dictionary(Of Long, ClassHistoryView)
            End Sub

            ''' <summary>The entries by id.</summary>
            Public Property HistoryList As Dictionary(Of Long, ClassHistoryView)

            ''' <summary>
            ''' Adds an entry. An entry whose id is already held is added as a copy with a new id.
            ''' </summary>
            ''' <returns>False when the entry is Nothing.</returns>
            Public Function Add(theEntry As ClassHistoryView) As Boolean
                If theEntry Is Nothing Then Return False
                If HistoryList.ContainsKey(theEntry.Id) Then
                    theEntry = theEntry.Copy()
                    theEntry.Id = NewRecordId()
                End If
                HistoryList.Add(theEntry.Id, theEntry)
                Return True
            End Function

            ''' <summary>
            ''' Adds one grid row an entry (see ClassHistoryView.GetRow).
            ''' </summary>
            ''' <param name="theGrid">History grid: id, date, status, information.</param>
            ''' <param name="theStatusList">Items of the status column.</param>
            Public Sub PushToGrid(theGrid As DataGridView, theStatusList As Collection)
                If theGrid Is Nothing Then Return
                For Each theEntry As ClassHistoryView In HistoryList.Values
                    theGrid.Rows.Add(theEntry.GetRow(theStatusList))
                Next
            End Sub

            ''' <summary>
            ''' Appends the Historical element, one History child an entry, to a record node.
            ''' </summary>
            ''' <param name="theXml">Store of the node.</param>
            ''' <param name="thePath">Path of the record node, as "Contacts/Contact".</param>
            ''' <param name="theNode">Record node, attached or not.</param>
            ''' <param name="traceActivity">True to log the activity.</param>
            Public Function PushToXml(theXml As XmlDataMgnt.XmlMgnt, thePath As String, theNode As XmlNode, Optional traceActivity As Boolean = False) As Boolean
                Try
                    If theNode Is Nothing Then Return False
                    Dim theDoc As XmlDocument = theNode.OwnerDocument
                    Dim theList As XmlNode = theNode.AppendChild(theDoc.CreateElement("Historical"))
                    For Each theId As Long In HistoryList.Keys
                        Dim theEntry As ClassHistoryView = HistoryList(theId)
                        Dim theChild As XmlElement = theDoc.CreateElement(cHistory)
                        theChild.SetAttribute("id", theId.ToString)
                        theChild.SetAttribute("date", theEntry.aDate.ToString("s"))
                        theChild.SetAttribute("status", CInt(theEntry.Status).ToString)
                        If Len(theEntry.StatusLabel) > 0 Then theChild.SetAttribute("label", theEntry.StatusLabel)
                        theChild.InnerText = theEntry.Information
                        theList.AppendChild(theChild)
                    Next
                    If traceActivity Or logActivity Then LogEventManagement.WriteTheLog("History- " & HistoryList.Count & " entries written under " & thePath)
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("History- writing history to Xml node failed: " & thePath & "|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Reads the entries of a Historical element.
            ''' </summary>
            ''' <param name="theNode">The Historical element.</param>
            ''' <param name="clearIt">True to empty the list first.</param>
            Public Function SetFromXmlNode(theNode As XmlNode, clearIt As Boolean) As Boolean
                Try
                    If clearIt Then HistoryList.Clear()
                    If theNode Is Nothing Then Return False
                    For Each theChild As XmlNode In theNode.SelectNodes(cHistory)
                        Dim theEntry As New ClassHistoryView(logActivity)
                        Dim theValue As String = XmlDataText(theChild, "id")
                        If IsNumeric(theValue) Then theEntry.Id = CLng(theValue)
                        theValue = XmlDataText(theChild, "date")
                        Dim theDate As Date
                        If Date.TryParse(theValue, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, theDate) Then
                            theEntry.aDate = theDate
                        ElseIf IsDate(theValue) Then
                            theEntry.aDate = CDate(theValue)
                        End If
                        theValue = XmlDataText(theChild, "status")
                        If IsNumeric(theValue) AndAlso [Enum].IsDefined(GetType(HistoryStatus), CInt(theValue)) Then theEntry.Status = CType(CInt(theValue), HistoryStatus)
                        theEntry.StatusLabel = XmlDataText(theChild, "label")
                        theEntry.Information = theChild.InnerText
                        Add(theEntry)
                    Next
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("History- reading history from Xml node failed.|" & ex.Message)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Replaces the entries by the rows of the history grid.
            ''' </summary>
            ''' <param name="theGrid">History grid: id, date, status, information.</param>
            ''' <param name="theStatusList">Items of the status column.</param>
            Public Function SetHistoryListFromGrid(theGrid As DataGridView, theStatusList As Collection) As Boolean
                If theGrid Is Nothing Then Return False
                HistoryList.Clear()
                For Each theRow As DataGridViewRow In theGrid.Rows
                    If theRow.IsNewRow Then Continue For
                    Dim theValues(theRow.Cells.Count - 1) As String
                    For theIndex As Integer = 0 To theValues.Length - 1
                        theValues(theIndex) = If(theRow.Cells(theIndex).Value Is Nothing, "", theRow.Cells(theIndex).Value.ToString)
                    Next
                    Dim theEntry As New ClassHistoryView(logActivity)
                    If theEntry.SetFromRow(theValues, logActivity, theStatusList) Then Add(theEntry)
                Next
                Return True
            End Function

            Private Shared Function XmlDataText(theNode As XmlNode, theAttribute As String) As String
                Dim theItem As XmlNode = theNode.Attributes.GetNamedItem(theAttribute)
                Return If(theItem Is Nothing, Nothing, theItem.InnerText)
            End Function

        End Class

        ''' <summary>
        ''' One history entry.
        ''' </summary>
        Public Class ClassHistoryView

            Private ReadOnly logActivity As Boolean

            ''' <summary>
            ''' New entry with a new id, dated now, status NewItem.
            ''' </summary>
            ''' <param name="traceActivity">True to log the activity.</param>
            ''' <param name="readOnlyMode">Kept for the callers; the entry is always writable.</param>
            Public Sub New(traceActivity As Boolean, Optional readOnlyMode As Boolean = False)
                logActivity = traceActivity
                Id = NewRecordId()
                aDate = Date.Now
                Status = HistoryStatus.NewItem
            End Sub

            ''' <summary>Id.</summary>
            Public Property Id As Long
            ''' <summary>Date of the event.</summary>
            Public Property aDate As Date
            ''' <summary>Status.</summary>
            Public Property Status As HistoryStatus
            ''' <summary>Label of the status as shown.</summary>
            Public Property StatusLabel As String
            ''' <summary>Text.</summary>
            Public Property Information As String

            ''' <summary>
            ''' Lets the user edit the date, the status and the text.
            ''' </summary>
            ''' <param name="theStatusList">Status labels, in HistoryStatus order.</param>
            ''' <param name="theTitle">Window title.</param>
            ''' <param name="theLabel">Label of the text field.</param>
            ''' <param name="theOwner">Owner window, or Nothing.</param>
            ''' <param name="helpLink">Not used: the window has no help.</param>
            ''' <returns>True when confirmed.</returns>
            Public Function Display(theStatusList As Collection, Optional theTitle As String = Nothing, Optional theLabel As String = Nothing,
                                    Optional theOwner As Object = Nothing, Optional helpLink As String = Nothing) As Boolean
                Try
                    Using theForm As New RecordForm(If(Len(theTitle) > 0, theTitle, "History"))
                        Dim theDate As DateTimePicker = theForm.AddField("Date", "DateHistory", New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "g", .Value = aDate})
                        Dim theStatus As ComboBox = theForm.AddField("Status", "ComboStatus", New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
                        Dim theText As TextBox = theForm.AddField(If(Len(theLabel) > 0, theLabel, "Information"), "TextInformation", New TextBox With {.Multiline = True, .Height = 120, .ScrollBars = ScrollBars.Vertical, .Text = Information})
                        If theStatusList IsNot Nothing Then
                            For Each theItem As Object In theStatusList
                                theStatus.Items.Add(theItem.ToString)
                            Next
                        End If
                        theStatus.SelectedIndex = If(CInt(Status) < theStatus.Items.Count, CInt(Status), theStatus.Items.IndexOf(StatusLabel))
                        If Not theForm.Ask(theOwner) Then Return False
                        aDate = theDate.Value
                        If theStatus.SelectedIndex >= 0 Then
                            Status = CType(theStatus.SelectedIndex, HistoryStatus)
                            StatusLabel = theStatus.Text
                        End If
                        Information = theText.Text
                        Return True
                    End Using
                Catch ex As Exception
                    ErrorListMgnt.AddError("History- displaying history entry failed.|" & ex.Message, True)
                End Try
                Return False
            End Function

            ''' <summary>
            ''' Cells of a history grid row: id, date, status label, information. The status label
            ''' is the list's item of the status when there is one.
            ''' </summary>
            ''' <param name="theStatusList">Items of the status column.</param>
            Public Function GetRow(theStatusList As Collection) As String()
                Dim theLabel As String = StatusLabel
                If theStatusList IsNot Nothing AndAlso CInt(Status) < theStatusList.Count Then theLabel = theStatusList(CInt(Status) + 1).ToString
                Return {Id.ToString, aDate.ToString, theLabel, Information}
            End Function

            ''' <summary>
            ''' Reads the entry from the cells of a history grid row (id, date, status label,
            ''' information). The status is the label's position in the status list.
            ''' </summary>
            ''' <returns>False when there are fewer than 4 cells.</returns>
            Public Function SetFromRow(theValues As String(), traceActivity As Boolean, theStatusList As Collection) As Boolean
                If theValues Is Nothing OrElse theValues.Length < 4 Then Return False
                If IsNumeric(theValues(0)) AndAlso CLng(theValues(0)) > 0 Then Id = CLng(theValues(0))
                If IsDate(theValues(1)) Then aDate = CDate(theValues(1))
                StatusLabel = theValues(2)
                If theStatusList IsNot Nothing Then
                    For thePosition As Integer = 1 To theStatusList.Count
                        If theStatusList(thePosition).ToString = StatusLabel Then
                            Status = CType(thePosition - 1, HistoryStatus)
                            Exit For
                        End If
                    Next
                End If
                Information = theValues(3)
                If traceActivity Or logActivity Then LogEventManagement.WriteTheLog("History- entry read from grid row: " & Id)
                Return True
            End Function

            ''' <summary>A copy of the entry (same id).</summary>
            Friend Function Copy() As ClassHistoryView
                Return DirectCast(MemberwiseClone(), ClassHistoryView)
            End Function

        End Class

    End Module

End Namespace
