' Runs the Properties dialog of the address book, where the user picks the data directory, the
' zipcode, contact, company, invoice and product XML files, a backup folder, a password and XSL
' options. The constructor loads the window labels, and Load then shows or hides the invoice and
' product controls according to the current licence. Each file picker stores the full path in the
' text box Tag and only the file name in its Text, and the matching TextChanged handler copies the
' Tag into the tooltip. CheckPaswword decides whether OK is enabled; it is re-run on every
' password, title or notes edit and again when OK is clicked. Every handler catches its own
' exceptions and hands them to AddError instead of letting them reach the caller.
Imports System.IO

Imports ZipCodeMgnt

Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.BusyMgnt
Imports LibraryGlobal.DialogMgnt
Imports LibraryGlobal.LicenceKeyManagement

Imports LibraryGlobal.FileSystemLib

Partial Public Class AddressBookProperties
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, logIt writes trace lines; the value also goes to DialogFolderSelect and
    ''' ClassZipCodeDB so they can trace as well.
    ''' </summary>
    Public Property logActivity As Boolean = False

    ''' <summary>
    ''' Constructor of the "Properties" window dialog
    ''' </summary>
    ''' <param name="traceActivity"></param>
    ''' <param name="forceLabels"></param>
    ''' <remarks></remarks>
    Public Sub New(Optional ByVal traceActivity As Boolean = False, Optional ByVal forceLabels As Boolean = False)

        ' Builds the form, loads its labels and sets up tracing; a failure is recorded through
        ' AddError and the form is still returned, possibly half initialised.
        MyBase.New()

        Try

            ' Cet appel est requis par le concepteur.
            InitializeComponent()

            ' --- Init
            logActivity = traceActivity

            ' --- Force language file loading
            If forceLabels Then

                ' This trace is written only because logActivity was assigned from traceActivity
                ' just above; moving that assignment lower would silently drop the message.
                Me.logIt("Force loading Labels from Form: " + Me.Name)
                ' A False result is only traced, and construction goes on to the normal label
                ' reading below.
                If Not GetObjectForm(Me, Me.components, Nothing, True, False) Then
                    Me.logIt("Unable to force current Form's labels loading: " + Me.Name)
                End If

            End If

            ' --- Force language for window
            If Not ReadLabelWindow(Me, Me.components, Nothing, True, False) Then
                ' The window is shown with its designer texts when label reading fails; only a
                ' trace line records it.
                Me.logIt("Unable to read labels' List dialog")
            End If

        Catch ex As Exception
            ' Any exception from InitializeComponent or label loading ends up here, so callers
            ' never see a constructor exception.
            AddError("CTMpropertiesDlg- allocating window dialog operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Tracing properties window dialog event
    ''' </summary>
    ''' <param name="theInformation"></param>
    ''' <remarks></remarks>
    Private Sub logIt(ByVal theInformation As String)

        ' Writes through WriteTheLog with InfoLabel as target, but only when logActivity is on; a
        ' failure while logging goes to AddError, so tracing never throws into the calling
        ' handler.
        Try

            If Me.logActivity Then

                WriteTheLog(theInformation, Me.InfoLabel, False, False, EventLogEntryType.Information, False)

            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- unable to log information: " + theInformation + "|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Keyboard management of the window dialog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Properties_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' Each key release is handed to CheckDisplayLanguageKeyPress, which decides on its own
        ' whether the key means the labels should be reloaded.
        Try

            ' A False result is only traced; the dialog keeps its current labels.
            If Not CheckDisplayLanguageKeyPress(Me, Me.components, e, False, False) Then
                Me.logIt("Unable to reload Windows' Labels: " + Me.Name)
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- opening language window operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        Finally
            ' NotBusy sits in Finally, so it runs after a successful reload, a failed one and an
            ' exception alike.
            NotBusy(False, False)

        End Try

    End Sub

    ''' <summary>
    ''' Loading properties window dialog event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AddressBookProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Adjusts the edition label and the visibility of the invoice and product controls from
        ' currentLicence before the user sees the form.
        Try

            ' Set before the licence test, so "Shareware" stays shown when currentLicence is
            ' Nothing.
            LabelEdition.Text = "Shareware"

            ' Without a licence object nothing below runs and every invoice and product control
            ' keeps its designer visibility.
            If Not currentLicence Is Nothing Then

                Dim boolPersonal As Boolean = currentLicence.IsPersonal
                Dim boolAdvanced As Boolean = currentLicence.IsAdvanced
                Dim boolPro As Boolean = currentLicence.IsProfessional
                Dim boolEnterprise As Boolean = currentLicence.IsEnterprise

                ' With IsNone True, an AppEditionIndex of any of the four listed editions forces
                ' boolPro on; for example IsNone True with Personal gives boolPro True, so the
                ' invoice and product controls are shown. Any other index leaves the
                ' IsProfessional value.
                If currentLicence.IsNone Then

                    Select Case currentLicence.AppEditionIndex

                        Case EditionIndex.Personal : boolPro = True
                        Case EditionIndex.Advanced : boolPro = True
                        Case EditionIndex.Professional : boolPro = True
                        Case EditionIndex.Enterprise : boolPro = True

                    End Select

                End If

                ' label
                LabelInvoice.Visible = boolPro
                ' The thirteen invoice controls (file, XSL file, XSL directory and category rows)
                ' all follow boolPro together, so hiding the row label also hides its box and
                ' buttons.
                TextInvoiceFile.Visible = boolPro
                ButtonSelectInvoice.Visible = boolPro
                LabelInvoiceXsl.Visible = boolPro
                TextInvoiceFileXsl.Visible = boolPro
                ButtonSelectInvoiceXsl.Visible = boolPro
                LabelInvoiceXslDir.Visible = boolPro
                TextInvoiceDirXsl.Visible = boolPro
                ButtonSelectInvoiceXslDir.Visible = boolPro
                LabelInvoiceCategory.Visible = boolPro
                TextInvoiceCategory.Visible = boolPro
                ButtonUpdateInvoiceCategory.Visible = boolPro
                ButtonLinkInvoiceCategory.Visible = boolPro

                ' tab
                LabelProduct.Visible = boolPro
                ' The thirteen product controls follow the same boolPro flag as the invoice
                ' controls, so both tabs always share one visibility state.
                TextProductFile.Visible = boolPro
                ButtonSelectProduct.Visible = boolPro
                LabelProductXsl.Visible = boolPro
                TextProductFileXsl.Visible = boolPro
                ButtonSelectProductXsl.Visible = boolPro
                LabelProductXslDir.Visible = boolPro
                TextProductDirXsl.Visible = boolPro
                ButtonSelectProductXslDir.Visible = boolPro
                LabelProductCategory.Visible = boolPro
                TextProductCategory.Visible = boolPro
                ButtonUpdateProductCategory.Visible = boolPro
                ButtonLinkProductCategory.Visible = boolPro

            End If ' currentLicence

        Catch ex As Exception
            AddError("CTMpropertiesDlg- loading Properties window operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub ButtonHelp_Click(sender As Object, e As EventArgs) Handles ButtonHelp.Click

        Try

            ' The help target is taken from the button Tag; with no Tag the button turns itself
            ' off on the first click instead of failing.
            If Me.ButtonHelp.Tag Is Nothing Then
                Me.ButtonHelp.Enabled = False
            Else
                ' OpenWithDefaultHandler opens the target with the program associated with it.
                LibraryGlobal.AppMgnt.OpenWithDefaultHandler(Me.ButtonHelp.Tag.ToString())
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- accessing to help window operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click

        Try

            ' Checks the password rule again at click time; when it fails, DialogResult is left
            ' unset and the modal dialog stays open.
            If Not CheckPaswword() Then
                Exit Sub
            End If

            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            AddError("CTMpropertiesDlg- validating window dialog operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click

        Try

            ' Setting DialogResult closes the dialog when it is shown modally, and the caller sees
            ' Cancel.
            Me.DialogResult = DialogResult.Cancel

        Catch ex As Exception
            AddError("CTMpropertiesDlg- canceling window dialog operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting data directory
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonSelectFolder_Click(sender As Object, e As EventArgs) Handles ButtonSelectFolder.Click

        Try

            Me.logIt("Ask to select Contact database directory")

            ' The button tooltip serves as the dialog title, the desktop is the fallback root, and
            ' the current directory label is the starting folder.
            Dim theFolder As String = DialogFolderSelect(Me.ToolTipLanguage.GetToolTip(Me.ButtonSelectFolder),
                                                         Environment.SpecialFolder.DesktopDirectory,
                                                         Me.LabelDirectoryData.Text,
                                                         True,
                                                         Me.logActivity)
            ' A folder is accepted only when it is non-empty and exists on disk; Len gives 0 for
            ' Nothing, so a dismissed dialog leaves the label as it was.
            If Len(theFolder) > 0 _
                AndAlso Directory.Exists(theFolder) Then
                Me.LabelDirectoryData.Text = theFolder
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- selecting data folder operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub ButtonSelectZipcod_Click(sender As Object, e As EventArgs) Handles ButtonSelectZipcod.Click

        ' Kept outside Try so that Finally can release it whether Read succeeds or throws.
        Dim theZipCodeDB As ClassZipCodeDB = Nothing

        Try

            Me.logIt("Ask to select zipcod file.")

            theZipCodeDB = New ClassZipCodeDB(Nothing, Nothing, Me.logActivity)
            If Not theZipCodeDB Is Nothing _
                AndAlso theZipCodeDB.Read(CheckPath(Me.LabelDirectoryData.Text, False, Nothing) + "Zipcode.xml", Nothing, True) Then
                If Len(theZipCodeDB.theXmlFile) > 0 Then
                    ' Tag is assigned before Text because setting Text raises TextChanged, which
                    ' reads the Tag to enable the Display button and set the tooltip.
                    Me.TextZipcodFile.Tag = theZipCodeDB.theXmlFile
                    Me.TextZipcodFile.Text = Path.GetFileName(theZipCodeDB.theXmlFile)
                    ' GetFileName returns an empty string for a path ending in a separator; for
                    ' example "C:\Data\" yields "", so the full path is shown instead.
                    If Len(Me.TextZipcodFile.Text) <= 0 Then
                        Me.TextZipcodFile.Text = Me.TextZipcodFile.Tag.ToString()
                    End If
                End If
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- selecting Zipcode file operation failed|" + ex.Message, True, False, True, True, TypeOfLog.File)

        Finally
            ' Drops the reference in every outcome; the object does not outlive this click.
            theZipCodeDB = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Display zipcod Window
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonDisplayZipcod_Click(sender As Object, e As EventArgs) Handles ButtonDisplayZipcod.Click

        Try

            Me.logIt("Ask to display zipcod Window.")

            ' CStr of a Nothing Tag gives Nothing, and File.Exists returns False for it, so with
            ' no zipcode file chosen the click does nothing.
            If File.Exists(CStr(Me.TextZipcodFile.Tag)) Then

                ' A fresh ClassZipCodeDB is built on the chosen file for each click and released
                ' after Display returns.
                Dim theZipCodeDB As ClassZipCodeDB = New ClassZipCodeDB(CStr(Me.TextZipcodFile.Tag), Nothing, Me.logActivity)

                If Not theZipCodeDB Is Nothing Then
                    theZipCodeDB.Display(False, Nothing)
                End If
                theZipCodeDB = Nothing

            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- displaying zipcode operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub TextZipcodFile_TextChanged(sender As Object, e As EventArgs) Handles TextZipcodFile.TextChanged

        Try

            ' The button state and tooltip change only once a path is in Tag; typed text alone
            ' changes neither.
            If Not Me.TextZipcodFile.Tag Is Nothing Then
                ' The Display button is usable only while the file named in Tag still exists when
                ' the text changes.
                Me.ButtonDisplayZipcod.Enabled = File.Exists(CStr(Me.TextZipcodFile.Tag))
                Me.ToolTipLanguage.SetToolTip(Me.TextZipcodFile, CStr(Me.TextZipcodFile.Tag))
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing Zipcode file operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub TextContactFile_TextChanged(sender As Object, e As EventArgs) Handles TextContactFile.TextChanged

        Try

            If Not Me.TextContactFile.Tag Is Nothing Then
                ' The box shows only the file name, so the tooltip is where the user sees the full
                ' path held in Tag.
                Me.ToolTipLanguage.SetToolTip(Me.TextContactFile, CStr(Me.TextContactFile.Tag))
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing Contact file operation failed|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting Contact list XML file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonSelectContact_Click(sender As Object, e As EventArgs) Handles ButtonSelectContact.Click

        Try

            Me.logIt("Ask to select Contact file.")

            ' The starting file is picked in three steps: data directory plus "Contact.xml", then
            ' the Tag path if one is set, and finally the bare name "Contact.xml" when that
            ' candidate does not exist. For example, a Tag of "D:\old\Contact.xml" that was
            ' deleted becomes "Contact.xml".
            Dim theContactFile As String = CheckPath(Me.LabelDirectoryData.Text, False, Nothing) + "Contact.xml"
            If Not Me.TextContactFile.Tag Is Nothing Then
                theContactFile = Me.TextContactFile.Tag.ToString()
            End If

            If Not File.Exists(theContactFile) Then
                theContactFile = "Contact.xml"
            End If

            ' Title and filter come from language messages 24 and 10, with "xml" as the extension
            ' and the candidate from above as the initial file.
            theContactFile = DialogFileOpen(currentLanguage.GetMessage(24, Nothing, False),
                                            "xml",
                                            theContactFile,
                                            currentLanguage.GetMessage(10, Nothing, False),
                                            Nothing,
                                            False,
                                            False,
                                            True,
                                            True)

            ' An empty return leaves Tag and Text unchanged; otherwise Tag is set first so the
            ' TextChanged handler sees the new path.
            If Len(theContactFile) > 0 Then
                Me.TextContactFile.Tag = theContactFile
                Me.TextContactFile.Text = Path.GetFileName(Me.TextContactFile.Tag.ToString())
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- selecting Contact file operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub TextCompanyFile_TextChanged(sender As Object, e As EventArgs) Handles TextCompanyFile.TextChanged

        Try

            ' Same rule as the contact box: the tooltip follows Tag, and nothing happens until a
            ' path has been stored.
            If Not Me.TextCompanyFile.Tag Is Nothing Then
                Me.ToolTipLanguage.SetToolTip(Me.TextCompanyFile, CStr(Me.TextCompanyFile.Tag))
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing Company file operation failed|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting company list XML file 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonSelectCompany_Click(sender As Object, e As EventArgs) Handles ButtonSelectCompany.Click

        Try

            Me.logIt("Ask to select Company file")

            ' Same three-step choice as the contact picker: data directory plus "Company.xml",
            ' then an existing Tag, else the bare name "Company.xml".
            Dim theCompanyFile As String = CheckPath(Me.LabelDirectoryData.Text, False, Nothing) + "Company.xml"
            If Not Me.TextCompanyFile.Tag Is Nothing Then
                theCompanyFile = Me.TextCompanyFile.Tag.ToString()
            End If

            If Not File.Exists(theCompanyFile) Then
                theCompanyFile = "Company.xml"
            End If

            theCompanyFile = DialogFileOpen(currentLanguage.GetMessage(24, Nothing, False),
                                            "xml",
                                            theCompanyFile,
                                            currentLanguage.GetMessage(10, Nothing, False),
                                            Nothing,
                                            False,
                                            False,
                                            True,
                                            True)

            ' Tag is written before Text so that TextCompanyFile_TextChanged puts the new full
            ' path in the tooltip.
            If Len(theCompanyFile) > 0 Then
                Me.TextCompanyFile.Tag = theCompanyFile
                Me.TextCompanyFile.Text = Path.GetFileName(Me.TextCompanyFile.Tag.ToString())
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- selecting Company file operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub TextBillingFile_TextChanged(sender As Object, e As EventArgs) Handles TextInvoiceFile.TextChanged

        Try

            ' Despite the handler name, this is wired to TextInvoiceFile and keeps its tooltip in
            ' line with the Tag path.
            If Not Me.TextInvoiceFile.Tag Is Nothing Then
                Me.ToolTipLanguage.SetToolTip(Me.TextInvoiceFile, CStr(Me.TextInvoiceFile.Tag))
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing Invoice file operation failed|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting Invoice list XML file 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonSelectBilling_Click(sender As Object, e As EventArgs) Handles ButtonSelectInvoice.Click

        Try

            Me.logIt("Ask to select Invoice file")

            ' Same three-step choice of starting file, using "Invoice.xml"; these controls may be
            ' hidden by the licence check in Load.
            Dim theInvoiceFile As String = CheckPath(Me.LabelDirectoryData.Text, False, Nothing) + "Invoice.xml"
            If Not Me.TextInvoiceFile.Tag Is Nothing Then
                theInvoiceFile = Me.TextInvoiceFile.Tag.ToString()
            End If

            If Not File.Exists(theInvoiceFile) Then
                theInvoiceFile = "Invoice.xml"
            End If

            theInvoiceFile = DialogFileOpen(currentLanguage.GetMessage(24, Nothing, False),
                                            "xml",
                                            theInvoiceFile,
                                            currentLanguage.GetMessage(10, Nothing, False),
                                            Nothing,
                                            False,
                                            False,
                                            True,
                                            True)

            ' An empty return keeps the previous invoice file; otherwise Tag is set before Text
            ' for the tooltip handler.
            If Len(theInvoiceFile) > 0 Then
                Me.TextInvoiceFile.Tag = theInvoiceFile
                Me.TextInvoiceFile.Text = Path.GetFileName(Me.TextInvoiceFile.Tag.ToString())
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- selecting Invoice file operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub TextProductFile_TextChanged(sender As Object, e As EventArgs) Handles TextProductFile.TextChanged

        Try

            ' The product tooltip follows Tag, the same way as the other file boxes.
            If Not Me.TextProductFile.Tag Is Nothing Then
                Me.ToolTipLanguage.SetToolTip(Me.TextProductFile, CStr(Me.TextProductFile.Tag))
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing Product file operation failed|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting Product list XML file 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonSelectProduct_Click(sender As Object, e As EventArgs) Handles ButtonSelectProduct.Click

        Try

            Me.logIt("Ask to select Product file")

            ' Same three-step choice of starting file, using "Product.xml".
            Dim theProductFile As String = CheckPath(Me.LabelDirectoryData.Text, False, Nothing) + "Product.xml"
            If Not Me.TextProductFile.Tag Is Nothing Then
                theProductFile = Me.TextProductFile.Tag.ToString()
            End If

            If Not File.Exists(theProductFile) Then
                theProductFile = "Product.xml"
            End If

            theProductFile = DialogFileOpen(currentLanguage.GetMessage(24, Nothing, False),
                                            "xml",
                                            theProductFile,
                                            currentLanguage.GetMessage(10, Nothing, False),
                                            Nothing,
                                            False,
                                            False,
                                            True,
                                            True)

            ' An empty return keeps the previous product file; otherwise Tag is set before Text.
            If Len(theProductFile) > 0 Then
                Me.TextProductFile.Tag = theProductFile
                Me.TextProductFile.Text = Path.GetFileName(Me.TextProductFile.Tag.ToString())
            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- selecting Product file operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub PropertyTitle_TextChanged(sender As Object, e As EventArgs) Handles PropertyTitle.TextChanged

        Try

            ' Editing the title re-runs the password rule so the OK button state is refreshed; the
            ' returned value is not needed here.
            CheckPaswword()

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing DB title content operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub PropertyNotes_TextChanged(sender As Object, e As EventArgs) Handles PropertyNotes.TextChanged

        Try

            ' Same refresh as for the title; the Boolean result is discarded.
            CheckPaswword()

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing DB notes content operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub PropertyBackupOn_CheckedChanged(sender As Object, e As EventArgs) Handles PropertyBackupOn.CheckedChanged

        Try

            ' The backup folder box and its button are usable only while backup is switched on.
            Me.BackupFolderText.Enabled = Me.PropertyBackupOn.Checked
            Me.ButtonBackupFolder.Enabled = Me.PropertyBackupOn.Checked

        Catch ex As Exception
            AddError("CTMpropertiesDlg- setting on/off backup operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting DB directory backup
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonBackupFolder_Click(sender As Object, e As EventArgs) Handles ButtonBackupFolder.Click

        Try

            ' The current box text is the starting folder of the picker.
            Dim theFolder As String = Me.BackupFolderText.Text

            ' The checkbox caption serves as the dialog title and the desktop as the root.
            theFolder = DialogFolderSelect(Me.PropertyBackupOn.Text,
                                           Environment.SpecialFolder.Desktop,
                                           theFolder,
                                           True,
                                           Me.logActivity)

            ' Any non-empty result replaces the box text; an empty one leaves it as it was.
            If Len(theFolder) > 0 Then
                Me.BackupFolderText.Text = theFolder
            End If
        Catch ex As Exception
            AddError("CTMpropertiesDlg- setting DB directory backup operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    ''' <summary>
    ''' Checking default password to valid of window dialog properties
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CheckPaswword() As Boolean

        ' Starts False, so an exception inside the check makes the function report failure while
        ' the OK button keeps its previous state.
        Dim funcResult As Boolean = False

        Try

            ' With the password option off, OK is always enabled. With it on, both fields must
            ' match and the confirmation must be non-empty: "abc"/"abc" enables OK, "abc"/""
            ' disables it, and ""/"" disables it on length.
            If Me.PropertyPasswordOn.Checked Then
                If Me.PropertyPasswordValue.Text <> Me.PropertyPasswordValueVerif.Text _
                    Or Len(Me.PropertyPasswordValueVerif.Text) <= 0 _
                    Or Len(Me.PropertyPasswordValueVerif.Text) <= 0 Then
                    Me.ButtonOK.Enabled = False
                Else
                    Me.ButtonOK.Enabled = True
                End If
            Else
                Me.ButtonOK.Enabled = True
            End If

            ' The result simply mirrors the button state just set, so ButtonOK_Click and the
            ' change handlers share one rule.
            funcResult = Me.ButtonOK.Enabled

        Catch ex As Exception
            AddError("CTMpropertiesDlg- checking password value operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

        Return funcResult

    End Function

    Private Sub PropertyPasswordOn_CheckedChanged(sender As Object, e As EventArgs) Handles PropertyPasswordOn.CheckedChanged

        ' Enables or disables the two password fields with the checkbox, then re-runs the rule so
        ' that turning the option off re-enables OK at once.
        Try

            Me.PropertyPasswordValue.Enabled = Me.PropertyPasswordOn.Checked
            Me.PropertyPasswordValueVerif.Enabled = Me.PropertyPasswordOn.Checked

            CheckPaswword()

        Catch ex As Exception
            AddError("CTMpropertiesDlg- setting on/off password operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub PropertyPasswordValue_TextChanged(sender As Object, e As EventArgs) Handles PropertyPasswordValue.TextChanged

        Try

            ' Each keystroke in the password re-runs the check, so OK follows the match state as
            ' the user types.
            CheckPaswword()

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing password value operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub PropertyPasswordValueVerif_TextChanged(sender As Object, e As EventArgs) Handles PropertyPasswordValueVerif.TextChanged

        Try

            ' Same re-check for the confirmation field; typing the last matching character enables
            ' OK.
            CheckPaswword()

        Catch ex As Exception
            AddError("CTMpropertiesDlg- verifying password value operation failed.|" + ex.Message, False, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub SelectXslFile_CheckedChanged(sender As Object, e As EventArgs) Handles SelectXslFile.CheckedChanged

        Try

            ' The whole XSL panel follows the checkbox, which enables or disables every control
            ' inside it at once.
            Me.PanelXslFile.Enabled = Me.SelectXslFile.Checked

        Catch ex As Exception
            AddError("CTMpropertiesDlg- selecting XSL file choice operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

    Private Sub TextContactFileXsl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles TextContactFileXsl.LinkClicked

        Try

            ' Nothing opens unless a path is stored in Tag and the file still exists; both cases
            ' return without any message.
            If Me.TextContactFileXsl.Tag Is Nothing Then
                Exit Sub
            End If

            If Not File.Exists(Me.TextContactFileXsl.Tag.ToString()) Then
                Exit Sub
            End If

            Me.logIt("Launching of Xsl Contact File with external default program.")

            ' The XSL file is opened with the program associated with its type, not inside this
            ' application.
            LibraryGlobal.AppMgnt.OpenWithDefaultHandler(Me.TextContactFileXsl.Tag.ToString())

        Catch ex As Exception
            AddError("CTMpropertiesDlg- clicking contact Xsl link operation failed.|" + ex.Message, True, False, True, True, TypeOfLog.File)

        End Try

    End Sub

End Class
