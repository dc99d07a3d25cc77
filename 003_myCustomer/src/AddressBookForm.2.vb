' Builds and sets up the address book window: each constructor runs the designer setup, then an
' early gate on DetectUsing, then logging, GUI preferences and label loading, in that order.
' LogActivity is shared state: constructors set it before any other step, LogIt checks it, and
' SetPreferencesGUI reads it. SetMessagesLabels registers default French and English texts through
' SetLocalMessage before it reads the window labels, so each label lookup can find a default.
' DisplayAdvert shows or hides the advert controls from the licence state and points the embedded
' browser at a language-specific page. Every step catches its own exceptions and sends them to
' ErrorListMgnt instead of throwing.
Imports System.ComponentModel
Imports System.IO

Imports LibraryGlobal
Imports Library.Tool

Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed to LogEventManagement.WriteTheLog as the source label of every log entry from this
    ''' form; the error texts repeat the same word as a literal prefix, so renaming it here does not
    ''' change them.
    ''' </summary>
    Private Const InfoLabel As String = "AddressBookDlg"

    ''' <summary>
    ''' Starts as Nothing; no member in this part assigns it, so code that uses it must not assume
    ''' it is set at construction.
    ''' </summary>
    Private Property TheAddressBook As AddressBookManager = Nothing

    Private LOADING_DATABASE As Boolean = False

    ''' <summary>
    ''' Each Current* value starts as the string "0" and is paired with a DONT_SHOW_* flag that
    ''' starts False; the members in this part neither read nor change them.
    ''' </summary>
    Private CurrentProduct As String = "0"
    Private DONT_SHOW_PRODUCT As Boolean = False
    Private CurrentProspect As String = "0"
    Private DONT_SHOW_PROSPECT As Boolean = False
    Private CurrentInvoice As String = "0"
    Private DONT_SHOW_INVOICE As Boolean = False

    ''' <summary>
    ''' Company and contact follow the same "0" and False starting pattern, declared as
    ''' auto-properties instead of plain fields.
    ''' </summary>
    Private Property CurrentCompany As String = "0"
    Private Property DONT_SHOW_COMPANY As Boolean = False
    Private Property CurrentContact As String = "0"
    Private Property DONT_SHOW_CONTACT As Boolean = False

    ''' <summary>
    ''' Set only by the constructor that takes DatabaseDir; the MainDir-only constructor leaves it
    ''' Nothing.
    ''' </summary>
    Private Property DefaultDataBase As String = Nothing

    ''' <summary>
    ''' Both constructors copy MainDir into this property before the GUI is configured.
    ''' </summary>
    Private Property DocumentsMainDir As String = Nothing

    ''' <summary>
    ''' Gates LogIt: when False, only calls with forceIt set are written.
    ''' </summary>
    Private Property LogActivity As Boolean = False

    Private Property StopTimer As Boolean = False

    ''' <summary>
    ''' Label of the current form
    ''' </summary>
    Private Property TheFormName As String = Nothing

    ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Constructor
    ' DatabaseDir: the default database in display
    ' traceActivity: true to active the dialog log management
    ' Return Nothing
    Public Sub New(MainDir As String, DatabaseDir As String, Optional notificationAccess As Boolean = True, Optional traceActivity As Boolean = False, Optional forceLabels As Boolean = False)

        ' Cet appel est requis par le concepteur.
        Try

            InitializeComponent()
            ' When CheckUsing is true and no debugger is attached, the constructor returns right
            ' after InitializeComponent, skipping logging, preferences, labels and the
            ' DefaultDataBase assignment; with a debugger attached the check is still run but does
            ' not stop setup.
            If (New DetectUsing()).CheckUsing And Not Debugger.IsAttached Then Exit Sub

            ' Trace mode
            LogActivity = traceActivity

            ' forceIt is True, so this entry is written even when traceActivity is False.
            LogIt("New Address Book Window with activity to: " & traceActivity, True)

            ' The directory is stored before the forced log line below, which reports the stored
            ' value.
            DocumentsMainDir = MainDir
            LogIt("Default main directory: " & DocumentsMainDir, True)

            ' intern informations
            SetPreferencesGUI(notificationAccess, LogActivity)
            ' Runs after SetPreferencesGUI, so the label pass sees the menu items already shown or
            ' hidden.
            SetMessagesLabels(forceLabels)
            ' Assigned last; if InitializeComponent or the DetectUsing check throws, the catch
            ' runs first and this property stays Nothing.
            DefaultDataBase = DatabaseDir

        Catch ex As Exception
            ' The failure is recorded together with the requested database folder, and the form is
            ' still returned, possibly only partly set up.
            ErrorListMgnt.AddError("AddressBookDlg- opening address book dialog operation failed: " & DatabaseDir & "|" & ex.Message)
        End Try

    End Sub

    ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Constructor
    ' Return Nothing
    Public Sub New(MainDir As String, Optional notificationAccess As Boolean = True, Optional traceActivity As Boolean = False, Optional forceLabels As Boolean = False)

        ' Cet appel est requis par le concepteur.
        Try
            InitializeComponent()
            ' Same gate as the other constructor: with CheckUsing true and no debugger attached,
            ' setup stops after InitializeComponent.
            If (New DetectUsing()).CheckUsing And Not Debugger.IsAttached Then Exit Sub

            ' Trace mode
            LogActivity = traceActivity

            ' Forced entry, written whatever traceActivity is.
            LogIt("New Address Book window with activity to: " & traceActivity, True)

            ' defaults
            DocumentsMainDir = MainDir
            ' Forced as well, so the main directory always reaches the log.
            LogIt("Default main directory: " & DocumentsMainDir, True)

            ' LogActivity was set from traceActivity just above, so passing it here gives the same
            ' value as the parameter.
            SetPreferencesGUI(notificationAccess, LogActivity)
            ' Unlike the other constructor, no database path is stored, so DefaultDataBase remains
            ' Nothing.
            SetMessagesLabels(forceLabels)

        Catch ex As Exception
            ' Records MainDir with the exception text; the caller still gets the form.
            ErrorListMgnt.AddError("AddressBookDlg- creating new dialog operation failed: " & MainDir & "|" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Log information message is the Logger is active.
    ''' </summary>
    ''' <param name="theInformation"></param>
    ''' <remarks></remarks>
    Private Sub LogIt(theInformation As String, Optional forceIt As Boolean = False)
        ' Writes when LogActivity Or forceIt is true: with LogActivity False and forceIt True the
        ' entry is written, and with both False nothing happens; any exception from the logger
        ' goes to the error list, so logging never stops the caller.
        Try
            ' Vérify activity
            If (LogActivity Or forceIt) Then
                ' Log information
                LogEventManagement.WriteTheLog(theInformation, InfoLabel)
            End If
        Catch ex As Exception
            ' The full text that failed to log is kept in the error entry, so it is not lost.
            ErrorListMgnt.AddError("AddressBookDlg- unable to log information: " & theInformation & "|" & ex.Message)
        End Try
    End Sub


    ' set Global informations depending on the database
    '
    ' return Nothing
    Private Sub SetPreferencesGUI(notificationAccess As Boolean, traceActivity As Boolean)
        ' Reads three stored preferences from the "Global" section and applies them to status
        ' controls; the parameter traceActivity is not read, and the trace button follows
        ' LogActivity instead.
        Try

            ' HMI Preferences
            ToolApplicationQuit.Visible = notificationAccess
            ' Both quit entries, tool menu and base menu, follow the same flag, so they are shown
            ' or hidden together.
            BaseMenuItemQuit.Visible = notificationAccess
            ' The trace display button can only be used when tracing was requested at
            ' construction.
            ButtonStatusTraceDisplay.Enabled = LogActivity

            ' Reset first, so the box stays unchecked unless the test below finds an empty stored
            ' value.
            ButtonStatusBrowser.Checked = False
            ' The stored browser setting is kept in the button's Tag for later use; Nothing is
            ' passed as the fallback default.
            ButtonStatusBrowser.Tag = PreferencesMgnt.GetPreferences("DefaultBrowser", Nothing, "Global")
            If Not ButtonStatusBrowser.Tag Is Nothing Then
                ' Checked only when a non-Nothing value of zero length comes back: a Tag of ""
                ' gives Len 0 and checks the box, while Nothing or a 12-character path leaves it
                ' unchecked.
                If Len(ButtonStatusBrowser.Tag.ToString) <= 0 Then
                    ButtonStatusBrowser.Checked = True
                End If
            End If

            ' The current Checked state from the designer is passed as the fallback, so a missing
            ' preference keeps the designer value.
            ButtonStatusOpenLastFile.Checked = PreferencesMgnt.GetPreferences("AutomaticOpenLastDatabase", ButtonStatusOpenLastFile.Checked, "Global")
            ' Same pattern: the designer state serves as the default for the release check
            ' preference.
            ButtonStatusCheckRelease.Checked = PreferencesMgnt.GetPreferences("AutomaticLastCheckRelease", ButtonStatusCheckRelease.Checked, "Global")

        Catch ex As Exception
            ' Any failure here leaves the controls partly updated; the error goes to the list and
            ' construction goes on.
            ErrorListMgnt.AddError("AddressBookDlg- setting Notification and Log GUI operation failed.|" & ex.Message)
        End Try
    End Sub

    ' set local messages
    ' Return nothing
    Private Sub SetMessagesLabels(Optional forceLabels As Boolean = False)
        ' Three steps in a fixed order: an optional forced load of the form objects, registration
        ' of default messages, then reading the window labels.
        Try

            ' With forceLabels set, GetObjectForm runs on this form and its components before any
            ' defaults are registered.
            If (forceLabels) Then
                ' Force object form loading
                LogIt("Force loading Labels from Form: " & Me.Name, False)
                ' A False result is logged without forcing, so it only appears when tracing is
                ' active.
                If Not LanguageMgnt.GetObjectForm(Me, components) Then
                    LogIt("Unable to force current Form's labels loading: " & Me.Name, False)
                End If
            End If

            ' force default messages before reading translated data load values
            SetLocalMessage(forceLabels)

            ' read Window's labels from the controls
            If Not LanguageMgnt.ReadLabelWindow(Me, components) Then
                ' Label reading failures are only logged when tracing is on; the form keeps its
                ' designer texts.
                LogIt("Unable to read Window's labels and messages: " & Me.Name, False)
            End If

        Catch ex As Exception
            ' Any exception from the language calls ends up here, so a label problem never stops
            ' form creation.
            ErrorListMgnt.AddError("AddressBookDlg- setting Messages and Labels operation failed.|" & ex.Message)
        End Try

    End Sub


    ' set the default labels in French and English
    ' return True if no problems
    Private Function SetLocalMessage(Optional updateMsg As Boolean = False) As Boolean

        ' Stays False unless the last registration below completes, so False means either no
        ' current language or an exception part way through.
        Dim bResult As Boolean = False


        Try

            ' The French block is registered first under this language key, then the same variable
            ' is switched to English for the second block.
            Dim SelectedLanguage As String = "France"
            ' TheFormName is the key for every message; when it is Nothing or empty, Len returns 0
            ' and the form's Name is used, and once set it is never replaced by this method.
            If Len(TheFormName) <= 0 Then
                TheFormName = Me.Name
            End If

            ' force form messages even when the language changes
            If LanguageMgnt.currentLanguage Is Nothing Then
                ' Without a current language nothing can be registered; the error is recorded and
                ' the function returns False, and SetMessagesLabels still goes on to read the
                ' window labels.
                ErrorListMgnt.AddError("AddressBookDlg- unable to set default labels of Address Book GUI.|" & TheFormName)
                Exit Function
            End If

            ' Each message is keyed by form name, id and language. The French and English blocks
            ' must cover the same ids so every message exists in both languages. Ids 6 and 17
            ' get no default here.
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 1, "Sélectionnez le dossier de la Base Contact Manager à créer", SelectedLanguage, True, updateMsg)
            ' updateMsg carries the forceLabels value from SetMessagesLabels, so a forced label
            ' load also reaches these registrations.
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 2, "Sélectionnez le dossier de la Base Contact Manager à ouvrir", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 3, "Confirmez-vous la suppression des enregistrements sélectionnés ?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 4, "Aucun numéro de téléphone dans la sélection.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 5, "Confirmez-vous la duplication des enregistrements sélectionnés ?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 7, "Vous avez demandé à quitter définitivement le programme.[BR]Cette opération ferme aussi l'icone (Tray) de la barre des tâches Windows.[BR]Confirmez-vous ?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 8, "Impossible de réaliser une importation viable sans une base de messages accessible.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 9, "Merci d'afficher la colonne Email pour lancer l'écran de eMailing.[BR]Souhaites-vous afficher l'écran de sélection des colonnes ?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 10, "Erreur lors de la suppression du contenu de la Base ![BR]Vérifiez les droits et procédez à une suppression manuelle du répertoire.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 11, "Suppression réussie du répertoire de la Base.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 12, "Ouverture de la base...", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 13, "Initialisation de la base...", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 14, "Le dossier sélectionné contient déjà une Base Contact Manager.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 15, "Confirmez-vous la suppression de la Base contenu dans le dossier ?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 16, "Le dossier sélectionné ne contient pas de Base Contact Manager.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 18, "Attention le traitement peut durer plusieurs minutes.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 19, "Confirmez vous la mise à jour des codes postaux à partir de la Base de Contacts ? ", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 20, "Nombre de nouveaux enregistrements liés au traitement : ", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 21, "Utilisation email non possible: vérifiez l'autorisation d'emailing sur les sélections.[BR]Nombre d'emails collectés : ", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 22, "sans", SelectedLanguage, True, updateMsg)

            ' Database metrics
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 40, "Métriques Globales", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 41, "# Enregistrement", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 42, "# Groupe", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 43, "# Société", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 44, "# Adresse", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 45, "# Téléphone", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 46, "# Lien Web", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 47, "# Note", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 48, "# Rang", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 49, "# sans Rang", SelectedLanguage, True, updateMsg)
            ' Ids 50 to 55 label the age ranges: 7 days, 31 days, 3, 6 and 12 months, then over
            ' one year.
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 50, "7 derniers jours", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 51, "31 derniers jours", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 52, "3 derniers mois", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 53, "6 derniers mois", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 54, "12 derniers mois", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 55, "Au-delà d'un an", SelectedLanguage, True, updateMsg)

            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 56, "# Contact", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 57, "# Facturation", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 58, "# Prospect", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 59, "# Produit", SelectedLanguage, True, updateMsg)

            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 60, "# Prénom", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 61, "# Nom", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 62, "# Privé", SelectedLanguage, True, updateMsg)

            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 63, "# Référence", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 64, "# Code", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 65, "# Prix", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 66, "# Taxe", SelectedLanguage, True, updateMsg)

            ' From here the same ids are registered again with English text; an id added to only
            ' one block has a text in only that language.
            SelectedLanguage = "English"
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 1, "Select the Contact Manager Database folder to create", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 2, "Select the Contact Manager Database folder to open", SelectedLanguage, True, updateMsg)

            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 3, "Do you confirm to delete all selected records?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 4, "No phone number in the selection.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 5, "Do you confirm to clone all selected records?", SelectedLanguage, True, updateMsg)
            ' [BR] appears inside several texts as a line break marker, in the same place in both
            ' languages.
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 7, "If you are exit Program, icon (Tray) from Windows task bar will be close too.[BR]Are you sure you want to exit?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 8, "Unable to access to Messages Database, import process is stopped.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 9, "Please add Email column to display the eMailing dialog.[BR]Do you want to display the columns selection window?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 10, "Warning: unable to delete Database Windows folder![BR]Please, check folder user rights and delete it from Windows explorer.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 11, "Successful of Database Windows folder deletion.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 12, "Database opening...", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 13, "Database initializing...", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 14, "Th selected folder already includes one Contact Manager Database.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 15, "Do you validate the Database deletion in this folder?", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 16, "The selected folder does not include a Contact Manager Database.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 18, "Warning: the process may run more one minute.", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 19, "Please, confirm the update postal codes from the Contact Manager Database? ", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 20, "Number of new records according from process: ", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 21, "Unable to email: please check emailing auhorization on selected records.[BR]Collected email number: ", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 22, "without", SelectedLanguage, True, updateMsg)

            ' Database metrics
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 40, "Global Metrics", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 41, "# Record", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 42, "# Group", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 43, "# Company", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 44, "# Address", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 45, "# Phone", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 46, "# Web Link", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 47, "# Note", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 48, "# Rank", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 49, "# no Rank", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 50, "7 last days", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 51, "31 last days", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 52, "3 last months", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 53, "6 last months", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 54, "12 last months", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 55, "Over one year", SelectedLanguage, True, updateMsg)

            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 56, "# Contact", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 57, "# Invoice", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 58, "# Prospect", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 59, "# Product", SelectedLanguage, True, updateMsg)

            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 60, "# Firstname", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 61, "# Lastname", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 62, "# Private", SelectedLanguage, True, updateMsg)

            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 63, "# Reference", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 64, "# Code", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 65, "# Price", SelectedLanguage, True, updateMsg)
            LanguageMgnt.currentLanguage.SetFormMessage(TheFormName, 66, "# Tax", SelectedLanguage, True, updateMsg)


            ' Reached only when every registration above ran without an exception.
            bResult = True

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- default message operation failed|" & ex.Message)
        End Try

        ' SetMessagesLabels ignores this result; only a caller that checks it sees whether the
        ' defaults were registered.
        Return bResult
    End Function

    ' display or hide the internal advert
    '
    ' return nothing
    Private Sub DisplayAdvert()
        ' All four advert controls follow LicenceKeyManagement.AdvertizingView, so they are always
        ' shown or hidden together.
        Try

            ' HMI Preferences
            BrowserAdv.Visible = LicenceKeyManagement.AdvertizingView
            ToolApplicationPay.Visible = LicenceKeyManagement.AdvertizingView
            ToolApplicationAdvert.Visible = LicenceKeyManagement.AdvertizingView
            ToolApplicationSeparator4.Visible = LicenceKeyManagement.AdvertizingView

            ' navigate to the advert page
            If LicenceKeyManagement.AdvertizingView Then
                ' The French page is chosen when isFrenchLanguage returns True; any other language
                ' gets the English page.
                If LanguageMgnt.isFrenchLanguage() = True Then
                    ' The host part comes from message 100 of the language manager, so the target
                    ' page changes with that message and not with code here.
                    BrowserAdv.Navigate("https://" & LanguageMgnt.GetMessage(100) & "/ContactManager/pub.html")
                Else
                    BrowserAdv.Navigate("https://" & LanguageMgnt.GetMessage(100) & "/ContactManager/pub-EN.html")
                End If
            End If

        Catch ex As Exception
            ' A failed navigation or visibility change is recorded and the form stays open.
            ErrorListMgnt.AddError("AddressBookDlg- displaying advertising operation failed.|" & ex.Message)
        End Try
    End Sub

End Class
