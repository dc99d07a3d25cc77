Partial Class AddressBookOptions
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddressBookOptions))
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonSettings = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.CheckTrayAddressBookAccess = New System.Windows.Forms.CheckBox()
        Me.CheckOpenLastAddressBook = New System.Windows.Forms.CheckBox()
        Me.ButtonLaunchCAM = New System.Windows.Forms.Button()
        Me.OptionDurationAutoClose = New System.Windows.Forms.TrackBar()
        Me.ButtonOpenTraceView = New System.Windows.Forms.Button()
        Me.PictureSplitZone = New System.Windows.Forms.PictureBox()
        Me.CheckDisplaySplitZone = New System.Windows.Forms.CheckBox()
        Me.PictureXslDirConfirm = New System.Windows.Forms.PictureBox()
        Me.XslFolderText = New System.Windows.Forms.TextBox()
        Me.ButtonXslFolder = New System.Windows.Forms.Button()
        Me.CheckDisplayFirstnameUpper = New System.Windows.Forms.CheckBox()
        Me.CheckDisplayLastnameUpper = New System.Windows.Forms.CheckBox()
        Me.CheckDisplaySplashScreen = New System.Windows.Forms.CheckBox()
        Me.ButtonOpenLabelDatabase = New System.Windows.Forms.Button()
        Me.LabelLanguage = New System.Windows.Forms.Label()
        Me.ButtonDefaultTableTextColor = New System.Windows.Forms.Button()
        Me.ButtonSelectTableTextColor = New System.Windows.Forms.Button()
        Me.ButtonDefaultTableRemindPrivateColor = New System.Windows.Forms.Button()
        Me.ButtonSelectTableRemindPrivateColor = New System.Windows.Forms.Button()
        Me.ButtonDefaultTableRemindColor = New System.Windows.Forms.Button()
        Me.ButtonSelectTableRemindColor = New System.Windows.Forms.Button()
        Me.ButtonDefaultTablePrivateColor = New System.Windows.Forms.Button()
        Me.ButtonSelectTablePrivateColor = New System.Windows.Forms.Button()
        Me.ButtonDefaultTableLineColor2 = New System.Windows.Forms.Button()
        Me.ButtonSelectTableLineColor2 = New System.Windows.Forms.Button()
        Me.ButtonDefaultTableLineColor1 = New System.Windows.Forms.Button()
        Me.ButtonSelectTableLineColor1 = New System.Windows.Forms.Button()
        Me.ButtonDefaultBackgroundColor = New System.Windows.Forms.Button()
        Me.ButtonSelectBackgroundColor = New System.Windows.Forms.Button()
        Me.PictureBackupDirConfirm = New System.Windows.Forms.PictureBox()
        Me.BackupFolderText = New System.Windows.Forms.TextBox()
        Me.ButtonBackupFolder = New System.Windows.Forms.Button()
        Me.ButtonSelectPhoneProgram = New System.Windows.Forms.Button()
        Me.ButtonConfHTTP = New System.Windows.Forms.Button()
        Me.ButtonSystemInfo = New System.Windows.Forms.Button()
        Me.ButtonCheckRelease = New System.Windows.Forms.Button()
        Me.TextPhoneWeb = New System.Windows.Forms.TextBox()
        Me.TableLayoutOption = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonAddressBook = New System.Windows.Forms.Button()
        Me.ButtonNetwork = New System.Windows.Forms.Button()
        Me.ButtonInfo = New System.Windows.Forms.Button()
        Me.TabContactManager = New ControlTabLess.TabLessControl()
        Me.TabPageAddressBook = New System.Windows.Forms.TabPage()
        Me.LabelLastDatabase = New System.Windows.Forms.Label()
        Me.FileMenuRecentFile3 = New System.Windows.Forms.LinkLabel()
        Me.FileMenuRecentFile2 = New System.Windows.Forms.LinkLabel()
        Me.FileMenuRecentFile1 = New System.Windows.Forms.LinkLabel()
        Me.TabPageSettings = New System.Windows.Forms.TabPage()
        Me.TabSettings = New System.Windows.Forms.TabControl()
        Me.TabOptions = New System.Windows.Forms.TabPage()
        Me.OptionDurationAutoCloseValue = New System.Windows.Forms.Label()
        Me.CheckBoxDatabaseAutoClose = New System.Windows.Forms.CheckBox()
        Me.CheckSetProgramRelease = New System.Windows.Forms.CheckBox()
        Me.CheckSetBrowser = New System.Windows.Forms.CheckBox()
        Me.CheckSetTraceActivate = New System.Windows.Forms.CheckBox()
        Me.TabDisplay = New System.Windows.Forms.TabPage()
        Me.XslFolderLabel = New System.Windows.Forms.Label()
        Me.ListLanguage = New System.Windows.Forms.ComboBox()
        Me.TabColor = New System.Windows.Forms.TabPage()
        Me.GroupTableColor = New System.Windows.Forms.GroupBox()
        Me.LabelTableTextColor = New System.Windows.Forms.Label()
        Me.LabelTableRemindPrivateColor = New System.Windows.Forms.Label()
        Me.LabelTableRemindColor = New System.Windows.Forms.Label()
        Me.LabelTablePrivateColor = New System.Windows.Forms.Label()
        Me.LabelTableLineColor2 = New System.Windows.Forms.Label()
        Me.LabelTableLineColor1 = New System.Windows.Forms.Label()
        Me.LabelBackgroundColor = New System.Windows.Forms.Label()
        Me.TabBackup = New System.Windows.Forms.TabPage()
        Me.CheckSetBackup = New System.Windows.Forms.CheckBox()
        Me.DatabaseBackupFolderLabel = New System.Windows.Forms.Label()
        Me.CheckAutoBackupMonth = New System.Windows.Forms.CheckBox()
        Me.OptionAutoBackupValue = New System.Windows.Forms.Label()
        Me.CheckAutoBackup = New System.Windows.Forms.CheckBox()
        Me.OptionNumberAutoBackup = New System.Windows.Forms.TrackBar()
        Me.TabPageNetWork = New System.Windows.Forms.TabPage()
        Me.GroupPhone = New System.Windows.Forms.GroupBox()
        Me.CheckSetPhoneWeb = New System.Windows.Forms.CheckBox()
        Me.CheckSetSkype = New System.Windows.Forms.CheckBox()
        Me.CheckSetPhoneProgram = New System.Windows.Forms.CheckBox()
        Me.TextPhoneProgram = New System.Windows.Forms.TextBox()
        Me.CheckSetSkypeApp = New System.Windows.Forms.CheckBox()
        Me.GroupNetwork = New System.Windows.Forms.GroupBox()
        Me.PictureNetwork = New System.Windows.Forms.PictureBox()
        Me.TabPageInfo = New System.Windows.Forms.TabPage()
        Me.LinkYoutube = New System.Windows.Forms.LinkLabel()
        Me.LinkBlog = New System.Windows.Forms.LinkLabel()
        Me.LinkWebSite = New System.Windows.Forms.LinkLabel()
        Me.LinkAbout = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ImageListIcon = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListNetwork = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        CType(Me.OptionDurationAutoClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureSplitZone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureXslDirConfirm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBackupDirConfirm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutOption.SuspendLayout()
        Me.TabContactManager.SuspendLayout()
        Me.TabPageAddressBook.SuspendLayout()
        Me.TabPageSettings.SuspendLayout()
        Me.TabSettings.SuspendLayout()
        Me.TabOptions.SuspendLayout()
        Me.TabDisplay.SuspendLayout()
        Me.TabColor.SuspendLayout()
        Me.GroupTableColor.SuspendLayout()
        Me.TabBackup.SuspendLayout()
        CType(Me.OptionNumberAutoBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageNetWork.SuspendLayout()
        Me.GroupPhone.SuspendLayout()
        Me.GroupNetwork.SuspendLayout()
        CType(Me.PictureNetwork, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageInfo.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusInfobar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonSettings
        '
        Me.ButtonSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonSettings.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSettings.Location = New System.Drawing.Point(127, 3)
        Me.ButtonSettings.Name = "ButtonSettings"
        Me.ButtonSettings.Size = New System.Drawing.Size(118, 39)
        Me.ButtonSettings.TabIndex = 2
        Me.ButtonSettings.Text = "Options"
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSettings, "Choix de fonctionnement du logiciel")
        Me.ButtonSettings.UseVisualStyleBackColor = False
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Image = CType(resources.GetObject("OK_Button.Image"), System.Drawing.Image)
        Me.OK_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OK_Button.Location = New System.Drawing.Point(399, 384)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(110, 30)
        Me.OK_Button.TabIndex = 9
        Me.OK_Button.Text = "Fermer"
        Me.OK_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.OK_Button, "Ferme l'écran")
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonHelp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHelp.Image = My.Resources.Resources.Help
        Me.ButtonHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelp.Location = New System.Drawing.Point(15, 384)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(110, 30)
        Me.ButtonHelp.TabIndex = 44
        Me.ButtonHelp.Text = "Aide"
        Me.ButtonHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonHelp, "Affiche l'aide dédiée à cet écran")
        Me.ButtonHelp.UseVisualStyleBackColor = False
        Me.ButtonHelp.Visible = False
        '
        'CheckTrayAddressBookAccess
        '
        Me.CheckTrayAddressBookAccess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckTrayAddressBookAccess.AutoEllipsis = True
        Me.CheckTrayAddressBookAccess.Checked = True
        Me.CheckTrayAddressBookAccess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckTrayAddressBookAccess.Location = New System.Drawing.Point(11, 35)
        Me.CheckTrayAddressBookAccess.Name = "CheckTrayAddressBookAccess"
        Me.CheckTrayAddressBookAccess.Size = New System.Drawing.Size(441, 20)
        Me.CheckTrayAddressBookAccess.TabIndex = 16
        Me.CheckTrayAddressBookAccess.Text = "Activer l'icône de la zone de notification pour lancer le logiciel"
        Me.ToolTipLanguage.SetToolTip(Me.CheckTrayAddressBookAccess, "Afficher et accéder au programme via la barre des tâches Windows")
        Me.CheckTrayAddressBookAccess.UseVisualStyleBackColor = True
        Me.CheckTrayAddressBookAccess.Visible = False
        '
        'CheckOpenLastAddressBook
        '
        Me.CheckOpenLastAddressBook.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckOpenLastAddressBook.AutoEllipsis = True
        Me.CheckOpenLastAddressBook.Checked = True
        Me.CheckOpenLastAddressBook.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckOpenLastAddressBook.Location = New System.Drawing.Point(11, 5)
        Me.CheckOpenLastAddressBook.Name = "CheckOpenLastAddressBook"
        Me.CheckOpenLastAddressBook.Size = New System.Drawing.Size(441, 20)
        Me.CheckOpenLastAddressBook.TabIndex = 14
        Me.CheckOpenLastAddressBook.Text = "Ouvrir automatiquement la dernière Base consultée"
        Me.ToolTipLanguage.SetToolTip(Me.CheckOpenLastAddressBook, "La dernière Base consultée sera ouverte automatiquement au lancement du programme" &
        "")
        Me.CheckOpenLastAddressBook.UseVisualStyleBackColor = True
        '
        'ButtonLaunchCAM
        '
        Me.ButtonLaunchCAM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonLaunchCAM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonLaunchCAM.Location = New System.Drawing.Point(11, 272)
        Me.ButtonLaunchCAM.Name = "ButtonLaunchCAM"
        Me.ButtonLaunchCAM.Size = New System.Drawing.Size(160, 26)
        Me.ButtonLaunchCAM.TabIndex = 0
        Me.ButtonLaunchCAM.Text = "Contact Manager..."
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLaunchCAM, "Ouverture de Contact Manager")
        Me.ButtonLaunchCAM.UseVisualStyleBackColor = True
        '
        'OptionDurationAutoClose
        '
        Me.OptionDurationAutoClose.BackColor = System.Drawing.Color.White
        Me.OptionDurationAutoClose.Location = New System.Drawing.Point(108, 105)
        Me.OptionDurationAutoClose.Maximum = 30
        Me.OptionDurationAutoClose.Name = "OptionDurationAutoClose"
        Me.OptionDurationAutoClose.Size = New System.Drawing.Size(210, 45)
        Me.OptionDurationAutoClose.TabIndex = 15
        Me.ToolTipLanguage.SetToolTip(Me.OptionDurationAutoClose, "Durée en minutes avant une fermeture automatique de la base courante")
        Me.OptionDurationAutoClose.Value = 6
        '
        'ButtonOpenTraceView
        '
        Me.ButtonOpenTraceView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOpenTraceView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOpenTraceView.Location = New System.Drawing.Point(259, 239)
        Me.ButtonOpenTraceView.Name = "ButtonOpenTraceView"
        Me.ButtonOpenTraceView.Size = New System.Drawing.Size(183, 26)
        Me.ButtonOpenTraceView.TabIndex = 13
        Me.ButtonOpenTraceView.Text = "Activités du Logiciel..."
        Me.ToolTipLanguage.SetToolTip(Me.ButtonOpenTraceView, "Affichage de l'ensembles des traces enregistrées d'activités du logiciel")
        Me.ButtonOpenTraceView.UseVisualStyleBackColor = True
        '
        'PictureSplitZone
        '
        Me.PictureSplitZone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureSplitZone.Image = My.Resources.Resources.SplitHorizontal
        Me.PictureSplitZone.Location = New System.Drawing.Point(361, 116)
        Me.PictureSplitZone.Name = "PictureSplitZone"
        Me.PictureSplitZone.Size = New System.Drawing.Size(78, 9)
        Me.PictureSplitZone.TabIndex = 41
        Me.PictureSplitZone.TabStop = False
        Me.ToolTipLanguage.SetToolTip(Me.PictureSplitZone, "Image affichée pour désigner les séparateurs graphiques")
        '
        'CheckDisplaySplitZone
        '
        Me.CheckDisplaySplitZone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDisplaySplitZone.AutoEllipsis = True
        Me.CheckDisplaySplitZone.Checked = True
        Me.CheckDisplaySplitZone.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDisplaySplitZone.Location = New System.Drawing.Point(11, 111)
        Me.CheckDisplaySplitZone.Name = "CheckDisplaySplitZone"
        Me.CheckDisplaySplitZone.Size = New System.Drawing.Size(344, 18)
        Me.CheckDisplaySplitZone.TabIndex = 40
        Me.CheckDisplaySplitZone.Text = "Afficher l'image de séparation des zones sur l'écran principal :"
        Me.ToolTipLanguage.SetToolTip(Me.CheckDisplaySplitZone, "Option d'affichage des séprateurs")
        Me.CheckDisplaySplitZone.UseVisualStyleBackColor = True
        '
        'PictureXslDirConfirm
        '
        Me.PictureXslDirConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureXslDirConfirm.BackColor = System.Drawing.Color.Transparent
        Me.PictureXslDirConfirm.Image = CType(resources.GetObject("PictureXslDirConfirm.Image"), System.Drawing.Image)
        Me.PictureXslDirConfirm.Location = New System.Drawing.Point(12, 248)
        Me.PictureXslDirConfirm.Name = "PictureXslDirConfirm"
        Me.PictureXslDirConfirm.Size = New System.Drawing.Size(16, 16)
        Me.PictureXslDirConfirm.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureXslDirConfirm.TabIndex = 39
        Me.PictureXslDirConfirm.TabStop = False
        Me.ToolTipLanguage.SetToolTip(Me.PictureXslDirConfirm, "Indicateur d'existence ou non du répertoire de destination")
        '
        'XslFolderText
        '
        Me.XslFolderText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XslFolderText.Location = New System.Drawing.Point(34, 246)
        Me.XslFolderText.Name = "XslFolderText"
        Me.XslFolderText.ReadOnly = True
        Me.XslFolderText.Size = New System.Drawing.Size(374, 20)
        Me.XslFolderText.TabIndex = 35
        Me.ToolTipLanguage.SetToolTip(Me.XslFolderText, "Répertoire utilisé pour les originaux des templates Xsl et Css")
        '
        'ButtonXslFolder
        '
        Me.ButtonXslFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonXslFolder.FlatAppearance.BorderSize = 0
        Me.ButtonXslFolder.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonXslFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonXslFolder.Image = My.Resources.Resources.folder
        Me.ButtonXslFolder.Location = New System.Drawing.Point(414, 245)
        Me.ButtonXslFolder.Name = "ButtonXslFolder"
        Me.ButtonXslFolder.Size = New System.Drawing.Size(25, 22)
        Me.ButtonXslFolder.TabIndex = 36
        Me.ToolTipLanguage.SetToolTip(Me.ButtonXslFolder, "Sélection du répertoire source des fichiers Xsl et Css")
        Me.ButtonXslFolder.UseVisualStyleBackColor = True
        '
        'CheckDisplayFirstnameUpper
        '
        Me.CheckDisplayFirstnameUpper.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDisplayFirstnameUpper.AutoEllipsis = True
        Me.CheckDisplayFirstnameUpper.Checked = True
        Me.CheckDisplayFirstnameUpper.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDisplayFirstnameUpper.Location = New System.Drawing.Point(11, 51)
        Me.CheckDisplayFirstnameUpper.Name = "CheckDisplayFirstnameUpper"
        Me.CheckDisplayFirstnameUpper.Size = New System.Drawing.Size(431, 18)
        Me.CheckDisplayFirstnameUpper.TabIndex = 19
        Me.CheckDisplayFirstnameUpper.Text = "Première lettre Prénom et Surnom en MAJUSCULES"
        Me.ToolTipLanguage.SetToolTip(Me.CheckDisplayFirstnameUpper, "Option d'affichage sur les Contacts")
        Me.CheckDisplayFirstnameUpper.UseVisualStyleBackColor = True
        '
        'CheckDisplayLastnameUpper
        '
        Me.CheckDisplayLastnameUpper.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDisplayLastnameUpper.AutoEllipsis = True
        Me.CheckDisplayLastnameUpper.Checked = True
        Me.CheckDisplayLastnameUpper.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDisplayLastnameUpper.Location = New System.Drawing.Point(11, 21)
        Me.CheckDisplayLastnameUpper.Name = "CheckDisplayLastnameUpper"
        Me.CheckDisplayLastnameUpper.Size = New System.Drawing.Size(431, 18)
        Me.CheckDisplayLastnameUpper.TabIndex = 18
        Me.CheckDisplayLastnameUpper.Text = "Nom de Famille toujours en MAJUSCULES"
        Me.ToolTipLanguage.SetToolTip(Me.CheckDisplayLastnameUpper, "Option d'affichage sur les Contacts")
        Me.CheckDisplayLastnameUpper.UseVisualStyleBackColor = True
        '
        'CheckDisplaySplashScreen
        '
        Me.CheckDisplaySplashScreen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDisplaySplashScreen.AutoEllipsis = True
        Me.CheckDisplaySplashScreen.Checked = True
        Me.CheckDisplaySplashScreen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDisplaySplashScreen.Location = New System.Drawing.Point(11, 81)
        Me.CheckDisplaySplashScreen.Name = "CheckDisplaySplashScreen"
        Me.CheckDisplaySplashScreen.Size = New System.Drawing.Size(431, 18)
        Me.CheckDisplaySplashScreen.TabIndex = 17
        Me.CheckDisplaySplashScreen.Text = "Afficher l'écran de démarrage du programme"
        Me.ToolTipLanguage.SetToolTip(Me.CheckDisplaySplashScreen, "Option d'affichage au lancement du programme")
        Me.CheckDisplaySplashScreen.UseVisualStyleBackColor = True
        '
        'ButtonOpenLabelDatabase
        '
        Me.ButtonOpenLabelDatabase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOpenLabelDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOpenLabelDatabase.Location = New System.Drawing.Point(262, 177)
        Me.ButtonOpenLabelDatabase.Name = "ButtonOpenLabelDatabase"
        Me.ButtonOpenLabelDatabase.Size = New System.Drawing.Size(180, 26)
        Me.ButtonOpenLabelDatabase.TabIndex = 14
        Me.ButtonOpenLabelDatabase.Text = "Base des Labels et Messages..."
        Me.ToolTipLanguage.SetToolTip(Me.ButtonOpenLabelDatabase, "Edition de la base des Labels et Messages...")
        Me.ButtonOpenLabelDatabase.UseVisualStyleBackColor = True
        '
        'LabelLanguage
        '
        Me.LabelLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelLanguage.AutoEllipsis = True
        Me.LabelLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.LabelLanguage.Location = New System.Drawing.Point(9, 158)
        Me.LabelLanguage.Name = "LabelLanguage"
        Me.LabelLanguage.Size = New System.Drawing.Size(430, 18)
        Me.LabelLanguage.TabIndex = 15
        Me.LabelLanguage.Text = "Langue utilisée par les interfaces graphiques :"
        Me.LabelLanguage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipLanguage.SetToolTip(Me.LabelLanguage, "Language utilisé pour l'affichage des Labels et Messages")
        '
        'ButtonDefaultTableTextColor
        '
        Me.ButtonDefaultTableTextColor.BackColor = System.Drawing.Color.Black
        Me.ButtonDefaultTableTextColor.FlatAppearance.BorderSize = 0
        Me.ButtonDefaultTableTextColor.ForeColor = System.Drawing.Color.White
        Me.ButtonDefaultTableTextColor.Location = New System.Drawing.Point(19, 164)
        Me.ButtonDefaultTableTextColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonDefaultTableTextColor.Name = "ButtonDefaultTableTextColor"
        Me.ButtonDefaultTableTextColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonDefaultTableTextColor.TabIndex = 61
        Me.ButtonDefaultTableTextColor.Text = ">"
        Me.ButtonDefaultTableTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDefaultTableTextColor, "Change la couleur par celle par défaut")
        Me.ButtonDefaultTableTextColor.UseVisualStyleBackColor = False
        '
        'ButtonSelectTableTextColor
        '
        Me.ButtonSelectTableTextColor.BackColor = System.Drawing.Color.Black
        Me.ButtonSelectTableTextColor.FlatAppearance.BorderSize = 0
        Me.ButtonSelectTableTextColor.Location = New System.Drawing.Point(47, 164)
        Me.ButtonSelectTableTextColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectTableTextColor.Name = "ButtonSelectTableTextColor"
        Me.ButtonSelectTableTextColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectTableTextColor.TabIndex = 60
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectTableTextColor, "Clicquer pour sélectionner une nouvelle couleur")
        Me.ButtonSelectTableTextColor.UseVisualStyleBackColor = False
        '
        'ButtonDefaultTableRemindPrivateColor
        '
        Me.ButtonDefaultTableRemindPrivateColor.BackColor = System.Drawing.Color.LightBlue
        Me.ButtonDefaultTableRemindPrivateColor.FlatAppearance.BorderSize = 0
        Me.ButtonDefaultTableRemindPrivateColor.Location = New System.Drawing.Point(19, 132)
        Me.ButtonDefaultTableRemindPrivateColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonDefaultTableRemindPrivateColor.Name = "ButtonDefaultTableRemindPrivateColor"
        Me.ButtonDefaultTableRemindPrivateColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonDefaultTableRemindPrivateColor.TabIndex = 58
        Me.ButtonDefaultTableRemindPrivateColor.Text = ">"
        Me.ButtonDefaultTableRemindPrivateColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDefaultTableRemindPrivateColor, "Change la couleur par celle par défaut")
        Me.ButtonDefaultTableRemindPrivateColor.UseVisualStyleBackColor = False
        '
        'ButtonSelectTableRemindPrivateColor
        '
        Me.ButtonSelectTableRemindPrivateColor.BackColor = System.Drawing.Color.LightBlue
        Me.ButtonSelectTableRemindPrivateColor.FlatAppearance.BorderSize = 0
        Me.ButtonSelectTableRemindPrivateColor.Location = New System.Drawing.Point(47, 132)
        Me.ButtonSelectTableRemindPrivateColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectTableRemindPrivateColor.Name = "ButtonSelectTableRemindPrivateColor"
        Me.ButtonSelectTableRemindPrivateColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectTableRemindPrivateColor.TabIndex = 57
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectTableRemindPrivateColor, "Clicquer pour sélectionner une nouvelle couleur")
        Me.ButtonSelectTableRemindPrivateColor.UseVisualStyleBackColor = False
        '
        'ButtonDefaultTableRemindColor
        '
        Me.ButtonDefaultTableRemindColor.BackColor = System.Drawing.Color.Yellow
        Me.ButtonDefaultTableRemindColor.FlatAppearance.BorderSize = 0
        Me.ButtonDefaultTableRemindColor.Location = New System.Drawing.Point(19, 107)
        Me.ButtonDefaultTableRemindColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonDefaultTableRemindColor.Name = "ButtonDefaultTableRemindColor"
        Me.ButtonDefaultTableRemindColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonDefaultTableRemindColor.TabIndex = 55
        Me.ButtonDefaultTableRemindColor.Text = ">"
        Me.ButtonDefaultTableRemindColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDefaultTableRemindColor, "Change la couleur par celle par défaut")
        Me.ButtonDefaultTableRemindColor.UseVisualStyleBackColor = False
        '
        'ButtonSelectTableRemindColor
        '
        Me.ButtonSelectTableRemindColor.BackColor = System.Drawing.Color.Yellow
        Me.ButtonSelectTableRemindColor.FlatAppearance.BorderSize = 0
        Me.ButtonSelectTableRemindColor.Location = New System.Drawing.Point(47, 107)
        Me.ButtonSelectTableRemindColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectTableRemindColor.Name = "ButtonSelectTableRemindColor"
        Me.ButtonSelectTableRemindColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectTableRemindColor.TabIndex = 54
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectTableRemindColor, "Clicquer pour sélectionner une nouvelle couleur")
        Me.ButtonSelectTableRemindColor.UseVisualStyleBackColor = False
        '
        'ButtonDefaultTablePrivateColor
        '
        Me.ButtonDefaultTablePrivateColor.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonDefaultTablePrivateColor.FlatAppearance.BorderSize = 0
        Me.ButtonDefaultTablePrivateColor.Location = New System.Drawing.Point(19, 82)
        Me.ButtonDefaultTablePrivateColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonDefaultTablePrivateColor.Name = "ButtonDefaultTablePrivateColor"
        Me.ButtonDefaultTablePrivateColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonDefaultTablePrivateColor.TabIndex = 52
        Me.ButtonDefaultTablePrivateColor.Text = ">"
        Me.ButtonDefaultTablePrivateColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDefaultTablePrivateColor, "Change la couleur par celle par défaut")
        Me.ButtonDefaultTablePrivateColor.UseVisualStyleBackColor = False
        '
        'ButtonSelectTablePrivateColor
        '
        Me.ButtonSelectTablePrivateColor.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonSelectTablePrivateColor.FlatAppearance.BorderSize = 0
        Me.ButtonSelectTablePrivateColor.Location = New System.Drawing.Point(47, 82)
        Me.ButtonSelectTablePrivateColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectTablePrivateColor.Name = "ButtonSelectTablePrivateColor"
        Me.ButtonSelectTablePrivateColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectTablePrivateColor.TabIndex = 51
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectTablePrivateColor, "Clicquer pour sélectionner une nouvelle couleur")
        Me.ButtonSelectTablePrivateColor.UseVisualStyleBackColor = False
        '
        'ButtonDefaultTableLineColor2
        '
        Me.ButtonDefaultTableLineColor2.BackColor = System.Drawing.Color.White
        Me.ButtonDefaultTableLineColor2.FlatAppearance.BorderSize = 0
        Me.ButtonDefaultTableLineColor2.Location = New System.Drawing.Point(19, 49)
        Me.ButtonDefaultTableLineColor2.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonDefaultTableLineColor2.Name = "ButtonDefaultTableLineColor2"
        Me.ButtonDefaultTableLineColor2.Size = New System.Drawing.Size(24, 24)
        Me.ButtonDefaultTableLineColor2.TabIndex = 49
        Me.ButtonDefaultTableLineColor2.Text = ">"
        Me.ButtonDefaultTableLineColor2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDefaultTableLineColor2, "Change la couleur par celle par défaut")
        Me.ButtonDefaultTableLineColor2.UseVisualStyleBackColor = False
        '
        'ButtonSelectTableLineColor2
        '
        Me.ButtonSelectTableLineColor2.BackColor = System.Drawing.Color.White
        Me.ButtonSelectTableLineColor2.FlatAppearance.BorderSize = 0
        Me.ButtonSelectTableLineColor2.Location = New System.Drawing.Point(47, 49)
        Me.ButtonSelectTableLineColor2.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectTableLineColor2.Name = "ButtonSelectTableLineColor2"
        Me.ButtonSelectTableLineColor2.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectTableLineColor2.TabIndex = 48
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectTableLineColor2, "Clicquer pour sélectionner une nouvelle couleur")
        Me.ButtonSelectTableLineColor2.UseVisualStyleBackColor = False
        '
        'ButtonDefaultTableLineColor1
        '
        Me.ButtonDefaultTableLineColor1.BackColor = System.Drawing.Color.LightGray
        Me.ButtonDefaultTableLineColor1.FlatAppearance.BorderSize = 0
        Me.ButtonDefaultTableLineColor1.Location = New System.Drawing.Point(19, 24)
        Me.ButtonDefaultTableLineColor1.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonDefaultTableLineColor1.Name = "ButtonDefaultTableLineColor1"
        Me.ButtonDefaultTableLineColor1.Size = New System.Drawing.Size(24, 24)
        Me.ButtonDefaultTableLineColor1.TabIndex = 46
        Me.ButtonDefaultTableLineColor1.Text = ">"
        Me.ButtonDefaultTableLineColor1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDefaultTableLineColor1, "Change la couleur par celle par défaut")
        Me.ButtonDefaultTableLineColor1.UseVisualStyleBackColor = False
        '
        'ButtonSelectTableLineColor1
        '
        Me.ButtonSelectTableLineColor1.BackColor = System.Drawing.Color.LightGray
        Me.ButtonSelectTableLineColor1.FlatAppearance.BorderSize = 0
        Me.ButtonSelectTableLineColor1.Location = New System.Drawing.Point(47, 24)
        Me.ButtonSelectTableLineColor1.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectTableLineColor1.Name = "ButtonSelectTableLineColor1"
        Me.ButtonSelectTableLineColor1.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectTableLineColor1.TabIndex = 45
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectTableLineColor1, "Clicquer pour sélectionner une nouvelle couleur")
        Me.ButtonSelectTableLineColor1.UseVisualStyleBackColor = False
        '
        'ButtonDefaultBackgroundColor
        '
        Me.ButtonDefaultBackgroundColor.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ButtonDefaultBackgroundColor.FlatAppearance.BorderSize = 0
        Me.ButtonDefaultBackgroundColor.Location = New System.Drawing.Point(15, 17)
        Me.ButtonDefaultBackgroundColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonDefaultBackgroundColor.Name = "ButtonDefaultBackgroundColor"
        Me.ButtonDefaultBackgroundColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonDefaultBackgroundColor.TabIndex = 44
        Me.ButtonDefaultBackgroundColor.Text = ">"
        Me.ButtonDefaultBackgroundColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDefaultBackgroundColor, "Change la couleur par celle par défaut")
        Me.ButtonDefaultBackgroundColor.UseVisualStyleBackColor = False
        '
        'ButtonSelectBackgroundColor
        '
        Me.ButtonSelectBackgroundColor.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ButtonSelectBackgroundColor.FlatAppearance.BorderSize = 0
        Me.ButtonSelectBackgroundColor.Location = New System.Drawing.Point(43, 17)
        Me.ButtonSelectBackgroundColor.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectBackgroundColor.Name = "ButtonSelectBackgroundColor"
        Me.ButtonSelectBackgroundColor.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectBackgroundColor.TabIndex = 43
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectBackgroundColor, "Clicquer pour sélectionner une nouvelle couleur")
        Me.ButtonSelectBackgroundColor.UseVisualStyleBackColor = False
        '
        'PictureBackupDirConfirm
        '
        Me.PictureBackupDirConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBackupDirConfirm.BackColor = System.Drawing.Color.Transparent
        Me.PictureBackupDirConfirm.Image = CType(resources.GetObject("PictureBackupDirConfirm.Image"), System.Drawing.Image)
        Me.PictureBackupDirConfirm.Location = New System.Drawing.Point(12, 248)
        Me.PictureBackupDirConfirm.Name = "PictureBackupDirConfirm"
        Me.PictureBackupDirConfirm.Size = New System.Drawing.Size(16, 16)
        Me.PictureBackupDirConfirm.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBackupDirConfirm.TabIndex = 34
        Me.PictureBackupDirConfirm.TabStop = False
        Me.ToolTipLanguage.SetToolTip(Me.PictureBackupDirConfirm, "Indicateur d'existence ou non du répertoire de destination")
        '
        'BackupFolderText
        '
        Me.BackupFolderText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackupFolderText.Location = New System.Drawing.Point(34, 246)
        Me.BackupFolderText.Name = "BackupFolderText"
        Me.BackupFolderText.ReadOnly = True
        Me.BackupFolderText.Size = New System.Drawing.Size(374, 20)
        Me.BackupFolderText.TabIndex = 32
        Me.ToolTipLanguage.SetToolTip(Me.BackupFolderText, "Répertoire utilisé pour les sauvegardes automatisées des données")
        '
        'ButtonBackupFolder
        '
        Me.ButtonBackupFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBackupFolder.FlatAppearance.BorderSize = 0
        Me.ButtonBackupFolder.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonBackupFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonBackupFolder.Image = My.Resources.Resources.folder
        Me.ButtonBackupFolder.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonBackupFolder.Location = New System.Drawing.Point(414, 246)
        Me.ButtonBackupFolder.Name = "ButtonBackupFolder"
        Me.ButtonBackupFolder.Size = New System.Drawing.Size(25, 22)
        Me.ButtonBackupFolder.TabIndex = 33
        Me.ToolTipLanguage.SetToolTip(Me.ButtonBackupFolder, "Sélection du répertoire de destination des sauvegardes")
        Me.ButtonBackupFolder.UseVisualStyleBackColor = True
        '
        'ButtonSelectPhoneProgram
        '
        Me.ButtonSelectPhoneProgram.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectPhoneProgram.Enabled = False
        Me.ButtonSelectPhoneProgram.FlatAppearance.BorderSize = 0
        Me.ButtonSelectPhoneProgram.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectPhoneProgram.Image = My.Resources.Resources.folder
        Me.ButtonSelectPhoneProgram.Location = New System.Drawing.Point(407, 103)
        Me.ButtonSelectPhoneProgram.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectPhoneProgram.Name = "ButtonSelectPhoneProgram"
        Me.ButtonSelectPhoneProgram.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectPhoneProgram.TabIndex = 20
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectPhoneProgram, "Sélection d'un programme pour téléphoner")
        Me.ButtonSelectPhoneProgram.UseVisualStyleBackColor = True
        '
        'ButtonConfHTTP
        '
        Me.ButtonConfHTTP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonConfHTTP.Location = New System.Drawing.Point(39, 20)
        Me.ButtonConfHTTP.Name = "ButtonConfHTTP"
        Me.ButtonConfHTTP.Size = New System.Drawing.Size(160, 26)
        Me.ButtonConfHTTP.TabIndex = 4
        Me.ButtonConfHTTP.Text = "Configuration Serveur..."
        Me.ToolTipLanguage.SetToolTip(Me.ButtonConfHTTP, "Edition des paramètres d'échanges sur le réseau")
        Me.ButtonConfHTTP.UseVisualStyleBackColor = True
        '
        'ButtonSystemInfo
        '
        Me.ButtonSystemInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSystemInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSystemInfo.Location = New System.Drawing.Point(307, 272)
        Me.ButtonSystemInfo.Name = "ButtonSystemInfo"
        Me.ButtonSystemInfo.Size = New System.Drawing.Size(148, 26)
        Me.ButtonSystemInfo.TabIndex = 8
        Me.ButtonSystemInfo.Text = "Information Système..."
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSystemInfo, "Affiche d'une fenêtre avec les informations du systèmes")
        Me.ButtonSystemInfo.UseVisualStyleBackColor = True
        '
        'ButtonCheckRelease
        '
        Me.ButtonCheckRelease.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCheckRelease.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCheckRelease.Location = New System.Drawing.Point(11, 272)
        Me.ButtonCheckRelease.Name = "ButtonCheckRelease"
        Me.ButtonCheckRelease.Size = New System.Drawing.Size(148, 26)
        Me.ButtonCheckRelease.TabIndex = 3
        Me.ButtonCheckRelease.Text = "Vérification Version..."
        Me.ToolTipLanguage.SetToolTip(Me.ButtonCheckRelease, "Vérification par Internet sur la disponibilité d'une nouvelle version logicielle")
        Me.ButtonCheckRelease.UseVisualStyleBackColor = True
        '
        'TextPhoneWeb
        '
        Me.TextPhoneWeb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextPhoneWeb.Enabled = False
        Me.TextPhoneWeb.Location = New System.Drawing.Point(37, 166)
        Me.TextPhoneWeb.Margin = New System.Windows.Forms.Padding(2)
        Me.TextPhoneWeb.Name = "TextPhoneWeb"
        Me.TextPhoneWeb.Size = New System.Drawing.Size(394, 20)
        Me.TextPhoneWeb.TabIndex = 29
        Me.TextPhoneWeb.Text = "https://ssl.keyyo.com/makecall.html?ACCOUNT=<keyyo_id>&CALLEE=<telephone>&CALLEE_N" &
        "AME=<name> "
        Me.ToolTipLanguage.SetToolTip(Me.TextPhoneWeb, "Remplace <telephone> par le numéro et <name> par le nom du destinataire")
        '
        'TableLayoutOption
        '
        Me.TableLayoutOption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutOption.ColumnCount = 4
        Me.TableLayoutOption.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutOption.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutOption.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutOption.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutOption.Controls.Add(Me.ButtonSettings, 1, 0)
        Me.TableLayoutOption.Controls.Add(Me.ButtonAddressBook, 0, 0)
        Me.TableLayoutOption.Controls.Add(Me.ButtonNetwork, 2, 0)
        Me.TableLayoutOption.Controls.Add(Me.ButtonInfo, 3, 0)
        Me.TableLayoutOption.Controls.Add(Me.TabContactManager, 0, 1)
        Me.TableLayoutOption.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutOption.Name = "TableLayoutOption"
        Me.TableLayoutOption.RowCount = 2
        Me.TableLayoutOption.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.58503!))
        Me.TableLayoutOption.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 87.41497!))
        Me.TableLayoutOption.Size = New System.Drawing.Size(497, 364)
        Me.TableLayoutOption.TabIndex = 7
        '
        'ButtonAddressBook
        '
        Me.ButtonAddressBook.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonAddressBook.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonAddressBook.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAddressBook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAddressBook.Location = New System.Drawing.Point(3, 3)
        Me.ButtonAddressBook.Name = "ButtonAddressBook"
        Me.ButtonAddressBook.Size = New System.Drawing.Size(118, 39)
        Me.ButtonAddressBook.TabIndex = 1
        Me.ButtonAddressBook.Text = "Bases de Données"
        Me.ButtonAddressBook.UseVisualStyleBackColor = False
        '
        'ButtonNetwork
        '
        Me.ButtonNetwork.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonNetwork.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonNetwork.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonNetwork.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonNetwork.Location = New System.Drawing.Point(251, 3)
        Me.ButtonNetwork.Name = "ButtonNetwork"
        Me.ButtonNetwork.Size = New System.Drawing.Size(118, 39)
        Me.ButtonNetwork.TabIndex = 4
        Me.ButtonNetwork.Text = "Communication"
        Me.ButtonNetwork.UseVisualStyleBackColor = False
        '
        'ButtonInfo
        '
        Me.ButtonInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonInfo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonInfo.Location = New System.Drawing.Point(375, 3)
        Me.ButtonInfo.Name = "ButtonInfo"
        Me.ButtonInfo.Size = New System.Drawing.Size(119, 39)
        Me.ButtonInfo.TabIndex = 3
        Me.ButtonInfo.Text = "Information"
        Me.ButtonInfo.UseVisualStyleBackColor = False
        '
        'TabContactManager
        '
        Me.TabContactManager.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.TabContactManager.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutOption.SetColumnSpan(Me.TabContactManager, 4)
        Me.TabContactManager.Controls.Add(Me.TabPageAddressBook)
        Me.TabContactManager.Controls.Add(Me.TabPageSettings)
        Me.TabContactManager.Controls.Add(Me.TabPageNetWork)
        Me.TabContactManager.Controls.Add(Me.TabPageInfo)
        Me.TabContactManager.Location = New System.Drawing.Point(3, 48)
        Me.TabContactManager.Multiline = True
        Me.TabContactManager.Name = "TabContactManager"
        Me.TabContactManager.SelectedIndex = 0
        Me.TabContactManager.Size = New System.Drawing.Size(491, 313)
        Me.TabContactManager.TabIndex = 0
        Me.TabContactManager.TabStop = False
        '
        'TabPageAddressBook
        '
        Me.TabPageAddressBook.Controls.Add(Me.CheckTrayAddressBookAccess)
        Me.TabPageAddressBook.Controls.Add(Me.CheckOpenLastAddressBook)
        Me.TabPageAddressBook.Controls.Add(Me.LabelLastDatabase)
        Me.TabPageAddressBook.Controls.Add(Me.FileMenuRecentFile3)
        Me.TabPageAddressBook.Controls.Add(Me.FileMenuRecentFile2)
        Me.TabPageAddressBook.Controls.Add(Me.ButtonLaunchCAM)
        Me.TabPageAddressBook.Controls.Add(Me.FileMenuRecentFile1)
        Me.TabPageAddressBook.Location = New System.Drawing.Point(4, 4)
        Me.TabPageAddressBook.Name = "TabPageAddressBook"
        Me.TabPageAddressBook.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAddressBook.Size = New System.Drawing.Size(464, 305)
        Me.TabPageAddressBook.TabIndex = 0
        Me.TabPageAddressBook.Text = "Bases"
        Me.TabPageAddressBook.UseVisualStyleBackColor = True
        '
        'LabelLastDatabase
        '
        Me.LabelLastDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelLastDatabase.AutoEllipsis = True
        Me.LabelLastDatabase.Font = New System.Drawing.Font("Lucida Sans", 12.0!)
        Me.LabelLastDatabase.Location = New System.Drawing.Point(10, 88)
        Me.LabelLastDatabase.Name = "LabelLastDatabase"
        Me.LabelLastDatabase.Size = New System.Drawing.Size(444, 22)
        Me.LabelLastDatabase.TabIndex = 11
        Me.LabelLastDatabase.Text = "Trois dernières Bases accédées :"
        '
        'FileMenuRecentFile3
        '
        Me.FileMenuRecentFile3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileMenuRecentFile3.AutoEllipsis = True
        Me.FileMenuRecentFile3.BackColor = System.Drawing.Color.PaleGreen
        Me.FileMenuRecentFile3.Font = New System.Drawing.Font("Lucida Sans", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileMenuRecentFile3.Location = New System.Drawing.Point(10, 183)
        Me.FileMenuRecentFile3.Name = "FileMenuRecentFile3"
        Me.FileMenuRecentFile3.Size = New System.Drawing.Size(444, 28)
        Me.FileMenuRecentFile3.TabIndex = 10
        Me.FileMenuRecentFile3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FileMenuRecentFile2
        '
        Me.FileMenuRecentFile2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileMenuRecentFile2.AutoEllipsis = True
        Me.FileMenuRecentFile2.BackColor = System.Drawing.Color.PaleGreen
        Me.FileMenuRecentFile2.Font = New System.Drawing.Font("Lucida Sans", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileMenuRecentFile2.Location = New System.Drawing.Point(10, 148)
        Me.FileMenuRecentFile2.Name = "FileMenuRecentFile2"
        Me.FileMenuRecentFile2.Size = New System.Drawing.Size(444, 28)
        Me.FileMenuRecentFile2.TabIndex = 9
        Me.FileMenuRecentFile2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FileMenuRecentFile1
        '
        Me.FileMenuRecentFile1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileMenuRecentFile1.AutoEllipsis = True
        Me.FileMenuRecentFile1.BackColor = System.Drawing.Color.PaleGreen
        Me.FileMenuRecentFile1.Font = New System.Drawing.Font("Lucida Sans", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileMenuRecentFile1.Location = New System.Drawing.Point(10, 113)
        Me.FileMenuRecentFile1.Name = "FileMenuRecentFile1"
        Me.FileMenuRecentFile1.Size = New System.Drawing.Size(444, 28)
        Me.FileMenuRecentFile1.TabIndex = 2
        Me.FileMenuRecentFile1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageSettings
        '
        Me.TabPageSettings.Controls.Add(Me.TabSettings)
        Me.TabPageSettings.Location = New System.Drawing.Point(4, 4)
        Me.TabPageSettings.Name = "TabPageSettings"
        Me.TabPageSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSettings.Size = New System.Drawing.Size(464, 305)
        Me.TabPageSettings.TabIndex = 1
        Me.TabPageSettings.Text = "Options"
        Me.TabPageSettings.UseVisualStyleBackColor = True
        '
        'TabSettings
        '
        Me.TabSettings.Controls.Add(Me.TabOptions)
        Me.TabSettings.Controls.Add(Me.TabDisplay)
        Me.TabSettings.Controls.Add(Me.TabColor)
        Me.TabSettings.Controls.Add(Me.TabBackup)
        Me.TabSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabSettings.Location = New System.Drawing.Point(3, 3)
        Me.TabSettings.Name = "TabSettings"
        Me.TabSettings.SelectedIndex = 0
        Me.TabSettings.Size = New System.Drawing.Size(458, 299)
        Me.TabSettings.TabIndex = 16
        '
        'TabOptions
        '
        Me.TabOptions.Controls.Add(Me.OptionDurationAutoCloseValue)
        Me.TabOptions.Controls.Add(Me.OptionDurationAutoClose)
        Me.TabOptions.Controls.Add(Me.CheckBoxDatabaseAutoClose)
        Me.TabOptions.Controls.Add(Me.CheckSetProgramRelease)
        Me.TabOptions.Controls.Add(Me.ButtonOpenTraceView)
        Me.TabOptions.Controls.Add(Me.CheckSetBrowser)
        Me.TabOptions.Controls.Add(Me.CheckSetTraceActivate)
        Me.TabOptions.Location = New System.Drawing.Point(4, 22)
        Me.TabOptions.Name = "TabOptions"
        Me.TabOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOptions.Size = New System.Drawing.Size(450, 273)
        Me.TabOptions.TabIndex = 0
        Me.TabOptions.Text = "Options"
        Me.TabOptions.UseVisualStyleBackColor = True
        '
        'OptionDurationAutoCloseValue
        '
        Me.OptionDurationAutoCloseValue.AutoSize = True
        Me.OptionDurationAutoCloseValue.Location = New System.Drawing.Point(324, 105)
        Me.OptionDurationAutoCloseValue.Name = "OptionDurationAutoCloseValue"
        Me.OptionDurationAutoCloseValue.Size = New System.Drawing.Size(19, 13)
        Me.OptionDurationAutoCloseValue.TabIndex = 16
        Me.OptionDurationAutoCloseValue.Text = "10"
        '
        'CheckBoxDatabaseAutoClose
        '
        Me.CheckBoxDatabaseAutoClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxDatabaseAutoClose.AutoEllipsis = True
        Me.CheckBoxDatabaseAutoClose.Checked = True
        Me.CheckBoxDatabaseAutoClose.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxDatabaseAutoClose.Location = New System.Drawing.Point(12, 83)
        Me.CheckBoxDatabaseAutoClose.Name = "CheckBoxDatabaseAutoClose"
        Me.CheckBoxDatabaseAutoClose.Size = New System.Drawing.Size(427, 18)
        Me.CheckBoxDatabaseAutoClose.TabIndex = 14
        Me.CheckBoxDatabaseAutoClose.Text = "Fermeture automatique de la base après une non utilisation en minutes de :"
        Me.CheckBoxDatabaseAutoClose.UseVisualStyleBackColor = True
        '
        'CheckSetProgramRelease
        '
        Me.CheckSetProgramRelease.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetProgramRelease.AutoEllipsis = True
        Me.CheckSetProgramRelease.Checked = True
        Me.CheckSetProgramRelease.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckSetProgramRelease.Location = New System.Drawing.Point(12, 23)
        Me.CheckSetProgramRelease.Name = "CheckSetProgramRelease"
        Me.CheckSetProgramRelease.Size = New System.Drawing.Size(427, 18)
        Me.CheckSetProgramRelease.TabIndex = 10
        Me.CheckSetProgramRelease.Text = "Vérification automatique d'une nouvelle version logicielle"
        Me.CheckSetProgramRelease.UseVisualStyleBackColor = True
        '
        'CheckSetBrowser
        '
        Me.CheckSetBrowser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetBrowser.AutoEllipsis = True
        Me.CheckSetBrowser.Checked = True
        Me.CheckSetBrowser.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckSetBrowser.Location = New System.Drawing.Point(12, 53)
        Me.CheckSetBrowser.Name = "CheckSetBrowser"
        Me.CheckSetBrowser.Size = New System.Drawing.Size(427, 18)
        Me.CheckSetBrowser.TabIndex = 11
        Me.CheckSetBrowser.Text = "Utiliser le navigateur par défaut pour l'affichage des pages/sites Web"
        Me.CheckSetBrowser.UseVisualStyleBackColor = True
        '
        'CheckSetTraceActivate
        '
        Me.CheckSetTraceActivate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetTraceActivate.AutoEllipsis = True
        Me.CheckSetTraceActivate.Location = New System.Drawing.Point(6, 238)
        Me.CheckSetTraceActivate.Name = "CheckSetTraceActivate"
        Me.CheckSetTraceActivate.Size = New System.Drawing.Size(247, 28)
        Me.CheckSetTraceActivate.TabIndex = 12
        Me.CheckSetTraceActivate.Text = "Activer l'enregistrement des traces d'activités"
        Me.CheckSetTraceActivate.UseVisualStyleBackColor = True
        '
        'TabDisplay
        '
        Me.TabDisplay.Controls.Add(Me.PictureSplitZone)
        Me.TabDisplay.Controls.Add(Me.CheckDisplaySplitZone)
        Me.TabDisplay.Controls.Add(Me.PictureXslDirConfirm)
        Me.TabDisplay.Controls.Add(Me.XslFolderLabel)
        Me.TabDisplay.Controls.Add(Me.XslFolderText)
        Me.TabDisplay.Controls.Add(Me.ButtonXslFolder)
        Me.TabDisplay.Controls.Add(Me.CheckDisplayFirstnameUpper)
        Me.TabDisplay.Controls.Add(Me.CheckDisplayLastnameUpper)
        Me.TabDisplay.Controls.Add(Me.CheckDisplaySplashScreen)
        Me.TabDisplay.Controls.Add(Me.ButtonOpenLabelDatabase)
        Me.TabDisplay.Controls.Add(Me.LabelLanguage)
        Me.TabDisplay.Controls.Add(Me.ListLanguage)
        Me.TabDisplay.Location = New System.Drawing.Point(4, 22)
        Me.TabDisplay.Name = "TabDisplay"
        Me.TabDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDisplay.Size = New System.Drawing.Size(450, 273)
        Me.TabDisplay.TabIndex = 1
        Me.TabDisplay.Text = "Affichage"
        Me.TabDisplay.UseVisualStyleBackColor = True
        '
        'XslFolderLabel
        '
        Me.XslFolderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XslFolderLabel.AutoEllipsis = True
        Me.XslFolderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XslFolderLabel.Location = New System.Drawing.Point(9, 225)
        Me.XslFolderLabel.Name = "XslFolderLabel"
        Me.XslFolderLabel.Size = New System.Drawing.Size(430, 18)
        Me.XslFolderLabel.TabIndex = 38
        Me.XslFolderLabel.Text = "Dossier source des fichiers XSL et CSS utilisés à la création d'une nouvelle base " &
        ":"
        Me.XslFolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListLanguage
        '
        Me.ListLanguage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListLanguage.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ListLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListLanguage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ListLanguage.FormattingEnabled = True
        Me.ListLanguage.Location = New System.Drawing.Point(76, 180)
        Me.ListLanguage.Name = "ListLanguage"
        Me.ListLanguage.Size = New System.Drawing.Size(180, 21)
        Me.ListLanguage.TabIndex = 14
        '
        'TabColor
        '
        Me.TabColor.Controls.Add(Me.GroupTableColor)
        Me.TabColor.Controls.Add(Me.ButtonDefaultBackgroundColor)
        Me.TabColor.Controls.Add(Me.LabelBackgroundColor)
        Me.TabColor.Controls.Add(Me.ButtonSelectBackgroundColor)
        Me.TabColor.Location = New System.Drawing.Point(4, 22)
        Me.TabColor.Name = "TabColor"
        Me.TabColor.Size = New System.Drawing.Size(450, 273)
        Me.TabColor.TabIndex = 3
        Me.TabColor.Text = "Couleur"
        Me.TabColor.UseVisualStyleBackColor = True
        '
        'GroupTableColor
        '
        Me.GroupTableColor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupTableColor.Controls.Add(Me.LabelTableTextColor)
        Me.GroupTableColor.Controls.Add(Me.ButtonDefaultTableTextColor)
        Me.GroupTableColor.Controls.Add(Me.ButtonSelectTableTextColor)
        Me.GroupTableColor.Controls.Add(Me.LabelTableRemindPrivateColor)
        Me.GroupTableColor.Controls.Add(Me.ButtonDefaultTableRemindPrivateColor)
        Me.GroupTableColor.Controls.Add(Me.ButtonSelectTableRemindPrivateColor)
        Me.GroupTableColor.Controls.Add(Me.LabelTableRemindColor)
        Me.GroupTableColor.Controls.Add(Me.ButtonDefaultTableRemindColor)
        Me.GroupTableColor.Controls.Add(Me.ButtonSelectTableRemindColor)
        Me.GroupTableColor.Controls.Add(Me.LabelTablePrivateColor)
        Me.GroupTableColor.Controls.Add(Me.ButtonDefaultTablePrivateColor)
        Me.GroupTableColor.Controls.Add(Me.ButtonSelectTablePrivateColor)
        Me.GroupTableColor.Controls.Add(Me.LabelTableLineColor2)
        Me.GroupTableColor.Controls.Add(Me.ButtonDefaultTableLineColor2)
        Me.GroupTableColor.Controls.Add(Me.ButtonSelectTableLineColor2)
        Me.GroupTableColor.Controls.Add(Me.LabelTableLineColor1)
        Me.GroupTableColor.Controls.Add(Me.ButtonDefaultTableLineColor1)
        Me.GroupTableColor.Controls.Add(Me.ButtonSelectTableLineColor1)
        Me.GroupTableColor.Location = New System.Drawing.Point(15, 61)
        Me.GroupTableColor.Name = "GroupTableColor"
        Me.GroupTableColor.Size = New System.Drawing.Size(419, 201)
        Me.GroupTableColor.TabIndex = 45
        Me.GroupTableColor.TabStop = False
        Me.GroupTableColor.Text = " Tableau : fermez le programme pour prendre en compte tous les choix "
        '
        'LabelTableTextColor
        '
        Me.LabelTableTextColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTableTextColor.AutoEllipsis = True
        Me.LabelTableTextColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTableTextColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTableTextColor.Location = New System.Drawing.Point(76, 164)
        Me.LabelTableTextColor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTableTextColor.Name = "LabelTableTextColor"
        Me.LabelTableTextColor.Size = New System.Drawing.Size(325, 24)
        Me.LabelTableTextColor.TabIndex = 62
        Me.LabelTableTextColor.Text = "Couleur du texte affiché dans un Tableau"
        Me.LabelTableTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTableRemindPrivateColor
        '
        Me.LabelTableRemindPrivateColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTableRemindPrivateColor.AutoEllipsis = True
        Me.LabelTableRemindPrivateColor.BackColor = System.Drawing.Color.LightBlue
        Me.LabelTableRemindPrivateColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTableRemindPrivateColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTableRemindPrivateColor.Location = New System.Drawing.Point(76, 132)
        Me.LabelTableRemindPrivateColor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTableRemindPrivateColor.Name = "LabelTableRemindPrivateColor"
        Me.LabelTableRemindPrivateColor.Size = New System.Drawing.Size(325, 24)
        Me.LabelTableRemindPrivateColor.TabIndex = 59
        Me.LabelTableRemindPrivateColor.Text = "Couleur des lignes des enregistrements Privés avec un Rappel"
        Me.LabelTableRemindPrivateColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTableRemindColor
        '
        Me.LabelTableRemindColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTableRemindColor.AutoEllipsis = True
        Me.LabelTableRemindColor.BackColor = System.Drawing.Color.Yellow
        Me.LabelTableRemindColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTableRemindColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTableRemindColor.Location = New System.Drawing.Point(76, 107)
        Me.LabelTableRemindColor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTableRemindColor.Name = "LabelTableRemindColor"
        Me.LabelTableRemindColor.Size = New System.Drawing.Size(325, 24)
        Me.LabelTableRemindColor.TabIndex = 56
        Me.LabelTableRemindColor.Text = "Couleur des lignes des enregistrements avec un Rappel"
        Me.LabelTableRemindColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTablePrivateColor
        '
        Me.LabelTablePrivateColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTablePrivateColor.AutoEllipsis = True
        Me.LabelTablePrivateColor.BackColor = System.Drawing.Color.LightGreen
        Me.LabelTablePrivateColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTablePrivateColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTablePrivateColor.Location = New System.Drawing.Point(76, 82)
        Me.LabelTablePrivateColor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTablePrivateColor.Name = "LabelTablePrivateColor"
        Me.LabelTablePrivateColor.Size = New System.Drawing.Size(325, 24)
        Me.LabelTablePrivateColor.TabIndex = 53
        Me.LabelTablePrivateColor.Text = "Couleur des lignes des enregistrements Privés"
        Me.LabelTablePrivateColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTableLineColor2
        '
        Me.LabelTableLineColor2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTableLineColor2.AutoEllipsis = True
        Me.LabelTableLineColor2.BackColor = System.Drawing.Color.White
        Me.LabelTableLineColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTableLineColor2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTableLineColor2.Location = New System.Drawing.Point(76, 49)
        Me.LabelTableLineColor2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTableLineColor2.Name = "LabelTableLineColor2"
        Me.LabelTableLineColor2.Size = New System.Drawing.Size(325, 24)
        Me.LabelTableLineColor2.TabIndex = 50
        Me.LabelTableLineColor2.Text = "Seconde couleur d'alternance des lignes de Tableau"
        Me.LabelTableLineColor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTableLineColor1
        '
        Me.LabelTableLineColor1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTableLineColor1.AutoEllipsis = True
        Me.LabelTableLineColor1.BackColor = System.Drawing.Color.LightGray
        Me.LabelTableLineColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTableLineColor1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTableLineColor1.Location = New System.Drawing.Point(76, 24)
        Me.LabelTableLineColor1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTableLineColor1.Name = "LabelTableLineColor1"
        Me.LabelTableLineColor1.Size = New System.Drawing.Size(325, 24)
        Me.LabelTableLineColor1.TabIndex = 47
        Me.LabelTableLineColor1.Text = "Première couleur d'alternance des lignes de Tableau"
        Me.LabelTableLineColor1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelBackgroundColor
        '
        Me.LabelBackgroundColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelBackgroundColor.AutoEllipsis = True
        Me.LabelBackgroundColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelBackgroundColor.Location = New System.Drawing.Point(75, 20)
        Me.LabelBackgroundColor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelBackgroundColor.Name = "LabelBackgroundColor"
        Me.LabelBackgroundColor.Size = New System.Drawing.Size(359, 18)
        Me.LabelBackgroundColor.TabIndex = 42
        Me.LabelBackgroundColor.Text = "Personalisation de la couleur de fond de certains écrans"
        Me.LabelBackgroundColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabBackup
        '
        Me.TabBackup.Controls.Add(Me.PictureBackupDirConfirm)
        Me.TabBackup.Controls.Add(Me.CheckSetBackup)
        Me.TabBackup.Controls.Add(Me.DatabaseBackupFolderLabel)
        Me.TabBackup.Controls.Add(Me.BackupFolderText)
        Me.TabBackup.Controls.Add(Me.CheckAutoBackupMonth)
        Me.TabBackup.Controls.Add(Me.OptionAutoBackupValue)
        Me.TabBackup.Controls.Add(Me.CheckAutoBackup)
        Me.TabBackup.Controls.Add(Me.OptionNumberAutoBackup)
        Me.TabBackup.Controls.Add(Me.ButtonBackupFolder)
        Me.TabBackup.Location = New System.Drawing.Point(4, 22)
        Me.TabBackup.Name = "TabBackup"
        Me.TabBackup.Size = New System.Drawing.Size(450, 273)
        Me.TabBackup.TabIndex = 2
        Me.TabBackup.Text = "Sauvegarde"
        Me.TabBackup.UseVisualStyleBackColor = True
        '
        'CheckSetBackup
        '
        Me.CheckSetBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetBackup.AutoEllipsis = True
        Me.CheckSetBackup.Checked = True
        Me.CheckSetBackup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckSetBackup.Location = New System.Drawing.Point(12, 23)
        Me.CheckSetBackup.Name = "CheckSetBackup"
        Me.CheckSetBackup.Size = New System.Drawing.Size(427, 18)
        Me.CheckSetBackup.TabIndex = 26
        Me.CheckSetBackup.Text = "Faire une sauvegarde des fichiers globaux : Préférence et Base des Messages."
        Me.CheckSetBackup.UseVisualStyleBackColor = True
        '
        'DatabaseBackupFolderLabel
        '
        Me.DatabaseBackupFolderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DatabaseBackupFolderLabel.AutoEllipsis = True
        Me.DatabaseBackupFolderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DatabaseBackupFolderLabel.Location = New System.Drawing.Point(9, 225)
        Me.DatabaseBackupFolderLabel.Name = "DatabaseBackupFolderLabel"
        Me.DatabaseBackupFolderLabel.Size = New System.Drawing.Size(430, 18)
        Me.DatabaseBackupFolderLabel.TabIndex = 31
        Me.DatabaseBackupFolderLabel.Text = "Dossier de destination des Sauvegardes globales :"
        Me.DatabaseBackupFolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckAutoBackupMonth
        '
        Me.CheckAutoBackupMonth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckAutoBackupMonth.AutoEllipsis = True
        Me.CheckAutoBackupMonth.Checked = True
        Me.CheckAutoBackupMonth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAutoBackupMonth.Location = New System.Drawing.Point(12, 53)
        Me.CheckAutoBackupMonth.Name = "CheckAutoBackupMonth"
        Me.CheckAutoBackupMonth.Size = New System.Drawing.Size(427, 18)
        Me.CheckAutoBackupMonth.TabIndex = 30
        Me.CheckAutoBackupMonth.Text = "Sauvegarde automatique Mensuelle du fichier de la Base Contact Manager."
        Me.CheckAutoBackupMonth.UseVisualStyleBackColor = True
        '
        'OptionAutoBackupValue
        '
        Me.OptionAutoBackupValue.AutoSize = True
        Me.OptionAutoBackupValue.Location = New System.Drawing.Point(324, 105)
        Me.OptionAutoBackupValue.Name = "OptionAutoBackupValue"
        Me.OptionAutoBackupValue.Size = New System.Drawing.Size(13, 13)
        Me.OptionAutoBackupValue.TabIndex = 29
        Me.OptionAutoBackupValue.Text = "6"
        '
        'CheckAutoBackup
        '
        Me.CheckAutoBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckAutoBackup.AutoEllipsis = True
        Me.CheckAutoBackup.Checked = True
        Me.CheckAutoBackup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAutoBackup.Location = New System.Drawing.Point(12, 83)
        Me.CheckAutoBackup.Name = "CheckAutoBackup"
        Me.CheckAutoBackup.Size = New System.Drawing.Size(427, 18)
        Me.CheckAutoBackup.TabIndex = 27
        Me.CheckAutoBackup.Text = "Sauvegarde automatique du fichier de la Base suivant une rotation :"
        Me.CheckAutoBackup.UseVisualStyleBackColor = True
        '
        'OptionNumberAutoBackup
        '
        Me.OptionNumberAutoBackup.BackColor = System.Drawing.SystemColors.Window
        Me.OptionNumberAutoBackup.Location = New System.Drawing.Point(108, 105)
        Me.OptionNumberAutoBackup.Name = "OptionNumberAutoBackup"
        Me.OptionNumberAutoBackup.Size = New System.Drawing.Size(210, 45)
        Me.OptionNumberAutoBackup.TabIndex = 28
        Me.OptionNumberAutoBackup.Value = 6
        '
        'TabPageNetWork
        '
        Me.TabPageNetWork.Controls.Add(Me.GroupPhone)
        Me.TabPageNetWork.Controls.Add(Me.GroupNetwork)
        Me.TabPageNetWork.Location = New System.Drawing.Point(4, 4)
        Me.TabPageNetWork.Name = "TabPageNetWork"
        Me.TabPageNetWork.Size = New System.Drawing.Size(464, 305)
        Me.TabPageNetWork.TabIndex = 3
        Me.TabPageNetWork.Text = "Communication"
        Me.TabPageNetWork.UseVisualStyleBackColor = True
        '
        'GroupPhone
        '
        Me.GroupPhone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPhone.Controls.Add(Me.TextPhoneWeb)
        Me.GroupPhone.Controls.Add(Me.CheckSetPhoneWeb)
        Me.GroupPhone.Controls.Add(Me.CheckSetSkype)
        Me.GroupPhone.Controls.Add(Me.CheckSetPhoneProgram)
        Me.GroupPhone.Controls.Add(Me.TextPhoneProgram)
        Me.GroupPhone.Controls.Add(Me.ButtonSelectPhoneProgram)
        Me.GroupPhone.Controls.Add(Me.CheckSetSkypeApp)
        Me.GroupPhone.Location = New System.Drawing.Point(13, 12)
        Me.GroupPhone.Name = "GroupPhone"
        Me.GroupPhone.Size = New System.Drawing.Size(440, 205)
        Me.GroupPhone.TabIndex = 25
        Me.GroupPhone.TabStop = False
        Me.GroupPhone.Text = " Téléphone "
        '
        'CheckSetPhoneWeb
        '
        Me.CheckSetPhoneWeb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetPhoneWeb.AutoEllipsis = True
        Me.CheckSetPhoneWeb.Location = New System.Drawing.Point(15, 143)
        Me.CheckSetPhoneWeb.Name = "CheckSetPhoneWeb"
        Me.CheckSetPhoneWeb.Size = New System.Drawing.Size(416, 18)
        Me.CheckSetPhoneWeb.TabIndex = 28
        Me.CheckSetPhoneWeb.Text = "Lancer un lien Web avec le numéro de téléphone en argument :"
        Me.CheckSetPhoneWeb.UseVisualStyleBackColor = True
        '
        'CheckSetSkype
        '
        Me.CheckSetSkype.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetSkype.AutoEllipsis = True
        Me.CheckSetSkype.Location = New System.Drawing.Point(15, 27)
        Me.CheckSetSkype.Name = "CheckSetSkype"
        Me.CheckSetSkype.Size = New System.Drawing.Size(416, 18)
        Me.CheckSetSkype.TabIndex = 27
        Me.CheckSetSkype.Text = "Utiliser le mode d'appel téléphonique via callto: au détriment du standard tel:"
        Me.CheckSetSkype.UseVisualStyleBackColor = True
        '
        'CheckSetPhoneProgram
        '
        Me.CheckSetPhoneProgram.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetPhoneProgram.AutoEllipsis = True
        Me.CheckSetPhoneProgram.Location = New System.Drawing.Point(15, 84)
        Me.CheckSetPhoneProgram.Name = "CheckSetPhoneProgram"
        Me.CheckSetPhoneProgram.Size = New System.Drawing.Size(416, 18)
        Me.CheckSetPhoneProgram.TabIndex = 26
        Me.CheckSetPhoneProgram.Text = "Lancer un logiciel externe avec le numéro de téléphone comme argument :"
        Me.CheckSetPhoneProgram.UseVisualStyleBackColor = True
        '
        'TextPhoneProgram
        '
        Me.TextPhoneProgram.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextPhoneProgram.Enabled = False
        Me.TextPhoneProgram.Location = New System.Drawing.Point(37, 107)
        Me.TextPhoneProgram.Margin = New System.Windows.Forms.Padding(2)
        Me.TextPhoneProgram.Name = "TextPhoneProgram"
        Me.TextPhoneProgram.Size = New System.Drawing.Size(366, 20)
        Me.TextPhoneProgram.TabIndex = 21
        '
        'CheckSetSkypeApp
        '
        Me.CheckSetSkypeApp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetSkypeApp.AutoEllipsis = True
        Me.CheckSetSkypeApp.Enabled = False
        Me.CheckSetSkypeApp.Location = New System.Drawing.Point(37, 51)
        Me.CheckSetSkypeApp.Name = "CheckSetSkypeApp"
        Me.CheckSetSkypeApp.Size = New System.Drawing.Size(397, 18)
        Me.CheckSetSkypeApp.TabIndex = 23
        Me.CheckSetSkypeApp.Text = "En cas de non fonctionnement, utiliser le mode Skype Control"
        Me.CheckSetSkypeApp.UseVisualStyleBackColor = True
        Me.CheckSetSkypeApp.Visible = False
        '
        'GroupNetwork
        '
        Me.GroupNetwork.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupNetwork.Controls.Add(Me.ButtonConfHTTP)
        Me.GroupNetwork.Controls.Add(Me.PictureNetwork)
        Me.GroupNetwork.Location = New System.Drawing.Point(11, 235)
        Me.GroupNetwork.Name = "GroupNetwork"
        Me.GroupNetwork.Size = New System.Drawing.Size(442, 58)
        Me.GroupNetwork.TabIndex = 24
        Me.GroupNetwork.TabStop = False
        Me.GroupNetwork.Text = " Réseau "
        Me.GroupNetwork.Visible = False
        '
        'PictureNetwork
        '
        Me.PictureNetwork.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureNetwork.Image = My.Resources.Resources.Network1_x32
        Me.PictureNetwork.InitialImage = My.Resources.Resources.Network1_x32
        Me.PictureNetwork.Location = New System.Drawing.Point(401, 17)
        Me.PictureNetwork.Name = "PictureNetwork"
        Me.PictureNetwork.Size = New System.Drawing.Size(32, 32)
        Me.PictureNetwork.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureNetwork.TabIndex = 7
        Me.PictureNetwork.TabStop = False
        '
        'TabPageInfo
        '
        Me.TabPageInfo.Controls.Add(Me.LinkYoutube)
        Me.TabPageInfo.Controls.Add(Me.LinkBlog)
        Me.TabPageInfo.Controls.Add(Me.LinkWebSite)
        Me.TabPageInfo.Controls.Add(Me.LinkAbout)
        Me.TabPageInfo.Controls.Add(Me.ButtonSystemInfo)
        Me.TabPageInfo.Controls.Add(Me.ButtonCheckRelease)
        Me.TabPageInfo.Controls.Add(Me.PictureBox1)
        Me.TabPageInfo.Location = New System.Drawing.Point(4, 4)
        Me.TabPageInfo.Name = "TabPageInfo"
        Me.TabPageInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageInfo.Size = New System.Drawing.Size(464, 305)
        Me.TabPageInfo.TabIndex = 2
        Me.TabPageInfo.Text = "Information"
        Me.TabPageInfo.UseVisualStyleBackColor = True
        '
        'LinkYoutube
        '
        Me.LinkYoutube.Font = New System.Drawing.Font("Lucida Sans", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkYoutube.Location = New System.Drawing.Point(19, 174)
        Me.LinkYoutube.Name = "LinkYoutube"
        Me.LinkYoutube.Size = New System.Drawing.Size(110, 18)
        Me.LinkYoutube.TabIndex = 12
        Me.LinkYoutube.TabStop = True
        Me.LinkYoutube.Text = "YouTube"
        Me.LinkYoutube.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkBlog
        '
        Me.LinkBlog.Font = New System.Drawing.Font("Lucida Sans", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkBlog.Location = New System.Drawing.Point(19, 126)
        Me.LinkBlog.Name = "LinkBlog"
        Me.LinkBlog.Size = New System.Drawing.Size(110, 18)
        Me.LinkBlog.TabIndex = 10
        Me.LinkBlog.TabStop = True
        Me.LinkBlog.Text = "Blog"
        Me.LinkBlog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkWebSite
        '
        Me.LinkWebSite.Font = New System.Drawing.Font("Lucida Sans", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkWebSite.Location = New System.Drawing.Point(19, 78)
        Me.LinkWebSite.Name = "LinkWebSite"
        Me.LinkWebSite.Size = New System.Drawing.Size(102, 18)
        Me.LinkWebSite.TabIndex = 0
        Me.LinkWebSite.TabStop = True
        Me.LinkWebSite.Text = "Site Web"
        Me.LinkWebSite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkAbout
        '
        Me.LinkAbout.Font = New System.Drawing.Font("Lucida Sans", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkAbout.Location = New System.Drawing.Point(19, 30)
        Me.LinkAbout.Name = "LinkAbout"
        Me.LinkAbout.Size = New System.Drawing.Size(171, 18)
        Me.LinkAbout.TabIndex = 1
        Me.LinkAbout.TabStop = True
        Me.LinkAbout.Text = "A propos du logiciel"
        Me.LinkAbout.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.ContactManager
        Me.PictureBox1.Location = New System.Drawing.Point(160, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(289, 173)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'ImageListIcon
        '
        Me.ImageListIcon.ImageStream = CType(resources.GetObject("ImageListIcon.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListIcon.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListIcon.Images.SetKeyName(0, "Bad")
        Me.ImageListIcon.Images.SetKeyName(1, "Good")
        '
        'ImageListNetwork
        '
        Me.ImageListNetwork.ImageStream = CType(resources.GetObject("ImageListNetwork.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNetwork.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListNetwork.Images.SetKeyName(0, "Network1_x32.ico")
        Me.ImageListNetwork.Images.SetKeyName(1, "Network1_x32grey.ico")
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(0, 421)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(519, 22)
        Me.StatusInfobar.SizingGrip = False
        Me.StatusInfobar.TabIndex = 43
        '
        'StatusInfoErrorButton
        '
        Me.StatusInfoErrorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StatusInfoErrorButton.Enabled = False
        Me.StatusInfoErrorButton.Image = CType(resources.GetObject("StatusInfoErrorButton.Image"), System.Drawing.Image)
        Me.StatusInfoErrorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StatusInfoErrorButton.Name = "StatusInfoErrorButton"
        Me.StatusInfoErrorButton.Size = New System.Drawing.Size(16, 17)
        Me.StatusInfoErrorButton.Text = "Erreur"
        Me.StatusInfoErrorButton.ToolTipText = "Affichage des dernières erreurs survenues à l'exécution du programme..."
        '
        'StatusInfoLabel
        '
        Me.StatusInfoLabel.Name = "StatusInfoLabel"
        Me.StatusInfoLabel.Size = New System.Drawing.Size(91, 20)
        Me.StatusInfoLabel.Text = "                            "
        '
        'AddressBookOptions
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(519, 443)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.TableLayoutOption)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(535, 415)
        Me.Name = "AddressBookOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contact Manager Options"
        CType(Me.OptionDurationAutoClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureSplitZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureXslDirConfirm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBackupDirConfirm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutOption.ResumeLayout(False)
        Me.TabContactManager.ResumeLayout(False)
        Me.TabPageAddressBook.ResumeLayout(False)
        Me.TabPageSettings.ResumeLayout(False)
        Me.TabSettings.ResumeLayout(False)
        Me.TabOptions.ResumeLayout(False)
        Me.TabOptions.PerformLayout()
        Me.TabDisplay.ResumeLayout(False)
        Me.TabDisplay.PerformLayout()
        Me.TabColor.ResumeLayout(False)
        Me.GroupTableColor.ResumeLayout(False)
        Me.TabBackup.ResumeLayout(False)
        Me.TabBackup.PerformLayout()
        CType(Me.OptionNumberAutoBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageNetWork.ResumeLayout(False)
        Me.GroupPhone.ResumeLayout(False)
        Me.GroupPhone.PerformLayout()
        Me.GroupNetwork.ResumeLayout(False)
        Me.GroupNetwork.PerformLayout()
        CType(Me.PictureNetwork, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageInfo.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
