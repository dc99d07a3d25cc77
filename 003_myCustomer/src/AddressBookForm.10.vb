' Handles the address book window's menu commands. These open the network client and properties
' windows, restore backup files into a database folder, show and fill the postal-code database,
' reopen recent files, quit, and switch the metrics list on and off for the selected tab. The
' dialog handlers set the shared StopTimer flag while they run and clear it in a Finally block, so
' the flag is reset even when an exception escapes. Every handler catches its exceptions and
' passes them to ErrorListMgnt.AddError as a context text and the exception message joined by "|".
' The metrics-list Click handler flips the menu item's checked state, which drives the
' CheckStateChanged handler. Both use the SetIcon*Split helpers to keep toolbar images in line
' with splitter state, and the Click handler then saves the result through
' SaveDisplayMetricsPrefs.
Imports System.IO
Imports LibraryGlobal
Imports LibraryGlobal.LogEventManagement

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Search Network 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BaseMenuItemSearchNetwork_Click(sender As Object, e As EventArgs) Handles BaseMenuItemSearchNetwork.Click

        ' StopTimer is raised only while the network window is built and shown. Show is modeless
        ' and returns at once, so the Finally block clears the flag as soon as the window is open,
        ' not when it closes.
        Try
            ' Check timer 
            StopTimer = True

            ' View the network
            Dim theForm As New AddressBookClient(DocumentsMainDir, LogActivity, False)
            ' The client window gets the current address book object before it is displayed, so it
            ' works on the same data as this form.
            If theForm IsNot Nothing Then

                'On set the network address
                theForm.CurrentAddressBook = TheAddressBook

                'Default help page
                Dim helpFilename As String = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL, Nothing) & "/ContactManager/network-EN.html"
                ' The help URL is built from the ProjectURL message. The English page is the
                ' default, and when isFrenchLanguage is true the page name without the "-EN" part
                ' is used instead.
                If LanguageMgnt.isFrenchLanguage(False) Then
                    helpFilename = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL, Nothing) & "/ContactManager/network.html"
                End If

                'Check if help trouble page exists
                If Len(helpFilename) > 0 Then
                    ' The help button carries the URL in its Tag and is made visible only when a
                    ' URL was built.
                    theForm.ButtonHelp.Tag = helpFilename
                    theForm.ButtonHelp.Visible = True
                End If

                ' Display message
                theForm.TopMost = True
                ' TopMost keeps the modeless network window above other windows while the user
                ' goes on working in this form.
                theForm.Show()

            End If

        Catch ex As Exception
            ' Any failure while creating or showing the network window is logged here instead of
            ' reaching the WinForms message loop.
            ErrorListMgnt.AddError("AddressBookDlg- searching network value dialog operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally

            ' Reactivate timer
            StopTimer = False

        End Try

    End Sub

    ''' <summary>
    '''' Open properties window menu
    ''' </summary>
    Private Sub PropertiesMenuItem_Click(sender As Object, e As EventArgs) Handles BaseMenuItemProperties.Click

        Try

            ' DisplayProperties runs inside Try, so a failure while opening the properties window
            ' is logged rather than propagated.
            DisplayProperties()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- loading properties window operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Restore the database contact
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BaseMenuItemRestaure_Click(sender As Object, e As EventArgs) Handles BaseMenuItemRestaure.Click

        ' Initialize
        Dim theWindowRestore As AddressBookRestore = Nothing

        ' The restore dialog is created inside Try so the outer Finally can dispose it and clear
        ' StopTimer in every outcome, including when its constructor throws.
        Try

            ' Check timer 
            StopTimer = True

            ' Check and display
            theWindowRestore = New AddressBookRestore(DocumentsMainDir, TheFormName, LogActivity, False)
            ' The restore dialog receives the documents folder and this form's name.
            If theWindowRestore IsNot Nothing Then

                ' Trace
                LogIt("Ask to display restore dialog...", False)

                ' Initialize help
                Dim helpFilename As String = Nothing
                ' Only a French help page is set here. For other languages helpFilename stays
                ' Nothing, Len(Nothing) is 0 in Visual Basic, and so the help button stays hidden.
                If LanguageMgnt.isFrenchLanguage(False) = True Then
                    helpFilename = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL, Nothing) & "/ContactManager/restore.html#restore"
                End If

                ' Check if help trouble page exists
                If Len(helpFilename) > 0 Then
                    theWindowRestore.ButtonHelp.Tag = helpFilename
                    theWindowRestore.ButtonHelp.Visible = True
                End If

                ' Display
                If theWindowRestore.ShowDialog() = DialogResult.OK Then

                    ' Set the database directory to restore date
                    Dim bCloseAtTheEnd As Boolean = False
                    ' The chosen restore folder and the status-bar folder both pass through
                    ' CheckPath with the same arguments, so the equality test below compares paths
                    ' normalized in the same way.
                    Dim IDbToRestore As String = FileSystemLib.CheckPath(theWindowRestore.FolderDbText.Text, False, Nothing)

                    ' Trace 
                    LogIt("Ask to restore data to: " & IDbToRestore, False)

                    ' Check if selected path is equal to application directory
                    If IDbToRestore = FileSystemLib.CheckPath(LabelStatusDir.Text, False, Nothing) Then

                        ' Trace 
                        LogIt("Close current database before to restore it...", False)

                        ' Close application current database file
                        bCloseAtTheEnd = True
                        ' When the restore targets the folder that is currently open, the database
                        ' is closed first so its files can be replaced. bCloseAtTheEnd records
                        ' that it must be reopened afterwards.
                        CloseDataBase()
                    End If

                    ' The inner Finally reopens the database from IDbToRestore whether the copy
                    ' loop finishes or throws. Any exception still reaches the outer Catch after
                    ' the reopen. Only list items that are checked and whose Tag holds the path of
                    ' an existing file are restored; all others are skipped silently.
                    Try
                    ' Restore checked file
                    For Each theItem As ListViewItem In theWindowRestore.ListViewRestore.Items

                        ' Check if item is checked and if file is assignaed
                        If theItem.Checked AndAlso theItem.Tag IsNot Nothing Then

                            ' Initialize
                            Dim theSourceFilename As String = theItem.Tag.ToString()

                            ' Check of backup file exists
                            If IO.File.Exists(theSourceFilename) = True Then

                                ' trace
                                LogIt("Restore data from: " & theSourceFilename, False)

                                ' Retrieve base name
                                Dim theWordToRemove() As String = Split(Path.GetFileNameWithoutExtension(theSourceFilename), "_")
                                ' The backup's file name without extension is split on "_". If
                                ' there are at least three parts and the third is "sav", the
                                ' second part is the base. Otherwise, if there are at least two
                                ' parts and the second is "bak", the first part is the base. Both
                                ' tests ignore case. For example, "x_Contact_SAV" gives Contact,
                                ' "Invoice_bak" gives Invoice, and a plain "Contact" leaves
                                ' Nothing.
                                Dim theBaseName As String = Nothing
                                If theWordToRemove.Length > 2 AndAlso theWordToRemove(2).ToUpper = "sav".ToUpper Then
                                    theBaseName = theWordToRemove(1)
                                ElseIf theWordToRemove.Length > 1 AndAlso theWordToRemove(1).ToUpper = "bak".ToUpper Then
                                    theBaseName = theWordToRemove(0)
                                End If
                                ' If() turns a Nothing base into an empty string so ToUpper cannot
                                ' throw. An empty name then matches no case and reaches Continue
                                ' For.
                                Dim theTempFilename As String = If(theBaseName, "").ToUpper()

                                'Check if it is assigned
                                If theTempFilename = "AddressBook".ToUpper Then

                                    ' Each recognised base name maps to one fixed data file name
                                    ' in the destination folder. Both sides are upper-cased, so
                                    ' matching ignores case.
                                    theBaseName = "AddressBook.xml"

                                ElseIf theTempFilename = "Contact".ToUpper Then

                                    theBaseName = "Contact.xml"

                                ElseIf theTempFilename = "Company".ToUpper Then

                                    theBaseName = "Company.xml"

                                ElseIf theTempFilename = "Invoice".ToUpper Then

                                    theBaseName = "Invoice.xml"

                                ElseIf theTempFilename = "Prospect".ToUpper Then

                                    theBaseName = "Prospect.xml"


                                ElseIf theTempFilename = "Product".ToUpper Then

                                    theBaseName = "Product.xml"

                                Else
                                    ' Files whose base name is not one of the six known names are
                                    ' skipped without a log entry, so the loop writes only those
                                    ' six data files.
                                    Continue For
                                End If

                                ' Rename destination
                                FileSystemLib.RenameFileExtension(IDbToRestore & theBaseName, "old")

                                ' Copy backup file
                                LogIt("Copie this file from backup dir: " & theSourceFilename, False)
                                LogIt("Destination of backup file: " & IDbToRestore & theBaseName, False)
                                ' The destination is built by appending the data file name to the
                                ' checked folder path, with no separator added. The file at that
                                ' path is passed to RenameFileExtension with "old" just before
                                ' FileCopy writes the backup to the same path.
                                FileCopy(theSourceFilename, IDbToRestore & theBaseName)

                            End If
                        End If
                    Next

                    ' Notice 
                    DialogMgnt.DialogMessage(LanguageMgnt.GetFormMessage(theWindowRestore.Name, 6, Nothing, False), Nothing)

                    Finally
                    ' Check re-open at the end
                    If bCloseAtTheEnd Then
                        ' Reopen database
                        OpenDataBase(IDbToRestore, False)
                    End If
                    End Try
                End If
            End If

        Catch ex As Exception
            ' Failures in the dialog, in closing, or in copying are all logged here. If the
            ' database was closed, it has already been reopened by the inner Finally.
            ErrorListMgnt.AddError("AddressBookDlg- restoring database operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally

            ' Free window memory
            If theWindowRestore IsNot Nothing Then
                ' ShowDialog does not dispose a form when it closes, so the restore window is
                ' disposed here whether the restore ran, was cancelled or failed.
                theWindowRestore.Dispose()
            End If
            theWindowRestore = Nothing

            ' Unlock timer
            StopTimer = False

        End Try

    End Sub

    ''' <summary>
    ''' postal code data base
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BaseMenuItemZipCod_Click(sender As Object, e As EventArgs) Handles BaseMenuItemZipCod.Click

        ' The busy state and StopTimer are set together and both cleared in Finally, so an
        ' exception while reading postal codes cannot leave the form marked busy.
        Try
            'Add busy state
            BusyMgnt.Busy(Nothing, False, False)

            ' Check timer 
            StopTimer = True

            ' With an address book open, the postal-code database is created and read once, then
            ' kept in TheAddressBook.thePostalCode, so later clicks only call Display on the
            ' stored object.
            If TheAddressBook IsNot Nothing Then

                ' Check if it was already loaded Or not
                If TheAddressBook.thePostalCode Is Nothing Then

                    ' No, Create the new data contact database
                    TheAddressBook.thePostalCode = New ZipCodeMgnt.ClassZipCodeDB(ZipCodeMgnt.GetDefaultZipCodeFile(DocumentsMainDir), Nothing, LogActivity)
                    If TheAddressBook.thePostalCode IsNot Nothing Then

                        ' Se if you have to display 
                        TheAddressBook.thePostalCode.Read(Nothing, Nothing, False)

                    End If
                End If
                If TheAddressBook.thePostalCode IsNot Nothing Then

                    ' Display
                    TheAddressBook.thePostalCode.Display(False, Nothing)
                End If

            Else

                ' Without an address book there is nowhere to keep the object. A temporary
                ' instance is created from the default file, read, displayed and then released.
                ' Nothing happens when the default file path is empty.
                If Len(ZipCodeMgnt.GetDefaultZipCodeFile(DocumentsMainDir)) > 0 Then
                    ' Create the new data contact database
                    Dim theContactDB As New ZipCodeMgnt.ClassZipCodeDB(ZipCodeMgnt.GetDefaultZipCodeFile(DocumentsMainDir), Nothing, LogActivity)
                    If theContactDB IsNot Nothing Then

                        ' Se if you have to display 
                        theContactDB.Read(Nothing, Nothing, False)
                        theContactDB.Display(False, Nothing)
                    End If
                    theContactDB = Nothing
                End If
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- loading postal code window operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally

            ' Unlock timer
            StopTimer = False

            'Remove busy state
            BusyMgnt.NotBusy(False, False)

        End Try

    End Sub

    ''' <summary>
    ''' Initialize postal code
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BaseMenuItemZipCodUpdate_Click(sender As Object, e As EventArgs) Handles BaseMenuItemZipCodUpdate.Click

        Try
            'Add busy state
            BusyMgnt.Busy(Nothing, False, False)

            ' Check timer 
            StopTimer = True

            ' This uses the same create-and-read-once step as the postal-code viewer above, so
            ' both menu items share one postal-code object per address book.
            If TheAddressBook IsNot Nothing Then

                ' Check if it was already loaded Or not
                If TheAddressBook.thePostalCode Is Nothing Then

                    ' No, Create the new data contact database
                    TheAddressBook.thePostalCode = New ZipCodeMgnt.ClassZipCodeDB(ZipCodeMgnt.GetDefaultZipCodeFile(DocumentsMainDir), Nothing, LogActivity)
                    If TheAddressBook.thePostalCode IsNot Nothing Then

                        ' Se if you have to display 
                        TheAddressBook.thePostalCode.Read(Nothing, Nothing, False)

                    End If
                End If
                If TheAddressBook.thePostalCode IsNot Nothing Then

                    ' Retrieve kind of table
                    Select Case TabDatabase.SelectedTab.Name
                        ' Exit Sub inside Try still runs Finally, so StopTimer and the busy state
                        ' are cleared when the selected tab's data set has not been loaded.
                        Case TabPageContact.Name
                            If TheAddressBook.theContacts Is Nothing Then Exit Sub
                        Case TabPageCompany.Name
                            If TheAddressBook.theCompanies Is Nothing Then Exit Sub
                    End Select

                    ' Initialize contact zipcode from contact database
                    If DialogMgnt.DialogYesNo(TabDatabase.SelectedTab.Text & vbCrLf & vbCrLf &
                                  LanguageMgnt.GetFormMessage(TheFormName, 18, Nothing, False) & vbCrLf &
                                  LanguageMgnt.GetFormMessage(TheFormName, 19, Nothing, False), Nothing, MsgBoxStyle.YesNoCancel) = vbYes Then

                        ' Add busy
                        BusyMgnt.Busy(Nothing, False, False)

                        'Initialization
                        Dim theDataTable As New DataTable
                        ' This point is reached only when the user answers Yes; No and Cancel both
                        ' skip the update. iCounter starts at 0 and is given to SetIt together
                        ' with the zip-code table taken from the selected tab's data set.
                        Dim iCounter As Integer = 0

                        ' Retrieve the type of database
                        Select Case TabDatabase.SelectedTab.Name
                            ' Only the Contact and Company tabs have a case here. On any other tab
                            ' no table is read, iCounter stays 0 and no notice is shown.
                            Case TabPageContact.Name

                                ' Retrieve data 
                                If TheAddressBook.theContacts.GetTableZipCod(theDataTable) Then

                                    ' Display
                                    If TheAddressBook.thePostalCode.SetIt(theDataTable, True, iCounter) = False Then
                                        ' When SetIt reports failure, the counter value is logged
                                        ' and then reset to 0 so the success notice is suppressed.
                                        ' For example, False with iCounter 7 logs "...contact DB:
                                        ' 7" and shows nothing, while True with 7 shows the
                                        ' message text followed by 7.
                                        LogIt("Unable to update zipcode data from contact DB: " & iCounter, False)
                                        iCounter = 0
                                    End If

                                End If

                            Case TabPageCompany.Name

                                ' Retrieve data 
                                If TheAddressBook.theCompanies.GetTableZipCod(theDataTable) Then

                                    ' Display
                                    If TheAddressBook.thePostalCode.SetIt(theDataTable, True, iCounter) = False Then
                                        LogIt("Unable to update zipcode data from company DB: " & iCounter, False)
                                        ' Same failure handling as the contact case: the value is
                                        ' logged, then zeroed so no notice follows.
                                        iCounter = 0
                                    End If
                                End If
                        End Select

                        ' Display information that has been found
                        If iCounter > 0 Then

                            ' Notice 
                            DialogMgnt.DialogMessage(LanguageMgnt.GetFormMessage(TheFormName, 20, Nothing, False) & iCounter, Nothing)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors from reading the tables or from SetIt are logged here. Finally still clears
            ' StopTimer and the busy state.
            ErrorListMgnt.AddError("AddressBookDlg- initializing postal code operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        Finally

            ' Unlock timer
            StopTimer = False

            'Remove busy state
            BusyMgnt.NotBusy(False, False)

        End Try


    End Sub

    ''' <summary>
    ''' File recent 1
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FileMenuRecentFile1_Click(sender As Object, e As EventArgs) Handles FileMenuRecentFile1.Click
        ' Each recent-file item passes its own caption text as the database path to
        ' OpenDataBaseRecent. The five handlers differ only in the item they read and the number
        ' appended to the error text.
        Try
            OpenDataBaseRecent(FileMenuRecentFile1.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening recent database operation failed: 1|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' File recent 2
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FileMenuRecentFile2_Click(sender As Object, e As EventArgs) Handles FileMenuRecentFile2.Click
        Try
            ' The second recent-file slot uses its caption as the path, like the first.
            OpenDataBaseRecent(FileMenuRecentFile2.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening recent database operation failed: 2|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' File recent 3
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FileMenuRecentFile3_Click(sender As Object, e As EventArgs) Handles FileMenuRecentFile3.Click
        Try
            ' The third recent-file slot uses its caption as the path.
            OpenDataBaseRecent(FileMenuRecentFile3.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening recent database operation failed: 3|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' File recent 4
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FileMenuRecentFile4_Click(sender As Object, e As EventArgs) Handles FileMenuRecentFile4.Click
        Try
            ' The fourth recent-file slot uses its caption as the path.
            OpenDataBaseRecent(FileMenuRecentFile4.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening recent database operation failed: 4|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' File recent 5
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FileMenuRecentFile5_Click(sender As Object, e As EventArgs) Handles FileMenuRecentFile5.Click
        Try
            ' The fifth recent-file slot uses its caption as the path.
            OpenDataBaseRecent(FileMenuRecentFile5.Text)
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening recent database operation failed: 5|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Close menu 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BaseMenuItemQuit_Click(sender As Object, e As EventArgs) Handles BaseMenuItemQuit.Click

        Try
            ' The Quit item closes the address book window through CloseAddressBookDialog. The
            ' Exit item below goes through ExitProgram instead.
            CloseAddressBookDialog()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- closing database window operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Exit program menu 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BaseMenuItemExit_Click(sender As Object, e As EventArgs) Handles BaseMenuItemExit.Click

        ' ExitProgram is wrapped so a failure while shutting down is logged instead of raised.
        Try
            ' Close 
            ExitProgram()
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- exiting program from menu operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Save Display metrics position
    ''' </summary>
    Private Sub SaveDisplayMetricsPrefs()

        ' Preference keys join the menu item's Name with the selected tab's Name. Each tab
        ' therefore stores its own metrics-list and graph-overview visibility under the "Global"
        ' section.
        Try
            ' Save position 
            PreferencesMgnt.SetPreferences(DisplayMenuMetricsList.Name & TabDatabase.SelectedTab.Name, DisplayMenuMetricsList.Checked, "Global")
            PreferencesMgnt.SetPreferences(DisplayMenuGraphOverview.Name & TabDatabase.SelectedTab.Name, DisplayMenuGraphOverview.Checked, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- saving contact metrics aera position operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Set the  Split image
    ''' </summary>
    Private Sub SetIconContactSplit()

        ' The toolbar image follows the panel state: SplitRight while Panel1 is collapsed and
        ' SplitLeft while it is shown. It is recomputed after every change to that panel.
        Try

            ' Set it again
            If SplitContainerContact.Panel1Collapsed Then

                'restore it
                ToolContactSplit.Image = My.Resources.SplitRight

            Else

                'Hide it
                ToolContactSplit.Image = My.Resources.SplitLeft

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Contact icon split operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Set the  Split image
    ''' </summary>
    Private Sub SetIconCompanySplit()

        ' Same image rule as the contact splitter, applied to the company splitter and toolbar
        ' button.
        Try

            ' Set it again
            If SplitContainerCompany.Panel1Collapsed Then

                'restore it
                ToolCompanySplit.Image = My.Resources.SplitRight

            Else

                'Hide it
                ToolCompanySplit.Image = My.Resources.SplitLeft

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Company icon split operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Set the  Split image
    ''' </summary>
    Private Sub SetIconInvoiceSplit()

        ' Same image rule, applied to the invoice splitter and toolbar button.
        Try

            ' Set it again
            If SplitContainerInvoice.Panel1Collapsed Then

                'restore it
                ToolInvoiceSplit.Image = My.Resources.SplitRight

            Else

                'Hide it
                ToolInvoiceSplit.Image = My.Resources.SplitLeft

            End If


        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Invoice icon split operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Set the  Split image
    ''' </summary>
    Private Sub SetIconProspectSplit()

        ' Same image rule, applied to the prospect splitter and toolbar button.
        Try

            ' Set it again
            If SplitContainerProspect.Panel1Collapsed Then

                'restore it
                ToolProspectSplit.Image = My.Resources.SplitRight

            Else

                'Hide it
                ToolProspectSplit.Image = My.Resources.SplitLeft

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Prospect icon split operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Set the  Split image
    ''' </summary>
    Private Sub SetIconProductSplit()

        ' Same image rule, applied to the product splitter and toolbar button.
        Try

            ' Set it again
            If SplitContainerProduct.Panel1Collapsed Then

                'restore it
                ToolProductSplit.Image = My.Resources.SplitRight

            Else

                'Hide it
                ToolProductSplit.Image = My.Resources.SplitLeft

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Product icon split operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Check if the metrics are hidden
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DisplayMenuMetricsList_CheckStateChanged(sender As Object, e As EventArgs) Handles DisplayMenuMetricsList.CheckStateChanged

        Dim bCheck As Boolean = True

        Try

            ' When there are no tab pages nothing is toggled. A missing selection is replaced by
            ' the page at index 1 before the tab name is read.
            If TabDatabase.TabPages.Count <= 0 Then Exit Sub
            If TabDatabase.SelectedTab Is Nothing Then TabDatabase.SelectedTab = TabDatabase.TabPages.Item(1)

            ' Retrieve table type
            Select Case TabDatabase.SelectedTab.Name

                ' For the selected tab, a checked item opens Panel1 of that tab's metric splitter
                ' and an unchecked item collapses it. The outer splitter's icon is then refreshed.
                ' Setting Checked in the Click handler raises this event when the value changes,
                ' so this handler follows every toggle made there.
                Case TabPageContact.Name

                    Select Case DisplayMenuMetricsList.Checked

                        Case True

                            'restore it
                            If bCheck = True Then SplitContainerContactMetric.Panel1Collapsed = False

                        Case Else

                            ' Remove
                            SplitContainerContactMetric.Panel1Collapsed = True

                    End Select

                    ' Set image 
                    SetIconContactSplit()

                ' Same checked-to-panel rule for the company metric splitter.
                Case TabPageCompany.Name

                    Select Case DisplayMenuMetricsList.Checked

                        Case True

                            'restore it
                            If bCheck = True Then SplitContainerCompanyMetric.Panel1Collapsed = False

                        Case Else

                            ' Remove
                            SplitContainerCompanyMetric.Panel1Collapsed = True

                    End Select

                    ' Set image 
                    SetIconCompanySplit()

                ' Same checked-to-panel rule for the invoice metric splitter.
                Case TabPageInvoice.Name

                    Select Case DisplayMenuMetricsList.Checked

                        Case True

                            'restore it
                            If bCheck = True Then SplitContainerInvoiceMetric.Panel1Collapsed = False

                        Case Else

                            ' Remove
                            SplitContainerInvoiceMetric.Panel1Collapsed = True

                    End Select

                    ' Set image 
                    SetIconInvoiceSplit()

                ' Same checked-to-panel rule for the prospect metric splitter.
                Case TabPageProspect.Name

                    Select Case DisplayMenuMetricsList.Checked

                        Case True

                            'restore it
                            If bCheck = True Then SplitContainerProspectMetric.Panel1Collapsed = False

                        Case Else

                            ' Remove
                            SplitContainerProspectMetric.Panel1Collapsed = True

                    End Select

                    ' Set image 
                    SetIconProspectSplit()

                ' Same checked-to-panel rule for the product metric splitter.
                Case TabPageProduct.Name

                    Select Case DisplayMenuMetricsList.Checked

                        Case True

                            'restore it
                            If bCheck = True Then SplitContainerProductMetric.Panel1Collapsed = False

                        Case Else

                            ' Remove
                            SplitContainerProductMetric.Panel1Collapsed = True

                    End Select

                    ' Set image 
                    SetIconProductSplit()

            End Select

        Catch ex As Exception
            ' The log text includes the selected tab's name, or an empty string when no tab is
            ' selected, so the message itself cannot throw.
            ErrorListMgnt.AddError("AddressBookDlg- setting Check metrics list operation failed: " & If(TabDatabase.SelectedTab IsNot Nothing, TabDatabase.SelectedTab.Name, "") & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Hide or Display metrics list
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DisplayMenuMetricsList_Click(sender As Object, e As EventArgs) Handles DisplayMenuMetricsList.Click

        Try

            ' Same guard and default selection as the CheckStateChanged handler, applied before
            ' the tab name is logged.
            If TabDatabase.TabPages.Count <= 0 Then Exit Sub
            If TabDatabase.SelectedTab Is Nothing Then TabDatabase.SelectedTab = TabDatabase.TabPages.Item(1)

            ' Trace
            LogIt("Display Metrics List: " & TabDatabase.SelectedTab.Name, False)

            ' Retrieve kind of table
            Select Case TabDatabase.SelectedTab.Name

                ' When the metric splitter's Panel2 is visible, the outer Panel1 is forced open
                ' and the checked state is flipped. Panel2 is then collapsed unless the graph
                ' overview item is checked. Otherwise the outer Panel1 is toggled and Checked is
                ' copied from its new visibility. For example, with the outer Panel1 and Panel2
                ' both collapsed, Panel1 opens, Checked becomes True, and CheckStateChanged opens
                ' the metric Panel1 and sets the SplitLeft image.
                Case TabPageContact.Name

                    ' Check if it is masked
                    If Not SplitContainerContactMetric.Panel2Collapsed Then

                        ' Restore 
                        SplitContainerContact.Panel1Collapsed = False
                        DisplayMenuMetricsList.Checked = Not DisplayMenuMetricsList.Checked

                        ' Check if graph is displaying
                        If Not DisplayMenuGraphOverview.Checked Then SplitContainerContactMetric.Panel2Collapsed = True

                    Else

                        ' Hide or restore
                        SplitContainerContact.Panel1Collapsed = Not SplitContainerContact.Panel1Collapsed
                        DisplayMenuMetricsList.Checked = Not SplitContainerContact.Panel1Collapsed

                    End If


                ' Same two branches for the company splitters.
                Case TabPageCompany.Name

                    ' Check if it is masked
                    If Not SplitContainerCompanyMetric.Panel2Collapsed Then

                        ' Restore 
                        SplitContainerCompany.Panel1Collapsed = False
                        DisplayMenuMetricsList.Checked = Not DisplayMenuMetricsList.Checked

                        ' Check if graph is displaying
                        If Not DisplayMenuGraphOverview.Checked Then SplitContainerCompanyMetric.Panel2Collapsed = True

                    Else

                        ' Hide or restore
                        SplitContainerCompany.Panel1Collapsed = Not SplitContainerCompany.Panel1Collapsed
                        DisplayMenuMetricsList.Checked = Not SplitContainerCompany.Panel1Collapsed

                    End If

                ' Same two branches for the invoice splitters.
                Case TabPageInvoice.Name

                    ' Check if it is masked
                    If Not SplitContainerInvoiceMetric.Panel2Collapsed Then

                        ' Restore 
                        SplitContainerInvoice.Panel1Collapsed = False
                        DisplayMenuMetricsList.Checked = Not DisplayMenuMetricsList.Checked

                        ' Check if graph is displaying
                        If Not DisplayMenuGraphOverview.Checked Then SplitContainerInvoiceMetric.Panel2Collapsed = True

                    Else

                        ' Hide or restore
                        SplitContainerInvoice.Panel1Collapsed = Not SplitContainerInvoice.Panel1Collapsed
                        DisplayMenuMetricsList.Checked = Not SplitContainerInvoice.Panel1Collapsed

                    End If

                ' Same two branches for the prospect splitters.
                Case TabPageProspect.Name

                    ' Check if it is masked
                    If Not SplitContainerProspectMetric.Panel2Collapsed Then

                        ' Restore 
                        SplitContainerProspect.Panel1Collapsed = False
                        DisplayMenuMetricsList.Checked = Not DisplayMenuMetricsList.Checked

                        ' Check if graph is displaying
                        If Not DisplayMenuGraphOverview.Checked Then SplitContainerProspectMetric.Panel2Collapsed = True

                    Else

                        ' Hide or restore
                        SplitContainerProspect.Panel1Collapsed = Not SplitContainerProspect.Panel1Collapsed
                        DisplayMenuMetricsList.Checked = Not SplitContainerProspect.Panel1Collapsed

                    End If

                ' Same two branches for the product splitters.
                Case TabPageProduct.Name

                    ' Check if it is masked
                    If Not SplitContainerProductMetric.Panel2Collapsed Then

                        ' Restore 
                        SplitContainerProduct.Panel1Collapsed = False
                        DisplayMenuMetricsList.Checked = Not DisplayMenuMetricsList.Checked

                        ' Check if graph is displaying
                        If Not DisplayMenuGraphOverview.Checked Then SplitContainerProductMetric.Panel2Collapsed = True

                    Else

                        ' Hide or restore
                        SplitContainerProduct.Panel1Collapsed = Not SplitContainerProduct.Panel1Collapsed
                        ' After whichever branch ran, SaveDisplayMetricsPrefs stores the new
                        ' checked states under keys for the selected tab.
                        DisplayMenuMetricsList.Checked = Not SplitContainerProduct.Panel1Collapsed

                    End If

            End Select

            ' Save 
            SaveDisplayMetricsPrefs()

        Catch ex As Exception
            ' The tab name is added to the error text only when a tab is selected.
            ErrorListMgnt.AddError("AddressBookDlg- hiding or showing metrics list operation failed: " & If(TabDatabase.SelectedTab IsNot Nothing, TabDatabase.SelectedTab.Name, "") & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

End Class
