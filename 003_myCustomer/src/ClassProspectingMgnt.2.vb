Partial Public Module ClassProspectingMgnt

    Partial Class ClassProspectView

        ''' <summary>
        ''' Written as the Personal attribute of the Prospect node by PushToXml and read back by
        ''' SetFromXmlNodeDetails, so a missing attribute leaves the current value.
        ''' </summary>
        Public Property Personal As Boolean = False
        ''' <summary>
        ''' Stored the same way as Personal, as an attribute rather than a child element.
        ''' </summary>
        Public Property Reminder As Boolean = False
        ''' <summary>
        ''' Contact or company prospected, as the Tag of the dialog's list: id]|[changed]|[Contact or
        ''' Company.
        ''' </summary>
        Public Property Prospected As String = Nothing

        ''' <summary>
        ''' The values SetFromXmlNode does not read itself, in the layout PushToXml writes.
        ''' </summary>
        Private Sub SetFromXmlNodeDetails(ByVal theNode As Xml.XmlNode)
            ' Both flags are read with CBool, so the attribute text must be "True" or "False",
            ' which is what Boolean.ToString writes in PushToXml.
            If theNode.Attributes.GetNamedItem("Personal") IsNot Nothing Then Personal = CBool(theNode.Attributes.GetNamedItem("Personal").InnerText)
            If theNode.Attributes.GetNamedItem("Reminder") IsNot Nothing Then Reminder = CBool(theNode.Attributes.GetNamedItem("Reminder").InnerText)
            ' Each child element is optional; when it is absent, the field keeps whatever value
            ' the object already had.
            If theNode.SelectSingleNode("Campaign") IsNot Nothing Then ProspectingName = theNode.SelectSingleNode("Campaign").InnerText
            If theNode.SelectSingleNode("Status") IsNot Nothing Then theStatus = theNode.SelectSingleNode("Status").InnerText
            If theNode.SelectSingleNode("Quality") IsNot Nothing Then RelationQuality = theNode.SelectSingleNode("Quality").InnerText
            ' Val reads the leading number, so text that does not start with digits gives 0 rather
            ' than an exception. PushToXml writes this element only when the value is above 0.
            If theNode.SelectSingleNode("AccountManager") IsNot Nothing Then AccountManager = CLng(Val(theNode.SelectSingleNode("AccountManager").InnerText))
            If theNode.SelectSingleNode("Prospected") IsNot Nothing Then Prospected = theNode.SelectSingleNode("Prospected").InnerText
            ' LastCall falls back to the current DateLastCall, but Recall and Project fall back to
            ' Nothing, so a record without those elements clears both dates.
            DateLastCall = GetDate(theNode, "LastCall", DateLastCall)
            DateToRecall = GetDate(theNode, "Recall", Nothing)
            DateNextProject = GetDate(theNode, "Project", Nothing)
        End Sub

        ''' <summary>
        ''' Builds a ProspectingDate from the child element theName, or returns defaultDate when the
        ''' element is missing or its text is not a date.
        ''' </summary>
        Private Function GetDate(ByVal theNode As Xml.XmlNode, ByVal theName As String, ByVal defaultDate As ProspectingDate) As ProspectingDate
            Dim theDateNode As Xml.XmlNode = theNode.SelectSingleNode(theName)
            If theDateNode Is Nothing OrElse Not IsDate(theDateNode.InnerText) Then Return defaultDate
            ' OnOff is True only when the "on" attribute exists and converts to True; a missing
            ' attribute gives False.
            Return New ProspectingDate With {.TheDate = CDate(theDateNode.InnerText), .OnOff = theDateNode.Attributes.GetNamedItem("on") IsNot Nothing AndAlso CBool(theDateNode.Attributes.GetNamedItem("on").InnerText)}
        End Function

        ''' <summary>
        ''' Writes this prospect under /Root/theRoot. By default the stored node with this Id is
        ''' deleted first, so a push replaces the record.
        ''' </summary>
        Public Function PushToXml(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, Optional ByVal dontDeletePrevious As Boolean = False, Optional ByVal theRoot As String = XmlProspects) As Boolean
            PushToXml = False
            If theXml Is Nothing Then Exit Function
            ' The auto loading and saving flags are remembered here, switched off for the whole
            ' push and restored in Finally, which also runs on an exception or an early Exit
            ' Function.
            Dim actualLoad As Boolean = theXml.AutoFileLoading
            Dim actualSave As Boolean = theXml.AutoFileSaving
            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                Dim thePath As String = "/Root/" & theRoot
                ' With the default False, the old node with this Id is removed first, so a push
                ' replaces the record instead of adding a second one. If the delete fails, nothing
                ' is written and the method returns False.
                If Not dontDeletePrevious Then
                    If Not DeleteXmlNode(theXml, theRoot) Then
                        LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to push values to Xml Prospect database|deleting operation failed from: " & thePath)
                        Exit Function
                    End If
                Else
                    ' This is the same path call DeleteXmlNode makes, so both branches run it
                    ' before CreateNode.
                    theXml.isPathExist(thePath & "/" & XmlProspect, True, thePath)
                End If

                ' The node is built detached and only attached to the document by AddNode at the
                ' end.
                Dim theNode As Xml.XmlNode = theXml.CreateNode(thePath, XmlProspect)
                If theNode Is Nothing Then
                    LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- unable to add prospect node.|" & thePath & "/" & XmlProspect)
                    Exit Function
                End If
                ' The id, created and changed attributes match what the table and dialog code read
                ' back. Personal and Reminder are the attributes SetFromXmlNodeDetails reads.
                theXml.SetAttribute(theNode, theXml.CreateAttribute("id", Id.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("created", Created.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("changed", Changed.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("Personal", Personal.ToString))
                theXml.SetAttribute(theNode, theXml.CreateAttribute("Reminder", Reminder.ToString))
                ' Empty strings and an AccountManager of 0 or less are not written. On reading, a
                ' missing element keeps the current value, so these values do not reset a loaded
                ' object.
                If Len(ProspectingName) > 0 Then theXml.AddElement(theNode, "Campaign", ProspectingName, , "id")
                If Len(theStatus) > 0 Then theXml.AddElement(theNode, "Status", theStatus, , "id")
                If Len(RelationQuality) > 0 Then theXml.AddElement(theNode, "Quality", RelationQuality, , "id")
                If AccountManager > 0 Then theXml.AddElement(theNode, "AccountManager", AccountManager.ToString, , "id")
                If Len(Prospected) > 0 Then theXml.AddElement(theNode, "Prospected", Prospected, , "id")
                ' The three dates are written in a fixed order: LastCall, Recall, then Project.
                ' Dates that are Nothing are skipped, and GetDate then turns the missing Recall
                ' and Project back into Nothing.
                For Each aDate As KeyValuePair(Of String, ProspectingDate) In New Dictionary(Of String, ProspectingDate) From {{"LastCall", DateLastCall}, {"Recall", DateToRecall}, {"Project", DateNextProject}}
                    ' OnOff goes into the "on" attribute, which GetDate checks when reading.
                    If aDate.Value IsNot Nothing Then theXml.AddElement(theNode, aDate.Key, aDate.Value.TheDate.ToString, aDate.Value.OnOff.ToString, "on")
                Next
                ' Rank is written every time, even when it is 0.
                theXml.AddElement(theNode, "Rank", CStr(Rank), , "id")
                If Len(Notes) > 0 Then theXml.AddElement(theNode, "Notes", Notes, , "id")
                ' A failure to write the categories or the custom list is only logged; the push
                ' still goes on to AddNode.
                If theCategory IsNot Nothing AndAlso Not theCategory.PushToXml(theXml, theRoot, theNode, , True) Then
                    logIt("Unable to save Categories to Xml database: " & thePath)
                End If
                If Not theXml.XmlPushDictionaryList(theNode, thePath & "/" & XmlProspect, customDetail, "Customs") Then
                    logIt("Customs list is empty.")
                End If

                ' The result is AddNode's result. When dontDeletePrevious is False, the old node
                ' has already been removed by this point.
                PushToXml = theXml.AddNode(thePath, theNode)
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- data pushing to Xml Doc failed.|" & ex.Message)
            Finally
                theXml.AutoFileLoading = actualLoad
                theXml.AutoFileSaving = actualSave
            End Try
        End Function

        ''' <summary>
        ''' Removes this object's node, matched by Id. True whenever the prospect path exists, even
        ''' when no node had this id (a new record).
        ''' </summary>
        Public Function DeleteXmlNode(ByRef theXml As LibraryGlobal.XmlDataMgnt.XmlMgnt, Optional ByVal theRoot As String = XmlProspects) As Boolean
            ' Follows the same pattern as PushToXml: it returns False when theXml is Nothing and
            ' restores the auto flags in Finally.
            DeleteXmlNode = False
            If theXml Is Nothing Then Exit Function
            Dim actualLoad As Boolean = theXml.AutoFileLoading
            Dim actualSave As Boolean = theXml.AutoFileSaving
            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                Dim thePath As String = "/Root/" & theRoot
                ' A positive result means Prospect nodes exist under the path. A failed delete by
                ' id is only logged and still returns True, which lets PushToXml add a record that
                ' was never stored before.
                If theXml.isPathExist(thePath & "/" & XmlProspect, True, thePath) > 0 Then
                    If Not theXml.DeleteElement(thePath, XmlProspect, "id", Id.ToString) Then logIt("Xml prospect node is not deleted: " & Id.ToString)
                    DeleteXmlNode = True
                Else
                    ' When there are no Prospect nodes, success only needs the root path check to
                    ' return 0 or more.
                    DeleteXmlNode = theXml.isPathExist(thePath, True) >= 0
                End If
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- data deleting to Xml Doc failed.|" & ex.Message)
            Finally
                theXml.AutoFileLoading = actualLoad
                theXml.AutoFileSaving = actualSave
            End Try
        End Function

        ''' <summary>
        ''' Fills the prospecting dialog. The prospected contact or company is shown from the address
        ''' book, so its current address appears.
        ''' </summary>
        Public Function PushToWindow(ByVal theWindow As ProspectingDialog) As Boolean
            PushToWindow = False
            Try
                If theWindow Is Nothing Then Exit Function
                ' The dialog Tag carries the Id, while the date labels keep their raw values in
                ' their own Tags for SetFromWindow.
                theWindow.Tag = Id.ToString
                ' The display format comes from language message 29. Only the Tags are read back,
                ' so the shown text never affects the stored values.
                theWindow.ValueDateCreate.Text = Format(Created, LibraryGlobal.LanguageMgnt.GetMessage(29, Nothing))
                theWindow.ValueDateCreate.Tag = Created
                theWindow.ValueDateChange.Text = Format(Changed, LibraryGlobal.LanguageMgnt.GetMessage(29, Nothing))
                ' The change Tag gets the time the dialog was filled, so SetFromWindow stamps
                ' Changed with that moment rather than the old value.
                theWindow.ValueDateChange.Tag = Now
                If theCategory IsNot Nothing AndAlso Not theCategory.PushSelectedToStripCombo(theWindow.ListProspectCategory) Then logIt("Unable to set Prospect category list.")
                theWindow.TextProspectCampaign.Text = ProspectingName
                ' A stored status that is not among the list items is added first, so the combo
                ' can show it.
                If Len(theStatus) > 0 AndAlso Not theWindow.ListProspectStatus.Items.Contains(theStatus) Then theWindow.ListProspectStatus.Items.Add(theStatus)
                theWindow.ListProspectStatus.Text = theStatus
                theWindow.ListProspectQuality.Text = RelationQuality
                ' DateLastCall is read without a Nothing check; if it is Nothing, the exception is
                ' caught and the method returns False.
                theWindow.DateTimePicker1.Value = DateLastCall.TheDate
                ' A Recall or Project date is shown by ticking its checkbox. SetFromWindow uses
                ' the same checkbox to decide whether the date exists.
                theWindow.CheckRecall.Checked = DateToRecall IsNot Nothing
                If DateToRecall IsNot Nothing Then theWindow.DateRecall.Value = DateToRecall.TheDate
                theWindow.CheckProject.Checked = DateNextProject IsNot Nothing
                If DateNextProject IsNot Nothing Then theWindow.DateProject.Value = DateNextProject.TheDate
                theWindow.SetAccountManager(AccountManager)
                theWindow.SetProspected(Prospected)
                theWindow.TextProspectNotes.Text = Notes
                ' The grid is cleared first, so custom rows from an earlier record do not stay
                ' when customDetail is Nothing.
                theWindow.DataGridCustomPro.Rows.Clear()
                If customDetail IsNot Nothing Then LibraryGlobal.GridViewMgnt.SetGridFromList(theWindow.DataGridCustomPro, customDetail, True)
                PushToWindow = True
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- pushing Prospect data to window operation failed.|" & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Reads the prospecting dialog back into this object. Fields read before a failure keep
        ''' their new values.
        ''' </summary>
        Public Function SetFromWindow(ByVal theWindow As ProspectingDialog) As Boolean
            SetFromWindow = False
            Try
                If theWindow Is Nothing Then Exit Function
                ' Both Tags were set by PushToWindow, and CDate throws if they are missing, which
                ' makes the method return False.
                Created = CDate(theWindow.ValueDateCreate.Tag)
                Changed = CDate(theWindow.ValueDateChange.Tag)
                ' A category object is created on demand, so a record loaded without categories
                ' can still take the dialog's selection.
                If theCategory Is Nothing Then theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, XmlProspect)
                theCategory.SetSelectedFromStripCombo(theWindow.ListProspectCategory)
                ProspectingName = theWindow.TextProspectCampaign.Text
                theStatus = theWindow.ListProspectStatus.Text
                RelationQuality = theWindow.ListProspectQuality.Text
                ' Every date taken from the dialog has OnOff set to True. Unticked Recall and
                ' Project become Nothing, and PushToXml then leaves those elements out.
                DateLastCall = New ProspectingDate With {.TheDate = theWindow.DateTimePicker1.Value, .OnOff = True}
                DateToRecall = If(theWindow.CheckRecall.Checked, New ProspectingDate With {.TheDate = theWindow.DateRecall.Value, .OnOff = True}, Nothing)
                DateNextProject = If(theWindow.CheckProject.Checked, New ProspectingDate With {.TheDate = theWindow.DateProject.Value, .OnOff = True}, Nothing)
                ' A non-numeric or empty Tag gives 0, and PushToXml then leaves out the
                ' AccountManager element.
                AccountManager = If(IsNumeric(theWindow.TextAssociation.Tag), CLng(theWindow.TextAssociation.Tag), 0)
                ' The Tag of SetProspect holds the id]|[changed]|[type string described on
                ' Prospected.
                Prospected = If(theWindow.SetProspect.Tag Is Nothing, Nothing, theWindow.SetProspect.Tag.ToString)
                Notes = theWindow.TextProspectNotes.Text
                customDetail = New Dictionary(Of String, String)
                ' When the grid cannot be read into two columns, customDetail becomes Nothing
                ' instead of a partly filled dictionary.
                If Not LibraryGlobal.GridViewMgnt.SetListFromTwoCols(theWindow.DataGridCustomPro, customDetail) Then customDetail = Nothing
                SetFromWindow = True
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- setting values from window operation failed.|" & ex.Message)
            End Try
        End Function

    End Class

    Partial Class ClassProspectDB

        ''' <summary>
        ''' Completes a prospect table (holding its id column) with the record columns, and adds a
        ''' row per Prospect node, or only onlyThisRecord. A node met twice is added once.
        ''' </summary>
        Private Sub SetTableContent(ByVal theTable As DataTable, ByVal theNodes As IEnumerable, Optional ByVal onlyThisRecord As String = Nothing)
            ' The caller has already added the id column, so these ten columns follow it in the
            ' same order the values are passed to Rows.Add below.
            For Each aName As String In {"Campaign", "Status", "Quality", "Category", "Categories", "Recall", "Personal", "Reminder", "created", "changed"}
                theTable.Columns.Add(aName, Type.GetType("System.String"))
            Next
            ' With no nodes, the table still gets its columns and is returned empty.
            If theNodes Is Nothing Then Exit Sub
            For Each aNode As Xml.XmlNode In theNodes
                Dim theProspect As New ClassProspectView(logActivity)
                ' Nodes that cannot be loaded into a prospect are skipped without an error.
                If Not theProspect.SetFromXmlNode(Me, aNode) Then Continue For
                ' An empty onlyThisRecord keeps every record. Otherwise only the node whose Id
                ' text equals it is kept.
                If Len(onlyThisRecord) > 0 AndAlso theProspect.Id.ToString <> onlyThisRecord Then Continue For
                ' This check skips an id already in the table. For example, a search that hits the
                ' same prospect through two nodes still gives one row.
                If theTable.Select("id = '" & theProspect.Id.ToString & "'").Length > 0 Then Continue For
                ' The selected categories are joined with "|", and the recall date uses the short
                ' date format. The booleans and dates are turned into strings by the String
                ' columns.
                theTable.Rows.Add(theProspect.Id.ToString, theProspect.ProspectingName, theProspect.theStatus, theProspect.RelationQuality,
                                  theProspect.theCategory.Category, If(theProspect.theCategory.CategorySelected Is Nothing, Nothing, LibraryGlobal.ListMgnt.ListToString(theProspect.theCategory.CategorySelected, "|")),
                                  If(theProspect.DateToRecall Is Nothing, Nothing, theProspect.DateToRecall.TheDate.ToShortDateString),
                                  theProspect.Personal, theProspect.Reminder, theProspect.Created, theProspect.Changed)
            Next
        End Sub

        ''' <summary>
        ''' Search dialog on the whole file; every prospect holding a match is returned once, in a
        ''' "Prospect" table like the one of GetTable. Nothing when the search is cancelled or empty.
        ''' </summary>
        Public Function DisplaySearch(Optional ByVal addedLabel As String = Nothing) As DataSet
            DisplaySearch = Nothing
            Try
                ' The search runs from /Root/, so hits can be any element, including a prospect's
                ' child elements.
                Dim searchResult As List(Of Xml.XmlNode) = SearchDialog("/Root/", addedLabel)
                If searchResult Is Nothing OrElse searchResult.Count <= 0 Then Exit Function
                Dim theNodes As New List(Of Xml.XmlNode)
                For Each aNode As Xml.XmlNode In searchResult
                    ' Each hit is climbed up to its enclosing Prospect node. Hits outside a
                    ' prospect return Nothing and are dropped, and Contains keeps each parent node
                    ' only once.
                    Dim theParentNode As Xml.XmlNode = GetParentNode(aNode, XmlProspect)
                    If theParentNode IsNot Nothing AndAlso Not theNodes.Contains(theParentNode) Then theNodes.Add(theParentNode)
                Next
                Dim theResult As New DataSet
                ' The table is named after XmlProspect and starts with only the id column that
                ' SetTableContent expects.
                theResult.Tables.Add(XmlProspect).Columns.Add("id", Type.GetType("System.String"))
                SetTableContent(theResult.Tables(XmlProspect), theNodes)
                DisplaySearch = theResult
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- searching Prospect data from Dialog operation failed.|" & ex.Message)
            End Try
        End Function

        ''' <summary>The prospect of this id, or Nothing.</summary>
        Public Function GetProspect(ByVal idProspect As Long) As ClassProspectView
            Dim theProspect As New ClassProspectView(logActivity)
            ' SetFromXml is given no node, only the id, so it looks the record up in this
            ' database.
            Return If(theProspect.SetFromXml(Me, Nothing, idProspect), theProspect, Nothing)
        End Function

        ''' <summary>
        ''' Deletes the prospect of this id and saves the file unless dontSaveDB (a caller deleting
        ''' several saves once).
        ''' </summary>
        Public Function DeleteProspect(ByVal idProspect As Long, Optional ByVal dontSaveDB As Boolean = False) As Boolean
            DeleteProspect = False
            Try
                ' The record is loaded first, so its values are available to take out of the
                ' statistics after the delete.
                Dim theProspect As ClassProspectView = GetProspect(idProspect)
                If theProspect Is Nothing Then Exit Function
                If theProspect.DeleteXmlNode(Me) Then
                    SubstractStatistics(theProspect)
                    ' OrElse skips Save when dontSaveDB is True, and the method then reports
                    ' success without writing the file.
                    DeleteProspect = dontSaveDB OrElse Save()
                End If
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- deleting Prospect record operation failed: " & idProspect & "|" & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Shows a prospect in its dialog to add (displayNew), duplicate, change, view or delete it,
        ''' and records the result. Returns the id of a new or changed record, Nothing otherwise.
        ''' </summary>
        Public Function Display(Optional ByVal idProspect As Long = 0, Optional ByVal displayType As LibraryGlobal.VbGUImgnt.displayDialogType = LibraryGlobal.VbGUImgnt.displayDialogType.displayNew, Optional ByVal myMainDatabase As AddressBookManager = Nothing, Optional ByVal displayWindow As Boolean = True) As String
            Display = Nothing
            Dim theWindow As ProspectingDialog = Nothing
            Try
                ' The new object already has an Id of its own, which the duplicate case keeps.
                Dim theProspect As New ClassProspectView(logActivity)
                theWindow = New ProspectingDialog(myMainDatabase, logActivity)
                Select Case displayType
                    Case LibraryGlobal.VbGUImgnt.displayDialogType.displayNew
                        ' A new record starts with only an empty category object and the "new"
                        ' button caption. Nothing is loaded from the file.
                        theProspect.theCategory = New LibraryGlobal.ClassCategoryMgnt.ClassCategory(logActivity, XmlProspect)
                        theWindow.OK_Button.Text = LibraryGlobal.LanguageMgnt.GetMessage(LibraryGlobal.LanguageMgnt.userMessageID.newButton)
                    Case Else
                        ' A duplicate keeps the fresh Id the new object was given.
                        If Not theProspect.SetFromXml(Me, Nothing, idProspect, XmlProspects, If(displayType = LibraryGlobal.VbGUImgnt.displayDialogType.displayDuplicate, theProspect.Id, 0)) Then
                            logIt("Unable to set object from Xml Prospect values with this Id: " & idProspect)
                            Exit Function
                        End If
                        Select Case displayType
                            Case LibraryGlobal.VbGUImgnt.displayDialogType.displayDuplicate
                                ' A duplicate is stamped with the current creation time instead of
                                ' the original's.
                                theProspect.Created = Now
                                theWindow.OK_Button.Text = LibraryGlobal.LanguageMgnt.GetMessage(LibraryGlobal.LanguageMgnt.userMessageID.duplicatedButton)
                            Case LibraryGlobal.VbGUImgnt.displayDialogType.displayDelete
                                theWindow.OK_Button.Text = LibraryGlobal.LanguageMgnt.GetMessage(LibraryGlobal.LanguageMgnt.userMessageID.deleteButton)
                            Case LibraryGlobal.VbGUImgnt.displayDialogType.displayView
                                theWindow.OK_Button.Visible = False
                            Case Else
                                theWindow.OK_Button.Text = LibraryGlobal.LanguageMgnt.GetMessage(LibraryGlobal.LanguageMgnt.userMessageID.changeButton)
                        End Select
                End Select
                ' If the dialog cannot be filled, the method stops before it is shown and returns
                ' Nothing.
                If Not theProspect.PushToWindow(theWindow) Then Exit Function

                If displayWindow Then theWindow.ShowDialog()
                ' When displayWindow is False, the dialog is never shown and this check is
                ' skipped, so the values just pushed into it are read straight back and saved
                ' without user input.
                If theWindow.DialogResult <> DialogResult.OK And displayWindow Then Exit Function

                Select Case displayType
                    ' Viewing changes nothing and returns Nothing.
                    Case LibraryGlobal.VbGUImgnt.displayDialogType.displayView
                    Case LibraryGlobal.VbGUImgnt.displayDialogType.displayDelete
                        ' A confirmed delete removes the node, takes the record out of the
                        ' statistics and saves. The method still returns Nothing.
                        If theProspect.DeleteXmlNode(Me) Then
                            SubstractStatistics(theProspect)
                            Save()
                        End If
                    Case Else
                        ' For a change, the old values are taken out of the statistics before the
                        ' dialog values replace them. Every failure path below adds the stored
                        ' record back, so the counts stay balanced.
                        If displayType = LibraryGlobal.VbGUImgnt.displayDialogType.displayChange Then SubstractStatistics(theProspect)
                        If Not theProspect.SetFromWindow(theWindow) Then
                            If displayType = LibraryGlobal.VbGUImgnt.displayDialogType.displayChange Then AddStatistics(GetProspect(idProspect))
                            Exit Function
                        End If
                        ' New and duplicated records get a fresh Id when CheckUniqueId returns
                        ' True for the current one. A change keeps its Id so that Import replaces
                        ' the same record.
                        If displayType <> LibraryGlobal.VbGUImgnt.displayDialogType.displayChange AndAlso CheckUniqueId(theProspect.Id) Then theProspect.GenerateId()
                        If Import(theProspect) Then
                            ' The id is returned only when both Import and Save succeed.
                            If Save() Then Display = theProspect.Id.ToString
                        ElseIf displayType = LibraryGlobal.VbGUImgnt.displayDialogType.displayChange Then
                            AddStatistics(GetProspect(idProspect))
                        End If
                End Select
            Catch ex As Exception
                LibraryGlobal.ErrorListMgnt.AddError(InfoLabel & "- displaying Prospect operation failed: " & displayType.ToString & "|" & ex.Message)
            Finally
                ' The dialog is disposed on every path, including early exits and exceptions.
                If theWindow IsNot Nothing Then theWindow.Dispose()
                theWindow = Nothing
            End Try
        End Function

    End Class

End Module
