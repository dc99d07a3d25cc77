' Menu handlers of the address book form that import data into, export data from, and search the
' collection shown on the selected tab (contacts, companies, invoices, prospects or products).
' Most handlers follow one pattern: raise StopTimer and the busy state, check that TheAddressBook
' and the collection for the tab exist, run a dialog to collect parameters, call the collection's
' own import or export routine, then rebuild that tab's table and redisplay it. Every Finally
' block clears StopTimer and, where the handler set it, calls NotBusy, so early Returns also
' restore the form. The Outlook and old-release XML imports also raise LOADING_DATABASE while they
' apply categories and rebuild the company table and then the contact table.
#Region "Imports"

Imports LibraryGlobal
Imports LibraryTool

#End Region ' Imports

Partial Public Class AddressBookForm
	Inherits Form

#Region "Fields"

#End Region ' Fields


#Region "Form Event"

#Region "Import"

	''' <summary>
	''' Handles the Click event of the BaseMenuItemImportCSVorTSV control.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
	Private Sub BaseMenuItemImportCSVorTSV_Click _
	 (ByVal sender As Object, ByVal e As EventArgs) _
	 Handles BaseMenuItemImportCSVorTSV.Click

		' Declared outside the Try so the Finally block can dispose or clear them whichever path
		' leaves the method, including the early Returns.
		Dim theImportDlg As ImportMgnt.ImportCSVMgnt = Nothing
		Dim theImportingDatas As DataGridView = Nothing
		Dim theColumns As Collection = Nothing

		Try
			' Puts the form in its busy state before any dialog opens; the NotBusy call in Finally
			' is its counterpart.
			BusyMgnt.Busy(Nothing, False)
			' Holds the form's timer off for the whole import; Finally sets it back to False on
			' every exit.
			StopTimer = True

			' With no database loaded the import stops here after logging; Finally still restores
			' the timer and busy state.
			If (TheAddressBook Is Nothing) Then
				LogIt("Unable to import data. Please create a new Database before.", False)
				Return
			End If

			' initialize the field dict
			Dim listContact As Dictionary(Of Integer, String) = GetImportExportHeaders()
			' The integer-to-name header map from GetImportExportHeaders is handed to the import
			' dialog along with the form's activity log.
			theImportDlg = New ImportMgnt.ImportCSVMgnt(listContact, LogActivity)
			If theImportDlg Is Nothing Then Return

			' define columns to display
			Dim helpLink As String = Nothing
			' This grid is never placed on the form; it serves as the container the dialog fills
			' with parsed rows, and Finally disposes it.
			theImportingDatas = New DataGridView
			theColumns = New Collection
			If (theColumns Is Nothing) Or (theImportingDatas Is Nothing) Then
				ErrorListMgnt.AddError("AddressBookDlg- allocating object operation failed.", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
				Return
			End If

			' depend on type of tab
			Select Case TabDatabase.SelectedTab.Name

				' Each supported tab first requires its collection to exist, then adds one
				' localized label to theColumns for the dialog. Tabs other than Contact, Company
				' and Product match no Case, so the dialog receives an empty column collection.
				Case TabPageContact.Name
					If TheAddressBook.theContacts Is Nothing Then
						LogIt("unable to import data to empty Contact database.", False)
						Return
					End If
					theColumns.Add(LanguageMgnt.GetClassLabel("Contact", 4, Nothing, False),
									Nothing, Nothing, Nothing)

				Case TabPageCompany.Name
					If TheAddressBook.theCompanies Is Nothing Then
						LogIt("unable to import data to empty Company database.", False)
						Return
					End If
					theColumns.Add(LanguageMgnt.GetClassLabel("Company", 2, Nothing, False),
									Nothing, Nothing, Nothing)

				Case TabPageProduct.Name
					If TheAddressBook.theProducts Is Nothing Then
						LogIt("unable to import data to empty Product database.", False)
						Return
					End If
					theColumns.Add(LanguageMgnt.GetClassLabel("Product", 2, Nothing, False),
									Nothing, Nothing, Nothing)

			End Select

			' adjust it for French
			If LanguageMgnt.isFrenchLanguage(False) Then
				' helpLink stays Nothing unless the interface language is French; in that case it
				' is built from a localized project address message plus a fixed page path.
				helpLink = "https://" & LanguageMgnt.GetMessage(eMsg.ProjectURL, Nothing) & "/ContactManager/importCSV.html"
			End If

			' show the dialog to get parameters
			If Not theImportDlg.Display(theImportingDatas, Nothing, theColumns, helpLink,
										TabDatabase.SelectedTab.Text.ToUpper) Then Return

			' Reached only when Display returned True; the grid's row count goes into the busy
			' text, so a dialog that parsed 120 rows shows "Import... 120".
			BusyMgnt.Busy("Import... " & theImportingDatas.RowCount, False)

			' Dispatches on the same tab name a second time. The table is rebuilt and the tab
			' redisplayed only when the collection's Import returns True, so a failed import
			' leaves the current view as it was.
			Select Case TabDatabase.SelectedTab.Name

				Case TabPageContact.Name
					If TheAddressBook.theContacts.Import(theImportingDatas) Then
						BusyMgnt.Busy(LanguageMgnt.GetMessage(43, Nothing) & "...", False)
						' The table is rebuilt from the updated collection before
						' DisplayContactTabAfterOpenDB shows it; the company and product branches
						' follow the same order.
						SetContactTable(False, Nothing, Nothing, True, False)

						DisplayContactTabAfterOpenDB()
					End If

				Case TabPageCompany.Name
					If TheAddressBook.theCompanies.Import(theImportingDatas) Then
						BusyMgnt.Busy(LanguageMgnt.GetMessage(44, Nothing) & "...", False)
						SetCompanyTable(False, Nothing, Nothing, True, False)

						DisplayCompanyTabAfterOpenDB()
					End If

				Case TabPageProduct.Name
					If TheAddressBook.theProducts.Import(theImportingDatas) Then
						BusyMgnt.Busy(LanguageMgnt.GetMessage(44, Nothing) & "...", False)
						SetProductTable(False, Nothing, Nothing, True, False)

						DisplayProductTabAfterOpenDB()
					End If

			End Select

		Catch ex As System.Exception
			' The "|" separates the summary from the exception text, the same layout every
			' AddError call in this form uses.
			ErrorListMgnt.AddError("AddressBookDlg- loading import window operation failed.|" _
									& ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)

		Finally
			BusyMgnt.Busy(Nothing, False)

			' Runs on every exit: the hidden grid is disposed, the column collection emptied and
			' the dialog reference dropped.
			If theImportingDatas IsNot Nothing Then
				theImportingDatas.Dispose()
				theImportingDatas = Nothing
			End If

			If (theColumns IsNot Nothing) Then
				theColumns.Clear()
				theColumns = Nothing
			End If
			theImportDlg = Nothing

			' The timer is released before NotBusy ends the busy state.
			StopTimer = False
			BusyMgnt.NotBusy(False)
		End Try

	End Sub

	''' <summary>
	''' Handles the Click event of the BaseMenuItemImportOutlook control.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
	Private Sub BaseMenuItemImportOutlook_Click _
	 (ByVal sender As Object, ByVal e As EventArgs) _
	 Handles BaseMenuItemImportOutlook.Click

		Try
			' Unlike the CSV and old-release imports, this handler does not check TheAddressBook
			' before passing it to the Outlook import.
			BusyMgnt.Busy(Nothing, False)
			StopTimer = True

			' import contact from Outlook
			Dim theListOfCategoriesForContact As List(Of String) = Nothing
			' Both category lists start as Nothing and are only read after DisplayOutlookImport
			' returns; a list still Nothing means no categories are applied for that kind.
			Dim theListOfCategoriesForCompanies As List(Of String) = Nothing
			' The refresh below runs only when DisplayOutlookImport returns True; on False control
			' goes straight to Finally and nothing is redrawn.
			If OutlookLib.DisplayOutlookImport(TheAddressBook,
												theListOfCategoriesForContact,
												theListOfCategoriesForCompanies, LogActivity) Then

				' LOADING_DATABASE stays raised while categories and tables are rebuilt; DoEvents
				' lets pending window messages run with the flag already set.
				LOADING_DATABASE = True
				Application.DoEvents()

				BusyMgnt.Busy(Nothing, False)

				' process categories
				If (theListOfCategoriesForCompanies IsNot Nothing) Then
					' Company categories are stored and their list refreshed before
					' SetCompanyTable, so the company table is built with them; the contact
					' categories follow the same order below.
					TheAddressBook.SetCategories("Company", theListOfCategoriesForCompanies)
					SetCompanyCategories()
				End If

				BusyMgnt.Busy(LanguageMgnt.GetMessage(44, Nothing) & "...", False)
				SetCompanyTable(False, Nothing, Nothing, True, False)

				' process categories
				If (theListOfCategoriesForContact IsNot Nothing) Then
					Me.TheAddressBook.SetCategories("Contact", theListOfCategoriesForContact)
					SetContactCategories()
				End If

				BusyMgnt.Busy(LanguageMgnt.GetMessage(43, Nothing) & "...", False)
				SetContactTable(False, Nothing, Nothing, True, False)

				' Cleared before DisplayContactTabAfterOpenDB, so the display step runs with the
				' loading flag down.
				LOADING_DATABASE = False
				DisplayContactTabAfterOpenDB()
			End If

		Catch ex As System.Exception
			ErrorListMgnt.AddError("AddressBookDlg- importing Outlook Contact operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)

		Finally
			StopTimer = False
			' Cleared again here so an exception during the refresh cannot leave the flag raised.
			LOADING_DATABASE = False
			BusyMgnt.NotBusy(False)

		End Try

	End Sub

	''' <summary>
	''' Handles the Click event of the BaseMenuItemImportCAM control.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
	Private Sub BaseMenuItemImportCAM_Click _
	 (ByVal sender As Object, ByVal e As EventArgs) Handles BaseMenuItemImportCAM.Click

		Try
			' No busy state is shown yet; it starts only after a file has been chosen.
			StopTimer = True
			If (TheAddressBook Is Nothing) Then
				ErrorListMgnt.AddError("Unable to import data.|Please create a new Database before.", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
				Return
			End If

			' A contact collection is required even though ImportV2 may also return company
			' categories.
			If (TheAddressBook.theContacts Is Nothing) Then
				ErrorListMgnt.AddError("Unable to import data.|Contact DB is null, please create it before.", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
				Return
			End If

			Dim oldXmlFilename As String = Nothing
			' Only the Contact tab opens the file dialog. On any other tab the error is logged and
			' oldXmlFilename stays Nothing, so the Len check below ends the handler.
			If TabDatabase.SelectedTab.Name = TabPageContact.Name Then
				' select person database file
				oldXmlFilename = DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(24, Nothing),
												"xml", "Import.xml", LanguageMgnt.GetMessage(10, Nothing),
												Me.DocumentsMainDir, False, False, True, True)
			Else
				ErrorListMgnt.AddError("old release import function is only authorized from Contact dabase only.", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)

			End If
			' Len of Nothing is 0 in VB, so both a cancelled file dialog and a non-contact tab
			' return here.
			If Len(oldXmlFilename) <= 0 Then
				Return
			End If

			' importing XML data from old CAM release
			BusyMgnt.Busy(LanguageMgnt.GetMessage(37, Nothing) & "..." & oldXmlFilename, False)

			' open XML old release file
			Dim theXmlImportFile As XmlDataMgnt.XmlMgnt = New XmlDataMgnt.XmlMgnt(oldXmlFilename, True, Nothing, "Root",
															False, Nothing, False, Nothing, True)
			' Guards the reader built from the chosen file, opened with "Root" as its root element
			' name.
			If (theXmlImportFile Is Nothing) Then
				ErrorListMgnt.AddError("Unable to import Xml old release data from selected file.|" & oldXmlFilename, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
				Return
			End If

			' import Xml data old release to manager
			Dim theListOfCategoriesForContact As List(Of String) = Nothing
			Dim theListOfCategoriesForCompanies As List(Of String) = Nothing
			' ImportV2 is expected to fill the two category lists. On False the error is recorded
			' and nothing is refreshed.
			If Not TheAddressBook.ImportV2(theXmlImportFile, theListOfCategoriesForContact,
											theListOfCategoriesForCompanies, True) Then

				ErrorListMgnt.AddError("Unable to import old release data to current database.", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
				Return
			End If

			' From here the refresh is the same as the Outlook import: flag raised, company
			' categories and table, contact categories and table, flag lowered, then the Contact
			' tab is shown.
			LOADING_DATABASE = True
			Application.DoEvents()

			BusyMgnt.Busy(Nothing, False)

			' process categories
			If (theListOfCategoriesForCompanies IsNot Nothing) Then
				TheAddressBook.SetCategories("Company", theListOfCategoriesForCompanies)
				SetCompanyCategories()
			End If

			BusyMgnt.Busy(LanguageMgnt.GetMessage(44, Nothing) & "...", False)
			SetCompanyTable(False, Nothing, Nothing, True, False)

			' process categories
			If (theListOfCategoriesForContact IsNot Nothing) Then
				TheAddressBook.SetCategories("Contact", theListOfCategoriesForContact)
				SetContactCategories()
			End If

			BusyMgnt.Busy(LanguageMgnt.GetMessage(43, Nothing) & "...", False)
			SetContactTable(False, Nothing, Nothing, True, False)

			LOADING_DATABASE = False
			DisplayContactTabAfterOpenDB()

		Catch ex As System.Exception
			' Finally lowers LOADING_DATABASE as well, in case the exception came during the
			' refresh.
			ErrorListMgnt.AddError("AddressBookDlg- importing XML CAM old release operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)

		Finally
			StopTimer = False
			LOADING_DATABASE = False
			BusyMgnt.NotBusy(False)

		End Try

	End Sub

	''' <summary>
	''' Handles the Click event of the BaseMenuItemImportXml control.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
	Private Sub BaseMenuItemImportXml_Click _
	 (ByVal sender As Object, ByVal e As EventArgs) Handles BaseMenuItemImportXml.Click

		Try
			BusyMgnt.Busy(Nothing, False)

			' stop update timer
			StopTimer = True

			' Without a database nothing is imported, but Finally still releases the timer and
			' busy state.
			If (TheAddressBook Is Nothing) Then
				LogIt("Unable to import data. Please create a new Database before.", False)
				Return
			End If

			' Five tabs share one pattern: log the request, require the collection, offer a file
			' named after the tab's tool label (a label reading X proposes X.xml), import the
			' nodes, save, rebuild the table and redisplay the tab. Other tabs do nothing.
			Select Case TabDatabase.SelectedTab.Name

				Case TabPageContact.Name
					LogIt("Ask to import Xml Contact content.", False)
					If TheAddressBook.theContacts IsNot Nothing Then
						Dim theXMLfile As String =
							DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(24, Nothing),
											"xml", ToolContactLabel.Text & ".xml",
											LanguageMgnt.GetMessage(10, Nothing), Nothing,
											False, False, True, True)

						' The chosen path goes into the busy text as is, including an empty path
						' from a cancelled dialog.
						BusyMgnt.Busy("Import : " & theXMLfile, False)
						If TheAddressBook.theContacts.ImportXmlNodes(theXMLfile,
																		True, Nothing) Then

							' SaveIt runs right after a successful ImportXmlNodes, so the imported
							' nodes are persisted before the table is rebuilt from the collection.
							TheAddressBook.theContacts.SaveIt(True, Nothing, False, False, False, Nothing)

							BusyMgnt.Busy(LanguageMgnt.GetMessage(43, Nothing) & "...", False)
							SetContactTable(False, Nothing, Nothing, True, False)

							DisplayContactTabAfterOpenDB()
						End If
					Else
						LogIt("unable to import Xml data to empty Contact database.", False)
					End If

				Case TabPageCompany.Name
					LogIt("Ask to import Xml Company content.", False)
					If TheAddressBook.theCompanies IsNot Nothing Then
						Dim theXMLfile As String =
							DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(24, Nothing),
											"xml", ToolCompanyLabel.Text & ".xml",
											LanguageMgnt.GetMessage(10, Nothing), Nothing,
											False, False, True, True)

						BusyMgnt.Busy("Import : " & theXMLfile, False)
						If TheAddressBook.theCompanies.ImportXmlNodes(theXMLfile,
																		True, Nothing) Then

							TheAddressBook.theCompanies.SaveIt(True, Nothing, False, False, False, Nothing)

							BusyMgnt.Busy(LanguageMgnt.GetMessage(44, Nothing) & "...", False)
							SetCompanyTable(False, Nothing, Nothing, True, False)

							' DoEvents lets queued UI messages from the table rebuild be processed
							' before the tab is displayed; the contact branch has no such call.
							Application.DoEvents()

							DisplayCompanyTabAfterOpenDB()
						End If
					Else
						LogIt("unable to import Xml data to empty Company database.", False)
					End If

				Case TabPageInvoice.Name
					LogIt("Ask to import Xml Invoice content.", False)
					If TheAddressBook.theBills IsNot Nothing Then
						Dim theXMLfile As String =
							DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(24, Nothing),
											"xml", ToolInvoiceLabel.Text & ".xml",
											LanguageMgnt.GetMessage(10, Nothing), Nothing,
											False, False, True, True)

						BusyMgnt.Busy("Import : " & theXMLfile, False)
						If TheAddressBook.theBills.ImportXmlNodes(theXMLfile,
																		True, Nothing) Then

							TheAddressBook.theBills.SaveIt(True, Nothing, False, False, False, Nothing)

							BusyMgnt.Busy(LanguageMgnt.GetMessage(78, Nothing) & "...", False)
							' SetInvoiceTable takes four arguments, one fewer than the contact,
							' company and product table builders.
							SetInvoiceTable(False, Nothing, Nothing, True)

							Application.DoEvents()

							DisplayInvoiceTabAfterOpenDB()
						End If
					Else
						LogIt("unable to import Xml data to empty Invoice database.", False)
					End If

				Case TabPageProspect.Name
					LogIt("Ask to import Xml Prospect content.", False)
					If TheAddressBook.theProspects IsNot Nothing Then
						Dim theXMLfile As String =
							DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(24, Nothing),
											"xml", ToolProspectLabel.Text & ".xml",
											LanguageMgnt.GetMessage(10, Nothing), Nothing,
											False, False, True, True)

						BusyMgnt.Busy("Import : " & theXMLfile, False)
						' The prospect collection's ImportXmlNodes is called with two arguments,
						' while the other collections get a third Nothing argument.
						If TheAddressBook.theProspects.ImportXmlNodes(theXMLfile, True) Then

							TheAddressBook.theProspects.SaveIt(True, Nothing, False, False, False, Nothing)

							BusyMgnt.Busy(LanguageMgnt.GetMessage(79, Nothing) & "...", False)
							SetProspectTable(False, Nothing, Nothing, True)

							Application.DoEvents()

							DisplayProspectTabAfterOpenDB()
						End If
					Else
						LogIt("unable to import Xml data to empty Prospect database.", False)
					End If

				Case TabPageProduct.Name
					LogIt("Ask to import Xml Product content.", False)
					If TheAddressBook.theProducts IsNot Nothing Then
						Dim theXMLfile As String =
							DialogMgnt.DialogFileOpen(LanguageMgnt.GetMessage(24, Nothing),
											"xml", ToolProductLabel.Text & ".xml",
											LanguageMgnt.GetMessage(10, Nothing), Nothing,
											False, False, True, True)

						BusyMgnt.Busy("Import : " & theXMLfile, False)
						If TheAddressBook.theProducts.ImportXmlNodes(theXMLfile, True, Nothing) Then

							' As in the other branches, the save and rebuild happen only when
							' ImportXmlNodes returns True.
							TheAddressBook.theProducts.SaveIt(True, Nothing, False, False, False, Nothing)

							BusyMgnt.Busy(LanguageMgnt.GetMessage(79, Nothing) & "...", False)
							SetProductTable(False, Nothing, Nothing, True, False)

							Application.DoEvents()

							DisplayProductTabAfterOpenDB()
						End If
					Else
						LogIt("unable to import Xml data to empty Product database.", False)
					End If
			End Select

		Catch ex As System.Exception
			ErrorListMgnt.AddError("AddressBookDlg- importing XML values operation failed.|" _
									& ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)

		Finally
			StopTimer = False
			BusyMgnt.NotBusy(False)

		End Try

	End Sub

#End Region ' Import

#Region "Export"

	''' <summary>
	''' Handles the Click event of the BaseMenuItemExportCSVorTSV control.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
	Private Sub BaseMenuItemExportCSVorTSV_Click _
	 (ByVal sender As Object, ByVal e As EventArgs) Handles BaseMenuItemExportCSVorTSV.Click

		' Set before the Try; the Finally block still lowers it on every exit.
		Me.StopTimer = True

		Dim exportDlgChoice As ExportMgnt.ExportDailogChoice = Nothing

		Dim titleToExport As String = Nothing
		' Allocated up front so both the category loop and the dialog always receive a list, even
		' when no Case matches.
		Dim listOfCategoriesToExport As List(Of String) = New List(Of String)

		Try
			BusyMgnt.Busy(Nothing, False)
			If (TheAddressBook Is Nothing) Then
				ErrorListMgnt.AddError("AddressBookDlg - Unable to export data. Please create a new Database before.", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
				Return
			End If

			exportDlgChoice = New ExportMgnt.ExportDailogChoice(Me.LogActivity)
			If exportDlgChoice Is Nothing Then
				ErrorListMgnt.AddError("AddressBookDlg - Unable to allocate new export Dialog.", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
				Return
			End If

			' Only the Contact and Company tabs are handled. On any other tab titleToExport stays
			' Nothing and the dialog opens with an empty category list.
			Select Case TabDatabase.SelectedTab.Name

				Case TabPageContact.Name
					titleToExport = Me.ToolContactLabel.Text
					If Me.TheAddressBook.theContacts Is Nothing Then
						ErrorListMgnt.AddError("AddressBookDlg - unable to export data from an empty Contact database.|" & titleToExport, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
						Return
					End If

					LogIt("Ask to export records: " & titleToExport, False)

					' get the categories selected
					If (listOfCategoriesToExport IsNot Nothing) Then
						' Every item of the contact category ListView is added, not only selected
						' ones; the dialog's CategoriesList decides what is actually exported.
						For Each theSubItem As ListViewItem In Me.ListCategoryContact.Items
							listOfCategoriesToExport.Add(theSubItem.Text)
						Next
					End If

				Case TabPageCompany.Name
					titleToExport = Me.ToolCompanyLabel.Text
					If Me.TheAddressBook.theCompanies Is Nothing Then
						ErrorListMgnt.AddError("AddressBookDlg - unable to export data from an empty Company database.|" & titleToExport, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
						Return
					End If

					LogIt("Ask to export records: " & titleToExport, False)

					' get the categories selected
					If (listOfCategoriesToExport IsNot Nothing) Then
						For Each theSubItem As ListViewItem In Me.ListCategoryCompany.Items
							listOfCategoriesToExport.Add(theSubItem.Text)
						Next
					End If

			End Select

			' display the dialog to select the export option
			If Not exportDlgChoice.Display(listOfCategoriesToExport, titleToExport, Nothing) Then Return

			Select Case TabDatabase.SelectedTab.Name

				Case TabPageContact.Name
					' The delimiter is a tab when TSVexport is set, otherwise the dialog's
					' CSVexport value; the header flag and the category list chosen in the dialog
					' are passed through.
					If Not Me.TheAddressBook.theContacts.ExportCSV(exportDlgChoice.FileExport,
																	(If(exportDlgChoice.TSVexport, vbTab, exportDlgChoice.CSVexport)),
																	exportDlgChoice.addHeader, True, exportDlgChoice.CategoriesList) Then
						' A failure is only logged. The exported file is opened with the system's
						' handler only when the export succeeded and autoOpen was ticked.
						LogIt("Exporting contact data to CSV operation failed.", False)

					ElseIf exportDlgChoice.autoOpen Then
						' Opens the exported file with the application the system associates with its
						' extension.
						AppMgnt.OpenWithDefaultHandler(exportDlgChoice.FileExport)

					End If

				Case TabPageCompany.Name
					If Not Me.TheAddressBook.theCompanies.ExportCSV(exportDlgChoice.FileExport,
																	(If(exportDlgChoice.TSVexport, vbTab, exportDlgChoice.CSVexport)),
																	exportDlgChoice.addHeader, True, exportDlgChoice.CategoriesList) Then
						LogIt("Exporting company data to CSV operation failed.", False)

					ElseIf exportDlgChoice.autoOpen Then
						AppMgnt.OpenWithDefaultHandler(exportDlgChoice.FileExport)

					End If
			End Select

		Catch ex As System.Exception
			ErrorListMgnt.AddError("AddressBookDlg- loading export window operation failed.|" _
									& ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)

		Finally
			' Clears the dialog and list references and restores the timer and busy state on every
			' exit.
			exportDlgChoice = Nothing
			listOfCategoriesToExport = Nothing
			Me.StopTimer = False
			BusyMgnt.NotBusy(False)

		End Try

	End Sub

	''' <summary>
	''' Handles the Click event of the BaseMenuItemExportSQLite control.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
	Private Sub BaseMenuItemExportSQLite_Click _
	 (ByVal sender As Object, ByVal e As EventArgs) Handles BaseMenuItemExportSQLite.Click

		Me.StopTimer = True

		' Maps each category name to its checked state. Every name is added as True so the
		' check-list dialog opens with all categories ticked; a duplicate category text would make
		' Dictionary.Add throw, which the Catch records.
		Dim listOfCategoriesForSQliteExport As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)
		Dim listToExport As List(Of String) = Nothing
		Dim filesqlite As String = Nothing
		Dim categoryTitle As String = Nothing
		Dim categoryCriteria As String = Nothing
		Dim i As Integer = 0
		Dim selectedCategory As Dictionary(Of String, Boolean).KeyCollection = Nothing

		Try
			If TheAddressBook Is Nothing Then
				ErrorListMgnt.AddError("AddressBookDlg - Unable to export data to SQLite. Please create a new Database before.", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
				Return
			End If

			' filled categories list
			If (TabDatabase.SelectedTab.Name = TabPageCompany.Name) Then
				categoryTitle = Me.ToolCompanyLabel.Text
				categoryCriteria = Me.ToolCompanyOptionChooseCategory.Text
				If TheAddressBook.theCompanies Is Nothing Then
					ErrorListMgnt.AddError("AddressBookDlg - unable to export data from an empty database. |" & categoryTitle, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
					Return
				End If

				LogIt("Ask to export records: " & categoryTitle, False)

				' get the categories selected
				If listOfCategoriesForSQliteExport IsNot Nothing Then
					For Each theSubItem As ListViewItem In Me.ListCategoryCompany.Items
						listOfCategoriesForSQliteExport.Add(theSubItem.Text, True) ' add and set them to true
					Next
				End If
			Else
				categoryTitle = Me.ToolContactLabel.Text
				categoryCriteria = Me.ToolContactOptionChooseCategory.Text
				If TheAddressBook.theContacts Is Nothing Then
					ErrorListMgnt.AddError("AddressBookDlg - unable to export data from empty database. |" & categoryTitle, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
					Return
				End If

				LogIt("Ask to export records: " & categoryTitle, False)

				' get the categories selected
				If listOfCategoriesForSQliteExport IsNot Nothing Then
					For Each theSubItem As ListViewItem In Me.ListCategoryContact.Items
						listOfCategoriesForSQliteExport.Add(theSubItem.Text, True) ' add and set them to true
					Next
				End If
			End If

			' Check categories for SQLite export
			If DialogMgnt.DialogCheckList(listOfCategoriesForSQliteExport, categoryCriteria, categoryTitle, False, False, True, Nothing, LanguageMgnt.GetMessage(95, Nothing)) < 0 Then
				' A negative result from DialogCheckList is treated as a cancel, and the handler
				' stops before any file dialog.
				LogIt("Selecting categories of exported data operation cancelled: " & categoryTitle, False)
				Return
			End If

			listToExport = New List(Of String)
			If (listToExport Is Nothing) Then
				ErrorListMgnt.AddError("AddressBookDlg- allocating list of Categories operation failed.|", False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
			Else
				' Only names whose value is still True after the check dialog go into
				' listToExport; for example {A: True, B: False, C: True} gives [A, C].
				selectedCategory = listOfCategoriesForSQliteExport.Keys
				For Each theItem As String In selectedCategory
					If listOfCategoriesForSQliteExport(theItem) Then
						listToExport.Add(theItem)
					End If
				Next
			End If

			' define output file path
			filesqlite = AppMgnt.GetDocumentsPath(False)
			' The default file name joins the documents path, "SQLite", the tab title and
			' "Export.db"; a title of "Company" gives a path ending in "SQLiteCompanyExport.db".
			filesqlite = filesqlite & "SQLite" & categoryTitle & "Export.db"
			filesqlite = DialogMgnt.DialogFileSave(LanguageMgnt.currentLanguage.GetMessage(88, Nothing), "db", filesqlite, categoryTitle & " - " & LanguageMgnt.currentLanguage.GetMessage(26, Nothing), Nothing, True)
			' An empty path from the save dialog means the user cancelled, so nothing is exported.
			If Len(filesqlite) <= 0 Then Return

			' set the database file chose in the save dialog
			BusyMgnt.Busy(Nothing, False)
			' i receives the integer returned by ExportSQLite, which is appended to a localized
			' label in the result message.
			i = 0

			Select Case TabDatabase.SelectedTab.Name

				Case TabPageCompany.Name
					i = TheAddressBook.theCompanies.ExportSQLite(filesqlite, listToExport, True)
				Case TabPageContact.Name
					i = TheAddressBook.theContacts.ExportSQLite(filesqlite, listToExport, True)
				' Reached after the save dialog when the tab is neither Company nor Contact; no
				' file is written and no result is shown.
				Case Else
					Return
			End Select

			' display results
			DialogMgnt.DialogMessage(LanguageMgnt.GetClassLabel("AddressBook", 7, Nothing, False) & CStr(i), categoryTitle & " SQLite")

		Catch ex As System.Exception
			ErrorListMgnt.AddError("AddressBookDlg- exporting data to SQLite operation failed: " & categoryTitle & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)

		Finally
			' Empties and drops the category map, then restores the timer and busy state.
			If listOfCategoriesForSQliteExport IsNot Nothing Then
				listOfCategoriesForSQliteExport.Clear()
			End If
			listOfCategoriesForSQliteExport = Nothing
			Me.StopTimer = False
			BusyMgnt.NotBusy(False)

		End Try

	End Sub

#End Region ' Export

	''' <summary>
	''' Handles the Click event of the BaseMenuItemSearch control.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
	Private Sub BaseMenuItemSearch_Click _
	 (ByVal sender As Object, ByVal e As EventArgs) Handles BaseMenuItemSearch.Click

		Try
			' Only the timer is held off while the search dialog runs; this handler never enters
			' the busy state.
			StopTimer = True

			' Opens the extended search for the current tab; a tab with no matching Case does
			' nothing.
			Select Case TabDatabase.SelectedTab.Name
				Case TabPageContact.Name
					ExtendedContactSearch()

				Case TabPageCompany.Name
					ExtendedCompanySearch()

				Case TabPageInvoice.Name
					ExtendedInvoiceSearch()

				Case TabPageProspect.Name
					ExtendedProspectSearch()

				Case TabPageProduct.Name
					ExtendedProductSearch()

			End Select

		Catch ex As System.Exception
			ErrorListMgnt.AddError("AddressBookDlg- searching extended value dialog operation failed.|" _
									& ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.LOG_DBASE)
		Finally
			' Lowered in Finally so the timer resumes even if a search dialog throws.
			StopTimer = False

		End Try

	End Sub

#End Region ' Form Event

#Region "Tool bar components"

#End Region ' Tool bar components

End Class
