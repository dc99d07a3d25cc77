Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Xml
Imports LibraryGlobal.DataSqliteMgnt
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal

Public Module AddressBookGeneric

  ''' <summary>
  ''' This tag is the log source and prefixes every error message from this module.
  ''' </summary>
  Private Property InfoLabel As String = "AdrBookGeneric"

  '    '********************************************************************
  '    '* Log events in the corresponding file if asked
  '    '* INPUT: message string
  '    '* OUTPUT: the message is logged to file or passed to the separate thread
  '    '********************************************************************
  Private Sub logIt(ByVal theInformation As String, Optional ByVal displayIt As Boolean = False)
    Try
      LogEventManagement.WriteTheLog(theInformation, InfoLabel, displayIt)

    Catch ex As Exception
      ' A logging failure goes to the error list instead of reaching the caller.
      ErrorListMgnt.AddError(InfoLabel & "- unable to log information: " & theInformation & "|" & ex.Message)
    End Try
  End Sub

  '    '********************************************************************
  '    '* Load and Get Table Text Color
  '    '* INPUT: none
  '    '* OUTPUT: the table text color
  '    '********************************************************************
  Public Function GetTableTextColor() As System.Drawing.Color
    ' The default is assigned first so that an empty preference, or text CInt cannot parse,
    ' still returns it.
    GetTableTextColor = SystemColors.ControlText

    Try
      ' The colour is stored as a signed ARGB integer in text, e.g. White is -1. Converting the
      ' default to ARGB drops its link to the system colour, so the result is a fixed value even
      ' when no preference is set.
      Dim str As String = PreferencesMgnt.GetPreferences("TableLineTextColor", SystemColors.ControlText.ToArgb.ToString)
      If Len(str) > 0 Then
        ' Color.FromArgb gives an unnamed colour, so comparing the result with a named colour
        ' such as Color.White by equality is False even when the ARGB values match.
        GetTableTextColor = Color.FromArgb(CInt(str))
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- getting table text color operation failed.|" & ex.Message)
    End Try
  End Function

  '    '********************************************************************
  '    '* Load and Get Table Line Remind Personal Color
  '    '* INPUT: none
  '    '* OUTPUT: the table line remind personal color
  '    '********************************************************************
  Public Function GetTableRemindPrivateColor() As System.Drawing.Color
    GetTableRemindPrivateColor = Color.FromName("LightBlue")

    Try
      Dim str As String = PreferencesMgnt.GetPreferences("TableLineReminderPersonalColor", Color.FromName("LightBlue").ToArgb.ToString)
      If Len(str) > 0 Then
        GetTableRemindPrivateColor = Color.FromArgb(CInt(str))
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- getting table remind private color operation failed.|" & ex.Message)
    End Try
  End Function

  '    '********************************************************************
  '    '* Load and Get Table Line Reminder Color
  '    '* INPUT: none
  '    '* OUTPUT: the table line reminder color
  '    '********************************************************************
  Public Function GetTableRemindColor() As System.Drawing.Color
    GetTableRemindColor = Color.FromName("Yellow")

    Try
      Dim str As String = PreferencesMgnt.GetPreferences("TableLineReminderColor", Color.FromName("Yellow").ToArgb.ToString)
      If Len(str) > 0 Then
        GetTableRemindColor = Color.FromArgb(CInt(str))
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- getting table remind color operation failed.|" & ex.Message)
    End Try
  End Function


  '    '********************************************************************
  '    '* Load and Get Table Line Personal Color
  '    '* INPUT: none
  '    '* OUTPUT: the table line personal color
  '    '********************************************************************
  Public Function GetTablePrivateColor() As System.Drawing.Color
    GetTablePrivateColor = Color.FromName("LightGreen")

    Try
      Dim str As String = PreferencesMgnt.GetPreferences("TableLinePersonalColor", Color.FromName("LightGreen").ToArgb.ToString)
      If Len(str) > 0 Then
        GetTablePrivateColor = Color.FromArgb(CInt(str))
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- getting table private color operation failed.|" & ex.Message)
    End Try
  End Function

  '    '********************************************************************
  '    '* Load and Get Table Line 1 Color
  '    '* INPUT: none
  '    '* OUTPUT: the table line 1 color
  '    '********************************************************************
  Public Function GetTableColor1() As System.Drawing.Color
    GetTableColor1 = Color.FromName("LightGray")

    Try
      ' The key is built as "TableLine1Color".
      Dim str As String = PreferencesMgnt.GetPreferences("TableLine" & 1 & "Color", Color.FromName("LightGray").ToArgb.ToString)
      If Len(str) > 0 Then
        GetTableColor1 = Color.FromArgb(CInt(str))
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- getting table line 1 color operation failed.|" & ex.Message)
    End Try
  End Function

  '    '********************************************************************
  '    '* Load and Get Table Line 2 Color
  '    '* INPUT: none
  '    '* OUTPUT: the table line 2 color
  '    '********************************************************************
  Public Function GetTableColor2() As System.Drawing.Color
    GetTableColor2 = Color.FromName("White")

    Try
      Dim str As String = PreferencesMgnt.GetPreferences("TableLine" & 2 & "Color", Color.FromName("White").ToArgb.ToString)
      If Len(str) > 0 Then
        GetTableColor2 = Color.FromArgb(CInt(str))
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- getting table line 2 color operation failed.|" & ex.Message)
    End Try
  End Function

  '    '********************************************************************
  '    '* Load and Get Background Color
  '    '* INPUT: none
  '    '* OUTPUT: the backgound color
  '    '********************************************************************
  Public Function GetBackgroundColor() As System.Drawing.Color
    ' FromName resolves the known system colour, and its current ARGB value is what is passed as
    ' the default.
    GetBackgroundColor = Color.FromName("GradientInactiveCaption")

    Try
      Dim str As String = PreferencesMgnt.GetPreferences("BackgroundColor", Color.FromName("GradientInactiveCaption").ToArgb.ToString)
      If Len(str) > 0 Then
        GetBackgroundColor = Color.FromArgb(CInt(str))
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- getting background color operation failed.|" & ex.Message)
    End Try
  End Function

  '    '********************************************************************
  '    '* Load a Xml File Nodes from a file
  '    '* INPUT: file name
  '    '*        ask a password for a crypted file: default=FALSE
  '    '*        file password, optional
  '    '*        log activity yes/no: default=FALSE
  '    '* OUTPUT: new Xml Nodes object from the file or nothing
  '    '********************************************************************
  Public Function LoadXmlNodesFile(ByVal theFile As String, Optional ByVal askConfirmation As Boolean = False,
                                   Optional ByVal filePassword As String = Nothing, Optional ByVal logActivity As Boolean = False) As XmlMgnt
    ' Nothing is the result on every failure path, including exceptions from the XmlMgnt
    ' constructor caught below.
    LoadXmlNodesFile = Nothing

    Try
      'check if existing file
      If Not IO.File.Exists(theFile) Then
        If logActivity Then logIt("Unable to open empty Xml file.")
        Exit Function
      End If

      'check if crypted file
      'ask password for a crypted file
      If Not IsXmlFile(theFile, "<?xml") And Len(filePassword) <= 0 Then
        If askConfirmation Then
          'ask a password for crypted xml file
          If logActivity Then logIt("Asking password to read the crypted Xml file...")
          ' The prompt returns an empty string or Nothing on cancel. Both end the load with
          ' Nothing.
          filePassword = DialogMgnt.DialogText(LanguageMgnt.GetMessage(73), System.Windows.Forms.Application.ProductName, Nothing, True, Nothing, True)
          'if password is empty, import cancelled
          If Len(filePassword) <= 0 Then
            If logActivity Then logIt("Password is empty. Unable to open and import the Xml file: " & theFile)
            Exit Function
          End If
          'password is ok
          If logActivity Then logIt("Openning the Xml file with a password: " & theFile)

        Else
          ' Without askConfirmation there is no prompt, so non-interactive callers get Nothing
          ' and an error entry instead of a dialog.
          ErrorListMgnt.AddError("Unable to open and import the Xml file without password.|" & theFile)
          Exit Function
        End If
      End If

      'load Xml Nodes
      LoadXmlNodesFile = New XmlMgnt(theFile, True, Nothing, "Root", logActivity, filePassword)

      If LoadXmlNodesFile Is Nothing Then ErrorListMgnt.AddError("Unable to allocate new Xml file content.|" & theFile)

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- opening and loading Xml Nodes from file operation failed: " & ex.Message & "|" & theFile)
    End Try
  End Function

  '********************************************************************
  '* Set a Nodes To an Addresses DataTable
  '* INPUT:  XmlNode which contains an Addresses Node
  '*         dstTable = table where addresses will be set
  '* OUTPUT: true/false
  '********************************************************************
  Public Function SetTableAddresses(ByRef dstTable As System.Data.DataTable, ByVal srcNode As System.Xml.XmlNode,
                                    Optional ByRef theRow As System.Data.DataRow = Nothing, Optional ByVal updateRowFromId As Boolean = False) As Boolean
    ' False means no table, no source node, or no Addresses child. An Addresses node with no
    ' children still returns True.
    SetTableAddresses = False

    Try
      If dstTable Is Nothing Then Exit Function
      If srcNode Is Nothing Then Exit Function

      'select Addresses Node
      Dim addressesNode As System.Xml.XmlNode = srcNode.SelectSingleNode("Addresses")
      If addressesNode Is Nothing Then Exit Function

      'reset id if empty
      If updateRowFromId AndAlso theRow IsNot Nothing And dstTable.Rows.Count > 0 Then
        ' Ids are compared as text, so a null id reads as an empty string. If theRow's id is
        ' empty, every row with an empty id is cleared as well.
        For Each dstRow As DataRow In dstTable.Rows
          If dstRow("id").ToString = theRow("id").ToString Then
            dstRow("id") = Nothing
          End If
        Next
      End If

      'process Addresses
      Dim adrRow As System.Data.DataRow = Nothing
      Dim isDefault As Boolean = False
      Dim valNode As System.Xml.XmlNode = Nothing
      ' Attributes is Nothing for non-element children such as XML comments, so such a child
      ' throws here. The function then returns False, and rows added before it stay in dstTable.
      For Each addressNode As System.Xml.XmlNode In addressesNode.ChildNodes
        'case of default address
        isDefault = False
        ' isDefault can only become True when theRow is given. Without a contact row, every
        ' address row is stored with default False, even if its attribute says true.
        If addressNode.Attributes.GetNamedItem("default") IsNot Nothing And theRow IsNot Nothing Then
          ' CBool accepts "true"/"false" or a number. Any other attribute text throws and ends
          ' the whole import.
          isDefault = CBool(addressNode.Attributes.GetNamedItem("default").InnerText)
          ' If several addresses are marked default, the last one wins. A field missing from
          ' that address keeps the value theRow already had.
          If isDefault Then
            'contact City address field
            valNode = addressNode.SelectSingleNode("City")
            ' City and Country are written without a column check, so theRow's table must have
            ' both columns. Street, Zipcode and State are optional.
            If valNode IsNot Nothing Then theRow("City") = valNode.InnerText.Trim
            'contact contry address field
            valNode = addressNode.SelectSingleNode("Country")
            If valNode IsNot Nothing Then theRow("Country") = valNode.InnerText.Trim
            If theRow.Table.Columns.Contains("Street") Then
              'contact street address field
              valNode = addressNode.SelectSingleNode("Street")
              If valNode IsNot Nothing Then theRow("Street") = valNode.InnerText.Trim
            End If
            If theRow.Table.Columns.Contains("Zipcode") Then
              'contact zipcode address field
              valNode = addressNode.SelectSingleNode("Zipcode")
              If valNode IsNot Nothing Then theRow("Zipcode") = valNode.InnerText.Trim
            End If
            If theRow.Table.Columns.Contains("State") Then
              'contact state address field
              valNode = addressNode.SelectSingleNode("State")
              If valNode IsNot Nothing Then theRow("State") = valNode.InnerText.Trim
            End If
          End If
        End If

        'add new address to table
        adrRow = dstTable.NewRow
        If adrRow IsNot Nothing Then
          adrRow("default") = isDefault

          'field Street
          valNode = addressNode.SelectSingleNode("Street")
          If valNode IsNot Nothing Then adrRow("Street") = valNode.InnerText.Trim
          'field Zipcode
          valNode = addressNode.SelectSingleNode("Zipcode")
          If valNode IsNot Nothing Then adrRow("Zipcode") = valNode.InnerText.Trim
          'field City
          valNode = addressNode.SelectSingleNode("City")
          If valNode IsNot Nothing Then adrRow("City") = valNode.InnerText.Trim
          'field State
          valNode = addressNode.SelectSingleNode("State")
          If valNode IsNot Nothing Then adrRow("State") = valNode.InnerText.Trim
          'field Country
          valNode = addressNode.SelectSingleNode("Country")
          If valNode IsNot Nothing Then adrRow("Country") = valNode.InnerText.Trim

          'set the row hash code
          If adrRow.Table.Columns.Contains("hash") Then adrRow("hash") = TableMgnt.RowHashCode(adrRow)

          'set the row ID to search for
          If theRow IsNot Nothing Then adrRow("id") = theRow("id")
          ' Rows are added one by one, so an exception part way leaves the earlier addresses in
          ' the table.
          dstTable.Rows.Add(adrRow)
        End If

      Next addressNode

      Return True

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- unable to set the Node to Addresses Table.|" & ex.Message)
    End Try
  End Function

  '********************************************************************
  '* Set a Nodes To a Phones Table
  '* INPUT:  XmlNode which contains a Phones Node
  '*         dstTable = table where phones will be set
  '* OUTPUT: true/false
  '********************************************************************
  Public Function SetTablePhones(ByRef dstTable As System.Data.DataTable, ByVal srcNode As System.Xml.XmlNode,
                                    Optional ByRef theRow As System.Data.DataRow = Nothing, Optional ByVal updateRowFromId As Boolean = False) As Boolean
    SetTablePhones = False

    Try
      If dstTable Is Nothing Then Exit Function
      If srcNode Is Nothing Then Exit Function

      'select Phones Node
      Dim phonesNode As System.Xml.XmlNode = srcNode.SelectSingleNode("Phones")
      If phonesNode Is Nothing Then Exit Function

      'reset id if empty
      If updateRowFromId AndAlso theRow IsNot Nothing And dstTable.Rows.Count > 0 Then
        For Each dstRow As DataRow In dstTable.Rows
          If dstRow("id").ToString = theRow("id").ToString Then
            dstRow("id") = Nothing
          End If
        Next
      End If

      'process Phones
      Dim phoneRow As System.Data.DataRow = Nothing
      Dim valNode As System.Xml.XmlNode = Nothing
      ' Type matching uses localized labels, so the result depends on the current language.
      Dim strPHONE As String = LanguageMgnt.GetClassLabel("Phone", 2)
      Dim strPHONEOFFICE As String = LanguageMgnt.GetClassLabel("Phone", 3)
      Dim strWORK As String = LanguageMgnt.GetClassLabel("Phone", 10)
      Dim strHOME As String = LanguageMgnt.GetClassLabel("Phone", 18)
      For Each phoneNode As System.Xml.XmlNode In phonesNode.ChildNodes
        'check phone type is WORK or HOME
        valNode = phoneNode.SelectSingleNode("Type")
        If valNode IsNot Nothing And theRow IsNot Nothing Then
          ' A later work or home phone overwrites an earlier one in theRow's Phone.
          If StrIn(valNode.InnerText, {strWORK, strHOME}) Then
            'case phone is work or home, set contact field directly phone number
            valNode = phoneNode.SelectSingleNode("Data")
            If valNode IsNot Nothing Then theRow("Phone") = valNode.InnerText.Trim
            'case phone is mobile
          ElseIf theRow.Table.Columns.Contains("PhoneMobile") AndAlso StrIn(valNode.InnerText, {"MOBILE", strPHONE}) Then
            ' The literal type names are accepted besides the localized label, so untranslated
            ' data still matches.
            If StrIn(valNode.InnerText, {"MOBILE", strPHONE}) Then
              valNode = phoneNode.SelectSingleNode("Data")
              If valNode IsNot Nothing Then theRow("PhoneMobile") = valNode.InnerText.Trim
            End If
            'case phone is office
          ElseIf theRow.Table.Columns.Contains("PhoneOffice") Then
            If StrIn(valNode.InnerText, {"OFFICE", "BUREAU", strPHONEOFFICE}) Then
              valNode = phoneNode.SelectSingleNode("Data")
              If valNode IsNot Nothing Then theRow("PhoneOffice") = valNode.InnerText.Trim
            End If
          End If
        End If

        If dstTable IsNot Nothing Then
          ' phoneRow ends up holding the last row added. After the loop, that row fills theRow's
          ' Phone when it is still empty, so with several phones the fallback is the last one,
          ' not the first.
          phoneRow = dstTable.NewRow
          If phoneRow IsNot Nothing Then
            'field Data
            valNode = phoneNode.SelectSingleNode("Data")
            ' dstTable must have Phone and Type columns, and id when theRow is given.
            If valNode IsNot Nothing Then phoneRow("Phone") = valNode.InnerText.Trim
            'field Type
            valNode = phoneNode.SelectSingleNode("Type")
            If valNode IsNot Nothing Then phoneRow("Type") = valNode.InnerText.Trim

            'set the row hash code
            If phoneRow.Table.Columns.Contains("hash") Then phoneRow("hash") = TableMgnt.RowHashCode(phoneRow)

            'set the row ID to search for
            If theRow IsNot Nothing Then phoneRow("id") = theRow("id")
            dstTable.Rows.Add(phoneRow)
          End If
        End If
      Next phoneNode

      'case there is only one phone, set it to contact field phone by default
      If phoneRow IsNot Nothing AndAlso theRow IsNot Nothing AndAlso Len(theRow("Phone").ToString) <= 0 Then theRow("Phone") = phoneRow("Phone")

      Return True

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- unable to set the Node to Phones Table.|" & ex.Message)
    End Try
  End Function

  '********************************************************************
  '* Set a Nodes To a Custom Items Table
  '* INPUT:  XmlNode which contains a Customs Node
  '*         dstTable = table where custom items will be set
  '* OUTPUT: true/false
  '********************************************************************
  Public Function SetTableCustoms(ByRef dstTable As System.Data.DataTable, ByVal srcNode As System.Xml.XmlNode,
                                  Optional ByRef theRow As System.Data.DataRow = Nothing, Optional ByVal upCaseCustom As Boolean = True,
                                  Optional ByVal updateRowFromId As Boolean = False) As Boolean
    ' False means no table, no source node, or no Customs child.
    SetTableCustoms = False

    Try
      If dstTable Is Nothing Then Exit Function
      If srcNode Is Nothing Then Exit Function

      'select customs Node
      Dim customsNode As System.Xml.XmlNode = srcNode.SelectSingleNode("Customs")
      If customsNode Is Nothing Then Exit Function

      'reset id if empty
      If updateRowFromId AndAlso theRow IsNot Nothing And dstTable.Rows.Count > 0 Then
        For Each dstRow As DataRow In dstTable.Rows
          If dstRow("id").ToString = theRow("id").ToString Then
            dstRow("id") = Nothing
          End If
        Next
      End If

      'process customs
      Dim customRow As System.Data.DataRow = Nothing
      Dim valNode As System.Xml.XmlNode = Nothing
      Dim colName As String = Nothing
      For Each cstNode As System.Xml.XmlNode In customsNode.ChildNodes
        'add new custom item to table
        customRow = dstTable.NewRow
        If customRow IsNot Nothing Then
          'field Label = column name
          valNode = cstNode.SelectSingleNode("Label")
          colName = If(valNode IsNot Nothing, valNode.InnerText.Trim, Nothing)
          If Len(colName) <= 0 Then Continue For

          ' ToUpper uses the current culture. Labels that differ only in case share one column.
          ' DataTable column lookups are case-insensitive anyway, so "Email" and "EMAIL" end up
          ' in one column even when upCaseCustom is False.
          colName = If(upCaseCustom, colName.ToUpper, colName)

          'create column if not exists
          If Not dstTable.Columns.Contains(colName) Then
            'add column to table
            dstTable.Columns.Add(colName, Type.GetType("System.String"))
          End If

          'field data
          valNode = cstNode.SelectSingleNode("Data")
          If valNode IsNot Nothing Then customRow((colName)) = valNode.InnerText.Trim

          'set the row hash code
          If customRow.Table.Columns.Contains("hash") Then customRow("hash") = TableMgnt.RowHashCode(customRow)

          'set the row ID to search for
          If theRow IsNot Nothing Then customRow("id") = theRow("id")
          dstTable.Rows.Add(customRow)
        End If

      Next cstNode

      Return True

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- unable to set the Node to Customs Table.|" & ex.Message)
    End Try
  End Function

  '********************************************************************
  '* Display Check Software Release
  '* INPUT:  log activity yes/no
  '* OUTPUT: Dialog with complete information
  '********************************************************************
  Public Sub DisplayCheckRelease(Optional ByVal logActivity As Boolean = False)
    Try
      Dim page As String = "release.html"
      If AppMgnt.CheckNewVersionDialog($"https://{LanguageMgnt.GetMessage(100)}/ContactManager/{page}",
                                       LanguageMgnt.GetMessage(84), LanguageMgnt.GetMessage(85) & vbCrLf &
                                       String.Format("Version {0}.{1:00}.{2}.{3}", My.Application.Info.Version.Major,
                                                     My.Application.Info.Version.Minor, My.Application.Info.Version.Build,
                                                     My.Application.Info.Version.Revision), Nothing,
                                       logActivity) Then
        ' The version page opens only when the dialog returns True.
        AppMgnt.OpenWithDefaultHandler($"https://{LanguageMgnt.GetMessage(100)}/ContactManager/version.html#version")
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- checking software release operation failed.|" & ex.Message)
    End Try
  End Sub

  '********************************************************************
  '* Display Help
  '* INPUT:  none
  '* OUTPUT: open a web page
  '********************************************************************
  Public Sub DisplayHelp()
    Try
      ' Any language other than French gets the English page.
      If Not LanguageMgnt.isFrenchLanguage Then
        AppMgnt.OpenWithDefaultHandler($"https://{LanguageMgnt.GetMessage(eMsg.ProjectURL)}/ContactManager/index-EN.html")
      Else
        AppMgnt.OpenWithDefaultHandler($"https://{LanguageMgnt.GetMessage(eMsg.ProjectURL)}/ContactManager/")
      End If

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- opening software manuel operation failed.|" & ex.Message)
    End Try
  End Sub

  '********************************************************************
  '* Display information about the software
  '* INPUT:  none
  '* OUTPUT: new window
  '********************************************************************
  Public Sub DisplayAbout()
    Dim frmAbout As AboutSoftwareDialog = Nothing

    Try
      'busy
      BusyMgnt.Busy()

      frmAbout = New AboutSoftwareDialog
      If frmAbout IsNot Nothing Then frmAbout.ShowDialog()

    Catch ex As Exception
      ErrorListMgnt.AddError(InfoLabel & "- loading about window operation failed.|" & ex.Message)
    Finally
      ' ShowDialog does not dispose the form on close, so it is disposed here.
      If frmAbout IsNot Nothing Then frmAbout.Dispose()
      frmAbout = Nothing

      'not busy
      BusyMgnt.NotBusy()
    End Try
  End Sub

  ''' <summary>
  ''' Opens theButton's menu when its arrow was pressed and Mono's own test missed it: Mono's arrow
  ''' bounds start at the top of the bar, so off its first row a press there opens nothing. Called
  ''' on the button's MouseUp (e in the bar's coordinates under Mono); on .NET, and on a first row,
  ''' the arrow bounds hold the press and the framework has opened the menu itself.
  ''' </summary>
  Friend Sub ShowDropDownFromArrow(theButton As ToolStripSplitButton, e As MouseEventArgs)
    If e.X >= theButton.ButtonBounds.Right AndAlso Not theButton.DropDownButtonBounds.Contains(e.Location) Then theButton.ShowDropDown()
  End Sub

  ''' <summary>
  ''' Stacks the Right-aligned items of a vertical bar upward from its bottom in the order of Items, the
  ''' first lowest, under Mono, which lays each of them at the bottom over the others, by the height it
  ''' had before that layout: each gets its height first, and each one after the first a bottom margin
  ''' that lifts it above those before it, with a top margin less by as much, so that the lift adds
  ''' nothing to the room Mono counts for them. Called on the bar's Layout, before Mono places them.
  ''' </summary>
  Friend Sub StackRightItems(theBar As ToolStrip)
    If Type.GetType("Mono.Runtime") Is Nothing OrElse theBar.Orientation = Orientation.Horizontal Then Return
    Dim theFirst As ToolStripItem = Nothing, theLift As Integer = 0
    For Each theItem As ToolStripItem In theBar.Items
      If theItem.Alignment <> ToolStripItemAlignment.Right OrElse Not theItem.Available Then Continue For
      If theFirst Is Nothing Then theFirst = theItem
      Dim theHeight As Integer = theItem.GetPreferredSize(Size.Empty).Height
      If theItem.Height <> theHeight Then theItem.Height = theHeight
      Dim theMargin As New Padding(theItem.Margin.Left, theFirst.Margin.Top - theLift, theItem.Margin.Right, theFirst.Margin.Bottom + theLift)
      If theItem.Margin <> theMargin Then theItem.Margin = theMargin
      theLift += theFirst.Margin.Vertical + theHeight
    Next
  End Sub

End Module
