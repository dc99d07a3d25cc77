' Keeps a lookup table of postal codes with their city, region and country, stores it as an XML
' file, lets the user edit or pick entries in a grid dialog, and opens a browser map search for an
' address. ClassZipCode holds one entry and converts it to and from a "zipdata" tree node.
' ClassZipCodeDB owns a dictionary of these entries, three upper-casing flags and the file path.
' Loading runs Read, then the database SetXmlNode, then each entry's setXmlNode; saving runs
' Write, which serializes the tree that the database GetXmlNode builds from each entry's
' GetXmlNode. Display fills the grid with GetIt, and on OK in edit mode clears the dictionary,
' rebuilds it through SetIt and saves it, while the GetIt and GetItBy functions search the
' dictionary by field.
Imports LibraryGlobal
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.TreeViewXmlMgnt

''' <summary>
''' Everything here is at module scope, so the map launchers and GetDefaultZipCodeFile can be called
''' without an instance, while the two classes carry the per-table state.
''' </summary>
Public Module ZipCodeMgnt

#Region "ZipCodeMgnt - Structure Management"

    ''' <summary>
    ''' Both classes use this as InfoLabel, so every log line and error they produce starts with
    ''' this label.
    ''' </summary>
    Public Const XmlZipCode As String = "Zipcode"

    ' Zip Code data management
    Sub LaunchMapRequest(ByVal theCity As String, Optional ByVal theZipCod As String = Nothing, Optional ByVal theCountry As String = "FR", Optional ByVal theStreet As String = Nothing)

        ' Opens the address in the default browser. theCountry defaults to
        ' "FR", so a request is sent even without a city unless an empty country is passed.
        ' Failures, including no program to open the link, are logged, not thrown.
        Try

            ' Starts as Nothing; VB concatenation treats Nothing as an empty string, so the
            ' appends below still work when the country part is skipped, in which case the query
            ' begins with "&".
            Dim myString As String = Nothing

            ' Set Country code number
            If Len(theCountry) > 0 Then
                myString = "cboCountry=" & theCountry
            End If

            ' Add street if any
            If Len(theStreet) > 0 Then
                myString &= "&txtAddress=" & theStreet
            End If

            ' Set City name
            If Len(theCity) > 0 Then
                ' The city is upper-cased before "CEDEX" is removed, so the removal catches any
                ' letter case; for example "Lyon Cedex 03" becomes "LYON CEDEX 03", then "LYON
                ' 03" with two inner spaces, which Trim leaves alone, and the final replacement
                ' gives "LYON--03".
                myString &= "&txtCity=" & Replace(Replace(UCase(theCity), "CEDEX", Nothing).Trim(), " ", "-")
            End If

            ' Set Postal Code value
            If Len(theZipCod) > 0 Then
                myString &= "&txtPostcode=" & theZipCod
            End If

            ' Launch command if any element to search for..
            If Len(myString) > 0 Then
                ' The test is on the whole query, not on the city, so any one of the four parts is
                ' enough to open the map.
                AppMgnt.OpenWithDefaultHandler("https://www.mapquest.fr/mq/maps/mapAddress.do?" & myString)
            End If

        Catch ex As Exception
            ' The browser launch runs inside this Try, so a failure to start it ends here as a
            ' logged entry that carries the city name.
            ErrorListMgnt.AddError("Zipcode- displaying MapRequest operation failed: " & _
                   theCity & "|" & _
                   ex.Message, _
                   False, False, True, True)
        End Try

    End Sub

    ' Get google maps request
    Sub LaunchGoogleMaps(ByVal theCity As String, Optional ByVal theZipCod As String = Nothing, Optional ByVal theCountry As String = Nothing, Optional ByVal theStreet As String = Nothing)

        ' Unlike LaunchMapRequest, this always opens the browser: the base query is appended
        ' unconditionally, so with all four parts empty the map opens on an empty search.
        Try

            ' Scratch holder reused for each part before it is appended; only the builder carries
            ' the final address.
            Dim myString As String = Nothing
            Dim myMapString As New System.Text.StringBuilder

            ' Set base request string
            myMapString.Append("https://www.google.com/maps?q=")

            ' Add street if any
            If Len(theStreet) > 0 Then
                ' Spaces become '+', the usual encoding of a space in a URL query string; other
                ' characters are passed through as given.
                myString = theStreet.Replace(" ", "+")
                myMapString.Append(myString & ",+")
            End If

            ' Set City name
            If Len(theCity) > 0 Then
                ' Same CEDEX removal as in LaunchMapRequest, but the words are joined with '+';
                ' for example "Saint Denis Cedex" becomes "SAINT DENIS CEDEX", then "SAINT DENIS "
                ' and, after Trim, "SAINT+DENIS".
                myString = Replace(Replace(UCase(theCity), "CEDEX", Nothing).Trim(), " ", "+")
                myMapString.Append(myString & ",+")
            End If

            ' Set Postal Code value
            If Len(theZipCod) > 0 Then
                ' Spaces inside the code are dropped rather than encoded, so "07 200" is sent as
                ' "07200".
                myString = theZipCod.Replace(" ", "")
                myMapString.Append(myString & ",+")
            End If

            ' Set Country code number
            If Len(theCountry) > 0 Then
                myString = theCountry.Replace(" ", "+")
                ' Every part is followed by ",+", the last one included, so city "Aubenas", code
                ' "07200" and country "France" give a query ending in "AUBENAS,+07200,+France,+".
                myMapString.Append(myString & ",+")
            End If

            ' Launch command
            AppMgnt.OpenWithDefaultHandler(myMapString.ToString)

        Catch ex As Exception
            ErrorListMgnt.AddError("Zipcode- displaying Google maps operation failed: " & _
                   theCity & "|" & _
                   ex.Message, _
                   False, False, True, True)
        End Try

    End Sub

    ' Get ZipCode default file
    Function GetDefaultZipCodeFile(ByVal defaultMainDir As String) As String

        ' Nothing is returned both for a missing file and for any exception, so callers cannot
        ' tell the two apart.
        GetDefaultZipCodeFile = Nothing

        Try

            ' Chek file path
            Dim myFile As String = defaultMainDir
            ' An empty directory falls back to the executable's full path. FileSystemLib.CheckPath
            ' then decides what folder prefix either input becomes, and "Zipcode.xml" is appended
            ' directly to that prefix.
            If Len(myFile) <= 0 Then myFile = Application.ExecutablePath
            myFile = FileSystemLib.CheckPath(myFile) & "Zipcode.xml"

            ' Check if file exists
            If Not IO.File.Exists(myFile) Then myFile = Nothing
            ' The full path comes back only when the file already exists on disk; the function
            ' never creates it.
            Return myFile

        Catch ex As Exception
            ErrorListMgnt.AddError("Zipcode- getting default zipcode file operation failed: " & _
                   defaultMainDir & "|" & _
                   ex.Message, _
                   False, False, True, True)
        End Try

    End Function

    ' Zipcode Type enumeration
    Public Enum ZipType
        ''' <summary>
        ''' The numeric values matter only inside Select Case, where GetIt and GetItById switch on
        ''' them to choose which field to match or return.
        ''' </summary>
        ZipCode = 1
        City = 2
        Region = 3
        Country = 4
        ''' <summary>
        ''' All is handled only as a "what to return" value in the single-criterion GetIt, where it
        ''' yields the ClassZipCode objects themselves; used as a search field, or in GetItById, it
        ''' matches nothing.
        ''' </summary>
        All = 10
    End Enum

    ''' <summary>
    ''' Holds one postal-code entry as four strings; an instance is stored as a value of
    ''' ClassZipCodeDB.ZipList and is serialized on its own as one "zipdata" node.
    ''' </summary>
    Public Class ClassZipCode
        Inherits LogEventManagement.ClassLogIt

        ''' <summary>
        ''' All four fields start as Nothing and are plain public properties, so the database class
        ''' reads and writes them directly, with no validation at this level.
        ''' </summary>
        Public Property aZipCode As String = Nothing
        Public Property aCity As String = Nothing
        Public Property aRegion As String = Nothing
        Public Property aCountry As String = Nothing

#Region "ClassZipCode - Initialisation"

        ''' <summary>
        ''' With a single Boolean argument this overload is the exact match, which is how
        ''' ClassZipCodeDB.SetXmlNode creates an empty entry that keeps the database's log setting
        ''' before filling it from a node.
        ''' </summary>
        Public Sub New(Optional ByVal activateLog As Boolean = False)

            Try
                MyBase.logActivity = activateLog
                MyBase.InfoLabel = XmlZipCode

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- new zipcode object operation failed." & "|" & _
                                       ex.Message, _
                                       False, False, True, True)
            End Try

        End Sub

        ''' <summary>
        ''' ClassZipCodeDB.SetIt uses this overload; it applies upper-casing before the call and
        ''' always passes False for logging.
        ''' </summary>
        Public Sub New(Optional ByVal theZip As String = Nothing, Optional ByVal theCity As String = Nothing, Optional ByVal theRegion As String = Nothing, Optional ByVal theCountry As String = Nothing, Optional ByVal activateLog As Boolean = False)

            Try
                MyBase.logActivity = activateLog
                MyBase.InfoLabel = XmlZipCode

                aZipCode = theZip
                aCity = theCity
                aRegion = theRegion
                aCountry = theCountry

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- new zipcode object operation failed." & "|" & _
                                       ex.Message, _
                                       False, False, True, True)
            End Try

        End Sub

        ' Get text for Xml
        Public Function GetXmlNode() As TreeNode

            ' Builds a "zipdata" root with four children. The database GetXmlNode nests one of
            ' these per entry under its "ziplist" node, and setXmlNode below expects exactly this
            ' shape.
            GetXmlNode = Nothing

            Try

                '<zipdata>
                GetXmlNode = New TreeNode
                If GetXmlNode Is Nothing Then Exit Function

                GetXmlNode.Name = "zipdata"

                Dim myNode As TreeNode = Nothing

                '   <zipcode tag="07200">Aubenas</zipcode>
                myNode = New TreeNode
                If myNode Is Nothing Then Exit Function

                myNode.Name = "zipcode"
                ' Each value travels in Tag, not in Text, and both setXmlNode overloads read Tag
                ' back, so a change here must also be made there.
                myNode.Tag = aZipCode
                GetXmlNode.Nodes.Add(myNode)

                '   <city>Aubenas</city>
                myNode = New TreeNode
                If myNode Is Nothing Then Exit Function
                myNode.Name = "city"
                myNode.Tag = aCity

                GetXmlNode.Nodes.Add(myNode)


                '   <region>Ardèche</region>
                myNode = New TreeNode
                If myNode Is Nothing Then Exit Function
                myNode.Name = "region"
                myNode.Tag = aRegion

                GetXmlNode.Nodes.Add(myNode)

                '   <country>France</country>
                myNode = New TreeNode
                If myNode Is Nothing Then Exit Function
                myNode.Name = "country"
                myNode.Tag = aCountry

                GetXmlNode.Nodes.Add(myNode)

                '</zipdata>

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- node getting failed" & "|" & _
                                       ex.Message, _
                                       False, False, True, True)
            End Try

        End Function

        ' Setting node
        Public Function setXmlNode(ByVal theNode As TreeNode) As Boolean

            ' The result stays False for a missing or childless node and for any exception. A node
            ' that has children but a name other than "zipdata" is left unread and still reports
            ' True.
            setXmlNode = False

            Try

                ' Check parameters
                If theNode Is Nothing Then Exit Function
                ' A node without children carries no values, so it is rejected before its name is
                ' even checked.
                If theNode.Nodes.Count <= 0 Then Exit Function

                ' Check Main Node
                '<zipdata>
                If LCase(theNode.Name) = "zipdata" Then

                    ' Children are matched by name, ignoring case, so their order does not matter
                    ' and unknown names are ignored; if a name repeats, the last one wins.
                    For Each aNode As TreeNode In theNode.Nodes

                        ' A child without a Tag leaves the matching field at its current value
                        ' instead of clearing it, so a partial node updates only the fields it
                        ' carries.
                        If aNode.Tag Is Nothing Then Continue For

                        ' Check Zip Code Node
                        Select Case LCase(aNode.Name)

                                '   <zipcode tag="07200">Aubenas</zipcode>
                            Case "zipcode"
                                aZipCode = aNode.Tag.ToString

                                '   <city>Aubenas</city>
                            Case "city"
                                aCity = aNode.Tag.ToString

                                '   <region>Ardèche</region>
                            Case "region"
                                aRegion = aNode.Tag.ToString

                                '   <country>France</country>
                            Case "country"
                                aCountry = aNode.Tag.ToString

                        End Select

                    Next

                End If
                '</zipdata>

                setXmlNode = True

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- node setting failed" & "|" & _
                                       ex.Message, _
                                       False, False, True, True)
            End Try

        End Function

        ''' <summary>
        ''' Same rules as the TreeNode overload, applied to the serializer's DataNode type that Read
        ''' produces; the database SetXmlNode calls this one for each child of "ziplist".
        ''' </summary>
        Public Function setXmlNode(ByVal theNode As SerialTreeXml.DataNode) As Boolean

            setXmlNode = False

            Try

                ' Check parameters
                If theNode.theNodes Is Nothing Then Exit Function
                ' Without children there is nothing to copy, so the call returns False and the
                ' entry keeps its fields.
                If theNode.theNodes.Count <= 0 Then Exit Function

                ' Check Main Node
                '<zipdata>
                If LCase(theNode.Name) = "zipdata" Then

                    For Each aNode As SerialTreeXml.DataNode In theNode.theNodes

                        ' As in the other overload, a missing Tag keeps the current field value.
                        If aNode.Tag Is Nothing Then Continue For

                        ' Check Zip Code Node
                        Select Case LCase(aNode.Name)

                                '   <zipcode tag="07200">Aubenas</zipcode>
                            Case "zipcode"
                                aZipCode = aNode.Tag.ToString

                                '   <city>Aubenas</city>
                            Case "city"
                                aCity = aNode.Tag.ToString

                                '   <region>Ardèche</region>
                            Case "region"
                                aRegion = aNode.Tag.ToString

                                '   <country>France</country>
                            Case "country"
                                aCountry = aNode.Tag.ToString

                        End Select

                    Next

                End If
                '</zipdata>

                setXmlNode = True

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- node setting failed" & "|" & _
                               ex.Message, _
                               False, False, True, True)
            End Try

        End Function

#End Region

    End Class

    ''' <summary>
    ''' Owns the postal-code table, its file path, its password value and the three upper-casing
    ''' options; all reading, editing and saving of the table goes through this class.
    ''' </summary>
    Public Class ClassZipCodeDB
        Inherits LogEventManagement.ClassLogIt
        ''' <summary>
        ''' The key is the postal code, or the code followed by the city with spaces removed when a
        ''' second city shares that code; for example "07200" and then "07200OldTown" for a second
        ''' city given as "Old Town". Keys are not saved; each load rebuilds them from code and
        ''' city.
        ''' </summary>
        Public ZipList As Generic.Dictionary(Of String, ClassZipCode) = Nothing

#Region "ClassZipCodeDB - Form Management"

        ''' <summary>
        ''' Only initGUIManagerLabels fills this, with the dialog's Name. GetIt() uses it to look up
        ''' localized column captions, so those captions depend on the constructor having run that
        ''' step.
        ''' </summary>
        Private Property _theFormName As String = Nothing

        ''' <summary>
        ''' The constructor sets this, and Read or Write change it only when they had to ask the
        ''' user for a file; an explicit file argument to either leaves it unchanged.
        ''' </summary>
        Private Property _theFileName As String = Nothing
        ReadOnly Property theXmlFile As String
            Get
                theXmlFile = _theFileName
            End Get
        End Property

        ''' <summary>
        ''' These flags decide whether city, region and country are upper-cased when SetIt stores
        ''' them and when the GetIt family returns them. They are saved in and restored from the XML
        ''' file and mirrored by the dialog's option menu items.
        ''' </summary>
        Property AutoUpCaseCity As Boolean = True
        Property AutoUpCaseRegion As Boolean = True
        Property AutoUpCaseCountry As Boolean = True

        Property PasswordValue As String = Nothing

        ''' <summary>
        ''' Creates the empty table, remembers the file and the password, loads the file when it
        ''' exists, and finally registers the dialog captions, which also fills _theFormName.
        ''' </summary>
        Sub New(Optional ByVal dataFile As String = Nothing, Optional ByVal uncryptValue As String = Nothing, Optional ByVal traceActivity As Boolean = False)

            Try
                MyBase.logActivity = traceActivity
                MyBase.InfoLabel = XmlZipCode

                ' Create list
                ZipList = New Generic.Dictionary(Of String, ClassZipCode)
                If ZipList Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- list." & "|" & _
                                           "Unable to allocate list.", _
                                           False, False, True, True)
                End If

                ' The path is stored before the read so that later Write calls with no argument
                ' save back to the same file. The read runs only when the file exists, so an
                ' unknown or empty path gives an empty table without any file dialog.
                _theFileName = dataFile
                PasswordValue = uncryptValue

                ' Restore data file if any...
                If System.IO.File.Exists(_theFileName) Then Me.Read(_theFileName)

                ' Init form labels
                initGUIManagerLabels()

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- new list." & "|" & ex.Message, _
                                       False, False, True, True)
            End Try

        End Sub

        ''' <summary>
        ''' Replaces the stored password value only; the table and the file are not touched.
        ''' </summary>
        Sub SetPassword(ByVal newCryptValue As String)

            Try
                PasswordValue = newCryptValue

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting Postal Code database crypt value operation failed." & "|" & ex.Message, _
                                       False, False, True, True)
            End Try

        End Sub

        ''' <summary>
        ''' Removes an entry by its exact dictionary key, so a second city sharing a code must be
        ''' removed with its composite key. An empty or unknown key returns False.
        ''' </summary>
        Function Delete(ByVal theZip As String) As Boolean

            Delete = False

            Try

                ' If no list, stop here...
                If ZipList Is Nothing Then Exit Function

                ' If no zipcode provide to setting, stop here...
                If Len(theZip) <= 0 OrElse Not ZipList.ContainsKey(theZip) Then Exit Function

                ' Remove element from list
                ZipList.Remove(theZip)
                ' The removal exists only in memory until Write is called.
                Delete = True

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- deleting Zip element operation failed." & "|" & ex.Message, _
                                               False, False, True, True)
            End Try

        End Function

#Region "ClassZipCodeDB - Labels Management"

        ''' <summary>
        ''' Registers French and English captions for the dialog's title and controls under the
        ''' dialog's Name. A dialog is created only to read that Name and is disposed in Finally,
        ''' and updateMsg is handed unchanged to every registration call.
        ''' </summary>
        Private Sub initGUIManagerLabels(Optional ByVal updateMsg As Boolean = False)

            Dim myZipForm As ZipCodeDialog = Nothing
            Dim aLanguage As String = Nothing

            Try

                ' Check for dialog message file...
                If currentLanguage Is Nothing Then
                    ' Without a language manager nothing is registered and _theFormName stays
                    ' Nothing, which also affects the captions GetIt() looks up later.
                    logIt("Unable to set default labels to ZipCode GUI.")
                    Exit Sub
                End If

                ' Alloc. task dialog form
                myZipForm = New ZipCodeDialog(False, False)
                If myZipForm Is Nothing Then Exit Sub
                ' This Name is the key under which all captions below are stored, so it must match
                ' the name the dialog has when it is later shown.
                _theFormName = myZipForm.Name

                ' French items
                aLanguage = "France"

                ' Main dialog label items
                currentLanguage.SetFormTitle(_theFormName, "Gestionnaire de Codes Postaux", aLanguage, True, updateMsg)
                ' Control names such as "ToolLabelZipCod" and "ColZipcod" must match the dialog's
                ' controls and grid columns; GetIt() looks the column names up again by these same
                ' keys.
                currentLanguage.SetControlText(_theFormName, "ToolLabelZipCod", "Liste des Codes Postaux", aLanguage, True, updateMsg)

                currentLanguage.SetControlText(_theFormName, "ColZipcod", "Code Postal", aLanguage, True, updateMsg)
                currentLanguage.SetControlText(_theFormName, "ColCity", "Ville", aLanguage, True, updateMsg)
                currentLanguage.SetControlText(_theFormName, "ColRegion", "Région", aLanguage, True, updateMsg)
                currentLanguage.SetControlText(_theFormName, "ColCountry", "Pays", aLanguage, True, updateMsg)

                ' Hard coded main form label items for English language
                aLanguage = "English"
                ' The same control names are repeated under the "English" language key, because
                ' each language needs its own full set.
                currentLanguage.SetFormTitle(_theFormName, "Zip/Postal Code Manager", aLanguage, True, updateMsg)
                currentLanguage.SetControlText(_theFormName, "ToolLabelZipCod", "Zip/Postal Code list", aLanguage, True, updateMsg)

                currentLanguage.SetControlText(_theFormName, "ColZipcod", "Zip Code", aLanguage, True, updateMsg)
                currentLanguage.SetControlText(_theFormName, "ColCity", "City", aLanguage, True, updateMsg)
                currentLanguage.SetControlText(_theFormName, "ColRegion", "Region", aLanguage, True, updateMsg)
                currentLanguage.SetControlText(_theFormName, "ColCountry", "Country", aLanguage, True, updateMsg)

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- init form labels." & "|" & ex.Message, _
                                       False, False, True, True)
            Finally
                ' Disposal runs on success and on failure alike, so the temporary dialog never
                ' outlives this call.
                If myZipForm IsNot Nothing Then myZipForm.Dispose()
                myZipForm = Nothing
            End Try

        End Sub

#End Region

        ''' <summary>
        ''' Shows the table in a modal grid dialog in one of two modes. In edit mode, OK replaces
        ''' the whole table with the grid contents and saves it. In select mode the grid is
        ''' read-only and OK copies the first selected row into theZip, which is ByRef so that
        ''' cancelling can clear the caller's reference.
        ''' </summary>
        Sub Display(Optional ByVal justSelect As Boolean = False, Optional ByRef theZip As ClassZipCode = Nothing)

            Dim myZipForm As ZipCodeDialog = Nothing

            Try

                ' Create the form object and return to original values if any...
                logIt("Display ZipCode Window...")

                ' Alloc. form
                myZipForm = New ZipCodeDialog(False, False)
                If myZipForm Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- allocating ZipCode window operation failed.", _
                                           False, False, True, True)
                    Exit Sub
                End If

                ' Set Options
                myZipForm.OptionMenuUpCaseCity.Checked = AutoUpCaseCity
                myZipForm.OptionMenuUpCaseRegion.Checked = AutoUpCaseRegion
                myZipForm.OptionMenuUpCaseCountry.Checked = AutoUpCaseCountry

                ' Set command bar...
                myZipForm.ToolZipCodClear.Visible = Not justSelect
                myZipForm.ToolZipCodSeparator1.Visible = Not justSelect
                myZipForm.ToolZipCodExport.Visible = Not justSelect
                myZipForm.ToolZipCodImport.Visible = Not justSelect
                myZipForm.ToolZipCodSeparator2.Visible = Not justSelect
                myZipForm.ToolZipCodUpper.Visible = Not justSelect

                ' Set grid style options...
                myZipForm.DataGridZipCod.AllowUserToAddRows = Not justSelect
                myZipForm.DataGridZipCod.AllowUserToDeleteRows = Not justSelect
                ' A read-only grid with single selection in select mode means at most one row can
                ' be returned.
                myZipForm.DataGridZipCod.ReadOnly = justSelect
                myZipForm.DataGridZipCod.MultiSelect = Not justSelect

                ' Set template file path.. 
                myZipForm.LinkZipCodFile.Text = _theFileName

                ' Disable OK button for selection only
                If justSelect Then
                    ' In select mode the OK button starts disabled and is relabelled with the
                    ' localized "select" text.
                    myZipForm.OK_Button.Enabled = False
                    myZipForm.OK_Button.Text = currentLanguage.GetMessage(TaskMgnt.TaskLabels.SELECT, Nothing, False)
                End If

                ' Set data grid control from xml tree values
                GetIt(myZipForm.DataGridZipCod)

                ' Set GridView style
                GridViewMgnt.SetGridViewStyle(myZipForm.DataGridZipCod)

                ' Set column size & box view style..
                myZipForm.DataGridZipCod.AutoResizeColumns()
                myZipForm.DataGridZipCod.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

                ' Clear graph...
                myZipForm.DisplayGraph("", 3, False)

                ' View form as dialog windows....
                myZipForm.ShowDialog()

                ' Only OK changes anything; any other result leaves the table, the options and the
                ' file untouched.
                If myZipForm.DialogResult = DialogResult.OK Then

                    If Not justSelect Then

                        ' Remove old Zip Code table...
                        AutoUpCaseCity = myZipForm.OptionMenuUpCaseCity.Checked
                        ' The options are copied back before the rebuild, so SetIt below
                        ' upper-cases the grid values with the choices the user just made.
                        AutoUpCaseRegion = myZipForm.OptionMenuUpCaseRegion.Checked
                        AutoUpCaseCountry = myZipForm.OptionMenuUpCaseCountry.Checked

                        ' Clearing first makes the grid the only source: rows deleted in the
                        ' dialog disappear, and rows are re-added in grid order with keys rebuilt
                        ' by SetIt.
                        ZipList.Clear()
                        ' The save that follows takes no argument, so it goes to the stored path,
                        ' or prompts for one if none is stored.
                        SetIt(myZipForm.DataGridZipCod)

                        ' Save zipcode list
                        Write()

                    Else

                        ' Return Function value
                        If theZip IsNot Nothing Then

                            ' Get only this current selected element
                            For Each aRow As DataGridViewRow In myZipForm.DataGridZipCod.SelectedRows
                                ' Columns are read by position, 0 to 3 as code, city, region and
                                ' country, the same order GetIt fills them in; Exit For keeps only
                                ' the first selected row.
                                theZip.aZipCode = aRow.Cells(0).Value.ToString
                                theZip.aCity = aRow.Cells(1).Value.ToString
                                theZip.aRegion = aRow.Cells(2).Value.ToString
                                theZip.aCountry = aRow.Cells(3).Value.ToString

                                Exit For
                            Next
                        End If
                    End If
                Else
                    ' Cancelling in select mode clears the caller's reference, so the caller can
                    ' test for Nothing to learn that no entry was chosen; edit mode never touches
                    ' the argument.
                    If justSelect Then theZip = Nothing
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- display manager list." & "|" & ex.Message, _
                                       False, False, True, True)
            Finally
                ' Disposal happens here on every path, including errors raised while the dialog
                ' was open.
                If myZipForm IsNot Nothing Then myZipForm.Dispose()
                myZipForm = Nothing
            End Try

        End Sub

#End Region

#Region "ClassZipCodeDB - DataFile Management"

        ' Read settings from file
        Function Read(Optional ByVal theFile As String = Nothing, _
                      Optional ByVal uncryptValue As String = Nothing, _
                      Optional ByVal forceSelectFile As Boolean = False) As Boolean

            ' Returns True only when the file was parsed and SetXmlNode accepted the tree. The
            ' entries read are merged into the current dictionary, which is not cleared first.
            Read = False
            Dim myTreeXml As SerialTreeXml.DataTree = Nothing
            Dim aTreeObject As SerialTreeXml = Nothing

            Try

                ' The file is chosen in this order: the argument, then the stored path. The open
                ' dialog appears only when both are empty or forceSelectFile is set, and it
                ' suggests the chosen path or "Zipcode.xml".
                Dim aFile As String = theFile

                ' Check for rights values
                If Len(aFile) <= 0 Then aFile = _theFileName

                If Len(aFile) <= 0 Or forceSelectFile Then

                    ' File name set ?
                    If Len(aFile) <= 0 Then aFile = "Zipcode.xml"

                    ' File selection...
                    aFile = DialogFileOpen(currentLanguage.GetMessage(ParamMgnt.ParamID.ParamXmlFile, Nothing, False), _
                                           "xml", aFile, currentLanguage.GetMessage(TaskMgnt.TaskLabels.OPEN, Nothing, False), _
                                           Nothing, False, False, True, True)

                    ' Return empty...
                    If Len(aFile) <= 0 Then Exit Function

                    ' Set file path
                    _theFileName = aFile
                End If
                logIt("Read ZipCode from file: " & _theFileName)

                ' Open Xml serialisation object...
                aTreeObject = New SerialTreeXml(False)
                If aTreeObject Is Nothing Then Exit Function

                ' Read Xml tree....
                If aTreeObject.unserialTreeFromXmlFile(myTreeXml, aFile) Then

                    ' Read Tree....
                    Read = SetXmlNode(myTreeXml)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- reading zipcode data operation failed: " & _
                                       ex.Message & "|" & theFile, _
                                       False, False, True, True)
            Finally

                ' Clear object....
                myTreeXml = Nothing
                aTreeObject = Nothing
            End Try

        End Function

        ' Write file
        Function Write(Optional ByVal theFile As String = Nothing, Optional ByVal uncryptValue As String = Nothing) As Boolean

            ' Returns the serializer's result, or False when no file was chosen or an exception
            ' occurred.
            Write = False
            Dim myTreeXml As SerialTreeXml.DataTree = Nothing
            Dim aTreeObject As SerialTreeXml = Nothing

            Try

                ' Same order as in Read: the argument, then the stored path, and only when both
                ' are empty a save dialog that proposes "Zipcode.xml".
                Dim aFile As String = theFile

                ' Check for rights values
                If Len(aFile) <= 0 Then aFile = _theFileName

                If Len(aFile) <= 0 Then

                    aFile = DialogFileSave(currentLanguage.GetMessage(ParamMgnt.ParamID.ParamXmlFile, Nothing, False), _
                                           "xml", "Zipcode.xml", currentLanguage.GetMessage(TaskMgnt.TaskLabels.SAVE, Nothing, False), _
                                           Nothing, True)

                    ' Return empty...
                    If Len(aFile) <= 0 Then Exit Function

                    ' Set file path
                    _theFileName = aFile
                End If
                ' The steps below delete any existing file at the path and then serialize a fresh
                ' tree, so the file is rewritten in full, never merged.
                logIt("Write ZipCode to file: " & aFile)

                ' Delete if any before...
                If System.IO.File.Exists(aFile) Then System.IO.File.Delete(aFile)

                ' Create tree....
                myTreeXml = New SerialTreeXml.DataTree(GetXmlNode(), True)

                ' Open Xml serialisation object...
                aTreeObject = New SerialTreeXml(False)
                If aTreeObject Is Nothing Then Exit Function

                ' Write Xml file....
                Write = aTreeObject.SerialTreeToXmlFile(myTreeXml, aFile, Nothing)
                logIt("Data writing to Xml file: [" & Write & "] " & aFile)

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- writing zipcode data operation failed: " & _
                                       ex.Message & "|" & theFile, _
                                       False, False, True, True)
            Finally

                ' Clear object....
                myTreeXml = Nothing
                aTreeObject = Nothing
            End Try

        End Function

        ' Get/Push XML tree node
        Function SetXmlNode(ByVal theTree As SerialTreeXml.DataTree) As Boolean

            ' Walks the deserialized tree: top-level nodes named "zipdata" carry the three options
            ' and a "ziplist" whose children become ClassZipCode entries. Other names at either
            ' level are skipped, and entries are added to the current dictionary without clearing
            ' it.
            SetXmlNode = False
            Dim aZip As String = Nothing

            Try

                logIt("Setting serial ZipCode tree view...")

                ' Add properties if any...
                Dim myZip As ClassZipCode = Nothing

                ' If no tree, stop here...
                If theTree.theNodes Is Nothing Then Exit Function
                ' An empty tree returns False, so Read reports failure for a file without nodes.
                If theTree.theNodes.Count <= 0 Then Exit Function

                For Each aNode As SerialTreeXml.DataNode In theTree.theNodes

                    ' Get Node main setting values....
                    Select Case LCase(aNode.Name)

                            '<zipdata>
                        Case "zipdata"
                            logIt("Data reading from Xml file: " & _theFileName)

                            For Each IsNode As SerialTreeXml.DataNode In aNode.theNodes

                                ' Get element value....
                                Select Case LCase(IsNode.Name)

                                    ' Each flag is converted with CBool from whatever the
                                    ' serializer placed in Tag; a missing Tag leaves the current
                                    ' option in place.
                                    Case "case_city"
                                        If IsNode.Tag Is Nothing Then Continue For
                                        AutoUpCaseCity = CBool(IsNode.Tag)

                                    Case "case_region"
                                        If IsNode.Tag Is Nothing Then Continue For
                                        AutoUpCaseRegion = CBool(IsNode.Tag)

                                    Case "case_country"
                                        If IsNode.Tag Is Nothing Then Continue For
                                        AutoUpCaseCountry = CBool(IsNode.Tag)

                                    ' Matches the node that GetXmlNode names "ziplist"; its
                                    ' children are the per-entry "zipdata" nodes written by
                                    ' ClassZipCode.GetXmlNode.
                                    Case "ziplist"
                                        If IsNode.theNodes Is Nothing Then Continue For

                                        For Each jsNode As SerialTreeXml.DataNode In IsNode.theNodes
                                            ' New Zipcode...
                                            myZip = New ClassZipCode(MyBase.logActivity)
                                            If myZip Is Nothing Then Continue For

                                            ' Get node values
                                            myZip.setXmlNode(jsNode)
                                            ' Held outside the loop so the Catch message can name
                                            ' the code being read when an entry fails.
                                            aZip = myZip.aZipCode

                                            ' Add Zip Class (same zip with another city gets its own key)....
                                            Dim myKey As String = myZip.aZipCode
                                            ' The key is rebuilt the way SetIt builds it: a code
                                            ' already present gets the stored city, with spaces
                                            ' removed, appended; for example a second "07200"
                                            ' entry with city "OLD TOWN" gets the key
                                            ' "07200OLDTOWN".
                                            If ZipList.ContainsKey(myKey) Then myKey &= Replace(myZip.aCity, " ", "")
                                            ' If the composite key is also taken, the entry is
                                            ' dropped without notice, so a third entry for the
                                            ' same code and city never loads.
                                            If Not ZipList.ContainsKey(myKey) Then ZipList.Add(myKey, myZip)
                                        Next

                                End Select

                            Next

                    End Select

                Next

                ' Return result
                SetXmlNode = True

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- reading serial tree list operation failed: " & aZip & "|" & _
                       ex.Message, _
                       False, False, True, True)
            End Try

        End Function

        ''' <summary>
        ''' Builds the tree that Write serializes: a "zipdata" root holding the three options and a
        ''' "ziplist" with one entry node per dictionary value, in dictionary order. Only values are
        ''' written, so keys have to be rebuilt on load.
        ''' </summary>
        Function GetXmlNode() As System.Windows.Forms.TreeNode

            GetXmlNode = Nothing
            Dim myNode As TreeNode = Nothing

            Try

                myNode = Nothing
                '<zipdata>

                ' Create main node block
                GetXmlNode = New TreeNode
                If GetXmlNode Is Nothing Then Exit Function

                GetXmlNode.Name = "zipdata"

                '   <case_city tag="Y"/>
                myNode = New TreeNode
                If myNode Is Nothing Then Exit Function
                myNode.Name = "case_city"
                ' The Boolean itself is stored in Tag; SetXmlNode turns it back into a flag with
                ' CBool.
                myNode.Tag = AutoUpCaseCity

                GetXmlNode.Nodes.Add(myNode)

                '   <case_region tag="Y"/>
                myNode = New TreeNode
                If myNode Is Nothing Then Exit Function
                myNode.Name = "case_region"
                myNode.Tag = AutoUpCaseRegion

                GetXmlNode.Nodes.Add(myNode)

                '   <case_country tag="Y"/>
                myNode = New TreeNode
                If myNode Is Nothing Then Exit Function
                myNode.Name = "case_country"
                myNode.Tag = AutoUpCaseCountry

                GetXmlNode.Nodes.Add(myNode)

                '   <ziplist>
                myNode = New TreeNode
                If myNode Is Nothing Then Exit Function
                ' The list node is attached to the root first and filled afterwards; the root
                ' holds this same node object, so the entries added below still end up inside it.
                myNode.Name = "ziplist"

                GetXmlNode.Nodes.Add(myNode)

                ' Navigate through zip list....
                For Each aKey As String In ZipList.Keys

                    '   <zip*>
                    myNode.Nodes.Add(ZipList(aKey).GetXmlNode)
                Next

                '   </ziplist>
                '</zipdata>

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- tree list getting failed" & "|" & _
                       ex.Message, _
                       False, False, True, True)
            End Try

        End Function

#End Region

#Region "ClassZipCodeDB - DataTable Management"

        ' Setting table
        Function SetIt(ByVal theZipValue As String, _
                       Optional ByVal theCity As String = Nothing, Optional ByVal theRegion As String = Nothing, Optional ByVal theCountry As String = Nothing, _
                       Optional ByVal WriteIt As Boolean = False, _
                       Optional ByRef countAdded As Integer = -1) As Boolean

            ' Adds or updates one entry and, when WriteIt is set, saves the whole table. A new
            ' code is added under the code itself. A known code whose stored city matches,
            ' ignoring case, is updated in place. A known code with another city is added under
            ' code plus city without spaces, unless that key already exists, in which case nothing
            ' changes. countAdded counts additions only when the caller passes a value other than
            ' -1.
            SetIt = False

            Try

                ' If no list, stop here...
                If ZipList Is Nothing Then Exit Function

                ' If no zipcode provide to setting, stop here...
                If Len(theZipValue) <= 0 Then Exit Function

                ' Setting file
                If Not ZipList.ContainsKey(theZipValue) Then

                    ' Append new element...
                    ZipList.Add(theZipValue,
                                New ClassZipCode(theZipValue,
                                                 If(AutoUpCaseCity, theCity.ToUpper(), theCity),
                                                 If(AutoUpCaseRegion, theRegion.ToUpper(), theRegion),
                                                 If(AutoUpCaseCountry, theCountry.ToUpper(), theCountry),
                                                 False))

                    ' Increment added value
                    If countAdded <> -1 Then countAdded += 1

                    ' Check for city name modification for this existing Zip value.
                ElseIf UCase(theCity) = UCase(ZipList(theZipValue).aCity) Then
                    ' The comparison ignores case, so a stored "AUBENAS" and an incoming "Aubenas"
                    ' are the same city; all three text fields are then overwritten, with
                    ' upper-casing applied according to the current flags.
                    ZipList(theZipValue).aZipCode = theZipValue

                    ' Change city name
                    ZipList(theZipValue).aCity = If(AutoUpCaseCity, _
                                                   theCity.ToUpper(), _
                                                   theCity)

                    ' Change other settings...
                    ZipList(theZipValue).aRegion = If(AutoUpCaseRegion, _
                                                   theRegion.ToUpper(), _
                                                   theRegion)

                    ZipList(theZipValue).aCountry = If(AutoUpCaseCountry, _
                                                   theCountry.ToUpper(), _
                                                   theCountry)
                Else

                    ' Add another Zip with the same Zip and different city name...
                    Dim myId As String = theZipValue & Replace(theCity, " ", "")
                    ' The composite key uses the city as passed, before upper-casing, so "Old
                    ' Town" and "OLD TOWN" give different keys; for example a stored "07200" with
                    ' "AUBENAS" and an incoming "07200" with "Old Town" produce "07200OldTown".
                    If Not ZipList.ContainsKey(myId) Then

                        ' Append new element...
                        ZipList.Add(myId,
                                    New ClassZipCode(theZipValue,
                                                     If(AutoUpCaseCity, theCity.ToUpper(), theCity),
                                                     If(AutoUpCaseRegion, theRegion.ToUpper(), theRegion),
                                                     If(AutoUpCaseCountry, theCountry.ToUpper(), theCountry),
                                                     False))

                        ' Increment added value
                        If countAdded <> -1 Then countAdded += 1
                    End If
                End If

                ' With WriteIt set, the return value is Write's result, so a failed save reports
                ' False even though the dictionary has already changed.
                If WriteIt Then
                    ' Save zipcode list
                    SetIt = Write()
                Else
                    ' No save
                    SetIt = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- adding zipcode element operation failed: " & theZipValue & "|" & ex.Message, _
                                       False, False, True, True)
            End Try

        End Function

        ''' <summary>
        ''' Feeds each row's first four columns, in the order code, city, region, country, to the
        ''' single-entry SetIt without saving, then saves once at the end if asked. Per-row results
        ''' are ignored, and countAdded is passed ByRef so one counter covers the whole table; for
        ''' example, starting at 0 with three rows, one of which repeats a stored code and city,
        ''' gives 2.
        ''' </summary>
        Function SetIt(ByVal theTable As DataTable, _
                       Optional ByVal WriteIt As Boolean = False, _
                       Optional ByRef countAdded As Integer = -1) As Boolean

            SetIt = False

            Try
                ' If no list or table, stop here...
                If theTable Is Nothing Then Exit Function

                ' Check for table format 
                If theTable.Columns.Count < 4 Then
                    ' A table with fewer than four columns is rejected and logged; extra columns
                    ' are ignored.
                    ErrorListMgnt.AddError(InfoLabel & "- add table with more accepted columns|" & theTable.Columns.Count, _
                                           False, False, True, True)
                    Exit Function
                End If

                ' Add elements from table...
                For Each aRow As DataRow In theTable.Rows
                    ' DataRow values are converted with ToString, so a DBNull cell becomes an
                    ' empty string, and the inner SetIt skips a row with an empty code.
                    SetIt(aRow(0).ToString, _
                          aRow(1).ToString, _
                          aRow(2).ToString, _
                          aRow(3).ToString, _
                          False, _
                          countAdded)
                Next

                ' Save modification(s) ?
                If WriteIt Then
                    SetIt = Write()
                Else
                    SetIt = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- adding from table operation failed." & "|" & ex.Message, _
                               False, False, True, True)
            End Try

        End Function

        ''' <summary>
        ''' Same as the DataTable overload but reads the grid cells; Display uses it to rebuild the
        ''' table after clearing it.
        ''' </summary>
        Function SetIt(ByVal theTable As DataGridView, _
                       Optional ByVal WriteIt As Boolean = False, _
                       Optional ByRef countAdded As Integer = -1) As Boolean

            SetIt = False
            Dim myIndex As Integer = 0

            Try
                ' If no list or table, stop here...
                If theTable Is Nothing Then Exit Function

                ' Check for table format 
                If theTable.ColumnCount < 4 Then
                    ErrorListMgnt.AddError(InfoLabel & "- add grid with more accepted columns|" & theTable.ColumnCount, _
                                           False, False, True, True)
                    Exit Function
                End If

                ' Add elements from table...
                Dim myRow As DataGridViewRow = Nothing
                ' One buffer is reused for every row; each slot is reset to "" before it is read,
                ' so values never carry over from the previous row.
                Dim myGridRowValues() As String = {"", "", "", ""}

                ' The grid's Rows include the blank new-row line when adding rows is allowed; its
                ' cells hold no value, so it yields an empty code and the single-entry SetIt skips
                ' it.
                For Each myRow In theTable.Rows

                    For myIndex = 0 To 3

                        ' Get element value
                        myGridRowValues(myIndex) = ""
                        ' Empty cells become "" rather than Nothing, so every field handed on is a
                        ' real string.
                        If myRow.Cells(myIndex).Value IsNot Nothing Then myGridRowValues(myIndex) = myRow.Cells(myIndex).Value.ToString
                    Next

                    ' Setting table values
                    SetIt(myGridRowValues(0), myGridRowValues(1), myGridRowValues(2), myGridRowValues(3), False, countAdded)
                Next

                ' Save modification(s) ?
                If WriteIt Then
                    SetIt = Write()
                Else
                    SetIt = True
                End If

            Catch ex As Exception
                ' myIndex names the column being read when the error occurred.
                ErrorListMgnt.AddError(InfoLabel & "- adding from grid operation failed: " & myIndex & "|" & ex.Message, _
                               False, False, True, True)
            End Try

        End Function

        ' Get element value
        Function GetItById(ByVal theId As String, ByVal getValue As ZipType) As String

            ' Looks up by dictionary key, which is either the code or, for a second city, the
            ' composite code-plus-city key. Returns Nothing for an empty key, an unknown key or
            ' ZipType.All.
            GetItById = Nothing

            Try

                ' If no list, stop here...
                If ZipList Is Nothing Then Exit Function

                ' If no id value to get the searching value
                If Len(theId) > 0 AndAlso ZipList.ContainsKey(theId) Then

                    Select Case getValue

                        ' The code is returned as stored; only city, region and country follow the
                        ' upper-casing flags.
                        Case ZipType.ZipCode : GetItById = ZipList(theId).aZipCode
                        Case ZipType.City
                            GetItById = ZipList(theId).aCity
                            ' Stored values may predate a flag change, so the flag is applied
                            ' again on read; with the flag off the stored text comes back
                            ' unchanged.
                            If Not AutoUpCaseCity Then Exit Function
                            GetItById = UCase(GetItById)

                        Case ZipType.Region
                            GetItById = ZipList(theId).aRegion
                            If Not AutoUpCaseRegion Then Exit Function
                            GetItById = UCase(GetItById)

                        Case ZipType.Country
                            GetItById = ZipList(theId).aCountry
                            If Not AutoUpCaseCountry Then Exit Function
                            GetItById = UCase(GetItById)

                    End Select

                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- get element value by Id: " & getValue & "|" & ex.Message, _
                               False, False, True, True)
            End Try

        End Function

        ''' <summary>
        ''' Returns the requested field of the first entry, in dictionary order, whose city matches
        ''' theCity ignoring case, and Nothing when no entry matches.
        ''' </summary>
        Function GetItByCity(ByVal theCity As String, ByVal getValue As ZipType) As String

            GetItByCity = Nothing

            Try

                ' If no list, stop here...
                If ZipList Is Nothing Then Exit Function

                ' If no city name to get the searching value
                If Len(theCity) > 0 Then

                    Dim col As Collection = GetIt(theCity, ZipType.City, getValue, True)
                    ' Collection is 1-based, so item 1 is the single value GetIt returns when
                    ' getItFirst is set.
                    If col IsNot Nothing AndAlso col.Count > 0 Then GetItByCity = col(1).ToString
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- get element value by city: " & getValue & "|" & ex.Message, _
                               False, False, True, True)
            End Try

        End Function

        ' Get Element by searching method (Return a collection of elements)
        Function GetIt(ByVal theValue As String, ByVal searchValue As ZipType, ByVal getValue As ZipType, Optional ByVal getItFirst As Boolean = False) As Collection

            ' Matches theValue against one field of every entry, ignoring case, and collects the
            ' requested field of each match, or the ClassZipCode object itself for ZipType.All.
            ' The result is Nothing, not an empty collection, when nothing matches or the input is
            ' empty, and getItFirst stops after the first match.
            GetIt = Nothing

            Try

                ' If no list, stop here...
                If ZipList Is Nothing Or Len(theValue) <= 0 Then Exit Function

                Dim theId As String = Nothing
                ' The collection is made before the loop so the Finally block can turn an empty
                ' result into Nothing.
                GetIt = New Collection
                For Each aKey As String In ZipList.Keys

                    ' Searching if any match from differents pov....
                    theId = Nothing

                    ' STEP 1 Searching value...
                    Select Case searchValue
                        ' STEP 1 uses theId only as a found flag by storing the key; STEP 2 then
                        ' replaces it with the value to return.
                        Case ZipType.ZipCode : If UCase(ZipList(aKey).aZipCode) = UCase(theValue) Then theId = aKey
                        Case ZipType.City : If UCase(ZipList(aKey).aCity) = UCase(theValue) Then theId = aKey
                        Case ZipType.Region : If UCase(ZipList(aKey).aRegion) = UCase(theValue) Then theId = aKey
                        Case ZipType.Country : If UCase(ZipList(aKey).aCountry) = UCase(theValue) Then theId = aKey
                    End Select

                    ' Value found....
                    If Len(theId) > 0 Then

                        ' STEP 2 Getting value...
                        Select Case getValue
                            ' Example: searching City "Aubenas" for ZipCode when entries "07200"
                            ' and "07205" both name that city returns a collection holding both
                            ' codes, in dictionary order.
                            Case ZipType.ZipCode : theId = ZipList(aKey).aZipCode
                            Case ZipType.City
                                theId = ZipList(aKey).aCity
                                If AutoUpCaseCity Then theId = UCase(theId)

                            Case ZipType.Region
                                theId = ZipList(aKey).aRegion
                                If AutoUpCaseRegion Then theId = UCase(theId)

                            Case ZipType.Country
                                theId = ZipList(aKey).aCountry
                                If AutoUpCaseCountry Then theId = UCase(theId)

                            Case ZipType.All
                                ' For All, the whole entry object is added and the string add
                                ' below is skipped, so callers receive ClassZipCode items instead
                                ' of strings.
                                GetIt.Add(ZipList(aKey), Nothing)
                        End Select

                        ' Adding value only if expected type...
                        If getValue <> ZipType.All Then GetIt.Add(theId, Nothing)

                        ' Leave on first find....
                        If getItFirst Then Exit Function
                    End If
                Next

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- get element value from: " & searchValue & "|" & ex.Message, _
                               False, False, True, True)
            Finally
                ' Finally also runs after the early Exit Function of getItFirst, so an empty
                ' collection becomes Nothing on every path.
                If GetIt IsNot Nothing AndAlso GetIt.Count <= 0 Then GetIt = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Like the single-criterion GetIt, except that an entry must match both criteria, ignoring
        ''' case, and each result is two fields joined by theSeparator. For example, searching City
        ''' "Aubenas" and Region "Ardèche" for City then ZipCode, with AutoUpCaseCity on, yields
        ''' "AUBENAS]|[07200".
        ''' </summary>
        Function GetIt(ByVal valueOne As String, ByVal valueTwo As String, _
                       ByVal searchOne As ZipType, ByVal searchTwo As ZipType, _
                       ByVal getOne As ZipType, ByVal getTwo As ZipType, Optional ByVal theSeparator As String = "]|[") As Collection

            GetIt = Nothing

            Try

                ' If no list, stop here...
                If ZipList Is Nothing Then Exit Function
                ' Only valueOne has to be non-empty; an empty valueTwo matches only entries whose
                ' second field is empty or Nothing, since VB compares Nothing equal to an empty
                ' string.
                If Len(valueOne) <= 0 Then Exit Function

                Dim theId As String = Nothing
                GetIt = New Collection
                For Each aKey As String In ZipList.Keys

                    ' Searching if any match from differents pov....
                    theId = Nothing

                    ' STEP 1 Searching value...
                    Select Case searchOne
                        Case ZipType.ZipCode : If UCase(ZipList(aKey).aZipCode) = UCase(valueOne) Then theId = aKey
                        Case ZipType.City : If UCase(ZipList(aKey).aCity) = UCase(valueOne) Then theId = aKey
                        Case ZipType.Region : If UCase(ZipList(aKey).aRegion) = UCase(valueOne) Then theId = aKey
                        Case ZipType.Country : If UCase(ZipList(aKey).aCountry) = UCase(valueOne) Then theId = aKey
                    End Select

                    ' Value found....
                    If Len(theId) > 0 Then

                        ' STEP 2 Searching value...
                        theId = Nothing

                        ' STEP 2 clears theId first, so passing the first criterion alone never
                        ' counts as a match.
                        Select Case searchTwo
                            Case ZipType.ZipCode : If UCase(ZipList(aKey).aZipCode) = UCase(valueTwo) Then theId = aKey
                            Case ZipType.City : If UCase(ZipList(aKey).aCity) = UCase(valueTwo) Then theId = aKey
                            Case ZipType.Region : If UCase(ZipList(aKey).aRegion) = UCase(valueTwo) Then theId = aKey
                            Case ZipType.Country : If UCase(ZipList(aKey).aCountry) = UCase(valueTwo) Then theId = aKey
                        End Select

                        If Len(theId) > 0 Then

                            ' Getting First value...
                            Select Case getOne

                                ' If getOne is not one of the four fields, theId keeps the key set
                                ' in STEP 2, and the second value is appended to that key.
                                Case ZipType.ZipCode : theId = ZipList(aKey).aZipCode

                                Case ZipType.City
                                    theId = ZipList(aKey).aCity
                                    If AutoUpCaseCity Then theId = UCase(theId)

                                Case ZipType.Region
                                    theId = ZipList(aKey).aRegion
                                    If AutoUpCaseRegion Then theId = UCase(theId)

                                Case ZipType.Country
                                    theId = ZipList(aKey).aCountry
                                    If AutoUpCaseCountry Then theId = UCase(theId)

                            End Select

                            ' Getting Second value...
                            Select Case getTwo

                                ' The second value is appended after the separator; if getTwo is
                                ' not one of the four fields, the result is the first value alone.
                                Case ZipType.ZipCode : theId &= theSeparator & ZipList(aKey).aZipCode
                                Case ZipType.City : theId &= theSeparator & If(AutoUpCaseCity, UCase(ZipList(aKey).aCity), ZipList(aKey).aCity)
                                Case ZipType.Region : theId &= theSeparator & If(AutoUpCaseRegion, UCase(ZipList(aKey).aRegion), ZipList(aKey).aRegion)
                                Case ZipType.Country : theId &= theSeparator & If(AutoUpCaseCountry, UCase(ZipList(aKey).aCountry), ZipList(aKey).aCountry)

                            End Select

                            ' Adding value only 
                            GetIt.Add(theId, Nothing)

                        End If
                    End If
                Next

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- get element value from: " & searchOne & "/" & searchTwo & "|" & ex.Message, _
                               False, False, True, True)
            Finally
                ' As in the single-criterion GetIt, an empty result comes back as Nothing.
                If GetIt IsNot Nothing AndAlso GetIt.Count <= 0 Then GetIt = Nothing
            End Try

        End Function

        ' Get table object
        Function GetIt() As DataTable

            ' Builds a four-column string table with one row per entry, in dictionary order,
            ' applying the upper-casing flags on the way out.
            GetIt = Nothing

            Try
                GetIt = New DataTable

                If GetIt IsNot Nothing Then

                    ' Column names come from the captions registered for _theFormName when a
                    ' language manager exists, and from fixed defaults otherwise.
                    If currentLanguage IsNot Nothing Then

                        GetIt.Columns.Add(currentLanguage.GetControlText(_theFormName, "ColZipcod", Nothing), GetType(String))
                        GetIt.Columns.Add(currentLanguage.GetControlText(_theFormName, "ColCity", Nothing), GetType(String))
                        GetIt.Columns.Add(currentLanguage.GetControlText(_theFormName, "ColRegion", Nothing), GetType(String))
                        GetIt.Columns.Add(currentLanguage.GetControlText(_theFormName, "ColCountry", Nothing), GetType(String))

                    Else

                        GetIt.Columns.Add("Zipcod", GetType(String))
                        GetIt.Columns.Add("City", GetType(String))
                        GetIt.Columns.Add("Region", GetType(String))
                        GetIt.Columns.Add("Country", GetType(String))

                    End If

                    ' Whatever names were used at creation, the columns end up named "ColZipcod",
                    ' "ColCity", "ColRegion" and "ColCountry", so callers can address them by
                    ' these names in any language.
                    GetIt.Columns(0).ColumnName = "ColZipcod"
                    GetIt.Columns(1).ColumnName = "ColCity"
                    GetIt.Columns(2).ColumnName = "ColRegion"
                    GetIt.Columns(3).ColumnName = "ColCountry"

                    Dim newRow As DataRow = Nothing

                    For Each aKey As String In ZipList.Keys

                        newRow = GetIt.NewRow
                        newRow(0) = ZipList(aKey).aZipCode
                        newRow(1) = If(AutoUpCaseCity, UCase(ZipList(aKey).aCity), ZipList(aKey).aCity)
                        newRow(2) = If(AutoUpCaseRegion, UCase(ZipList(aKey).aRegion), ZipList(aKey).aRegion)
                        newRow(3) = If(AutoUpCaseCountry, UCase(ZipList(aKey).aCountry), ZipList(aKey).aCountry)

                        ' Adding value only
                        GetIt.Rows.Add(newRow)

                    Next
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- get table value" & "|" & ex.Message, _
                               False, False, True, True)
            End Try

        End Function

        ''' <summary>
        ''' Appends one row per entry to an existing four-column grid without clearing it; a grid
        ''' with any other column count returns False untouched. Display calls it once on a fresh
        ''' dialog, so there the grid starts empty.
        ''' </summary>
        Function GetIt(ByRef theTable As DataGridView) As Boolean

            GetIt = False

            Try

                ' If no list or table, stop here...
                If theTable Is Nothing Then Exit Function

                ' Check for table format 
                If theTable.ColumnCount <> 4 Then Exit Function
                Dim myGridRowValues() As String = {"", "", "", ""}

                ' Add elements from table...
                For Each aKey As String In ZipList.Keys

                    ' Positions 0 to 3 follow the grid's column order, which SetIt and Display
                    ' read back by the same positions.
                    myGridRowValues(0) = ZipList(aKey).aZipCode
                    myGridRowValues(1) = If(AutoUpCaseCity, UCase(ZipList(aKey).aCity), ZipList(aKey).aCity)
                    myGridRowValues(2) = If(AutoUpCaseRegion, UCase(ZipList(aKey).aRegion), ZipList(aKey).aRegion)
                    myGridRowValues(3) = If(AutoUpCaseCountry, UCase(ZipList(aKey).aCountry), ZipList(aKey).aCountry)

                    ' Add row items
                    theTable.Rows.Add(myGridRowValues)

                Next
                GetIt = True

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- get grid value" & "|" & ex.Message, _
                               False, False, True, True)
            End Try

        End Function

#End Region

    End Class

#End Region

End Module
